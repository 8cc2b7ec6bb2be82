' Defines five serializable message classes that a client exchanges with a remote service through
' the data contract serializer. Every class follows one shape: private backing fields, public
' data-member properties over them, an ExtensionData slot for unknown incoming elements, and a
' PropertyChanged event raised from each data-member setter when the stored value counts as
' changed. Some members hold other message types or arrays of them, so one AddendaCFDR or
' CartaPorte20R can carry a whole object graph. No setter validates its input, so any value,
' Nothing included, is stored exactly as given.
Namespace srvCR
    
    ''' <summary>
    ''' The DataContract Name and Namespace arguments, not the VB class name, are what incoming XML
    ''' is matched against. Renaming the class leaves the wire format alone, but changing either
    ''' argument stops the serializer from recognising elements the service sends.
    ''' DebuggerStepThrough makes step-into skip these accessors.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AddendaCFDR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class AddendaCFDR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds elements the serializer found in incoming data that match no DataMember here, so
        ''' the same object can be sent back without losing them. NonSerialized keeps it out of
        ''' field-based formatter serialization; only the data contract path carries it, through the
        ''' ExtensionData property.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField on each backing field lets formatter-based deserialization accept a stream
        ''' that lacks the field. The field then keeps its default: Nothing for strings, arrays and
        ''' nested objects, False for Boolean, 0 for Decimal.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CorreoAlternoClienteField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CorreoClienteField As String
        
        ''' <summary>
        ''' An array is a reference type, so assignment shares the caller's array rather than
        ''' copying it. Later edits to its elements appear here without any PropertyChanged
        ''' notification.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DetallesConceptosField() As DetallesConceptoR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DomicilioEmisorField As DomicilioClienteR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DomicilioReceptorField As DomicilioClienteR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DomicilioSucursalField As DomicilioClienteR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EtiquetaDescuentoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EtiquetaSubtotalField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EtiquetaTotalField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EtiquetasPersonalizadasField() As EtiquetaPersonalizadaR
        
        ''' <summary>
        ''' Because Boolean is a value type, an element missing from the input leaves False, which
        ''' cannot be told apart from an explicit False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FactorajeFinancieroField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaTipoDeCambioField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FirmasField() As FirmaOnLineR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IdiomaPDFField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreComercialClienteField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PagareField As PagareR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TelefonoClienteField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TelefonoMovilClienteField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TituloPersonalizadoField As String
        
        ''' <summary>
        ''' ExtensionData is the only property whose setter neither compares nor raises
        ''' PropertyChanged. The serializer fills it during deserialization and reads it back during
        ''' serialization. Browsable(False) hides it from property grids.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Name, Order or IsRequired on DataMember, the element name is the property name,
        ''' members are written in ordinal alphabetical order, and a missing element leaves the
        ''' backing field untouched instead of failing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CorreoAlternoCliente As String
            Get
                Return Me.CorreoAlternoClienteField
            End Get
            Set
                ' ReferenceEquals tests identity, not text. If the field holds "abc" and a
                ' separately built string "abc" is assigned, the check is False, so the field is
                ' replaced and the event fires although the visible value is unchanged. Assigning
                ' the same instance, or Nothing over Nothing, returns without an event.
                If (Object.ReferenceEquals(Me.CorreoAlternoClienteField, value) <> true) Then
                    Me.CorreoAlternoClienteField = value
                    ' The field is updated before the event is raised, so a handler that reads
                    ' CorreoAlternoCliente sees the new value. The string passed must match the
                    ' property name exactly for binding listeners to react.
                    Me.RaisePropertyChanged("CorreoAlternoCliente")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CorreoCliente As String
            Get
                Return Me.CorreoClienteField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CorreoClienteField, value) <> true) Then
                    Me.CorreoClienteField = value
                    Me.RaisePropertyChanged("CorreoCliente")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DetallesConceptos As DetallesConceptoR()
            Get
                Return Me.DetallesConceptosField
            End Get
            Set
                ' Only identity is checked. A new array with contents identical to the old one
                ' still raises the event, while reassigning the current array raises nothing, even
                ' if its elements were edited.
                If (Object.ReferenceEquals(Me.DetallesConceptosField, value) <> true) Then
                    Me.DetallesConceptosField = value
                    Me.RaisePropertyChanged("DetallesConceptos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DomicilioEmisor As DomicilioClienteR
            Get
                Return Me.DomicilioEmisorField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DomicilioEmisorField, value) <> true) Then
                    Me.DomicilioEmisorField = value
                    Me.RaisePropertyChanged("DomicilioEmisor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DomicilioReceptor As DomicilioClienteR
            Get
                Return Me.DomicilioReceptorField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DomicilioReceptorField, value) <> true) Then
                    Me.DomicilioReceptorField = value
                    Me.RaisePropertyChanged("DomicilioReceptor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DomicilioSucursal As DomicilioClienteR
            Get
                Return Me.DomicilioSucursalField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DomicilioSucursalField, value) <> true) Then
                    Me.DomicilioSucursalField = value
                    Me.RaisePropertyChanged("DomicilioSucursal")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EtiquetaDescuento As String
            Get
                Return Me.EtiquetaDescuentoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EtiquetaDescuentoField, value) <> true) Then
                    Me.EtiquetaDescuentoField = value
                    Me.RaisePropertyChanged("EtiquetaDescuento")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EtiquetaSubtotal As String
            Get
                Return Me.EtiquetaSubtotalField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EtiquetaSubtotalField, value) <> true) Then
                    Me.EtiquetaSubtotalField = value
                    Me.RaisePropertyChanged("EtiquetaSubtotal")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EtiquetaTotal As String
            Get
                Return Me.EtiquetaTotalField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EtiquetaTotalField, value) <> true) Then
                    Me.EtiquetaTotalField = value
                    Me.RaisePropertyChanged("EtiquetaTotal")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Ordinal ordering puts uppercase before lowercase. EtiquetaTotal is written before
        ''' EtiquetasPersonalizadas because after the shared prefix "Etiqueta", 'T' sorts below 's'.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EtiquetasPersonalizadas As EtiquetaPersonalizadaR()
            Get
                Return Me.EtiquetasPersonalizadasField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EtiquetasPersonalizadasField, value) <> true) Then
                    Me.EtiquetasPersonalizadasField = value
                    Me.RaisePropertyChanged("EtiquetasPersonalizadas")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FactorajeFinanciero As Boolean
            Get
                Return Me.FactorajeFinancieroField
            End Get
            Set
                ' Value-type properties compare with Equals instead of ReferenceEquals. Assigning
                ' True when the field already holds True returns early with no event. Changing it
                ' to False stores the value and raises the event once.
                If (Me.FactorajeFinancieroField.Equals(value) <> true) Then
                    Me.FactorajeFinancieroField = value
                    Me.RaisePropertyChanged("FactorajeFinanciero")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FechaTipoDeCambio As String
            Get
                Return Me.FechaTipoDeCambioField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FechaTipoDeCambioField, value) <> true) Then
                    Me.FechaTipoDeCambioField = value
                    Me.RaisePropertyChanged("FechaTipoDeCambio")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Firmas As FirmaOnLineR()
            Get
                Return Me.FirmasField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FirmasField, value) <> true) Then
                    Me.FirmasField = value
                    Me.RaisePropertyChanged("Firmas")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IdiomaPDF As String
            Get
                Return Me.IdiomaPDFField
            End Get
            Set
                If (Object.ReferenceEquals(Me.IdiomaPDFField, value) <> true) Then
                    Me.IdiomaPDFField = value
                    Me.RaisePropertyChanged("IdiomaPDF")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NombreComercialCliente As String
            Get
                Return Me.NombreComercialClienteField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NombreComercialClienteField, value) <> true) Then
                    Me.NombreComercialClienteField = value
                    Me.RaisePropertyChanged("NombreComercialCliente")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Pagare As PagareR
            Get
                Return Me.PagareField
            End Get
            Set
                ' Assigning Nothing over an existing PagareR counts as a change, because
                ' ReferenceEquals of a non-null field and Nothing is False. The event fires and
                ' the nested object is detached.
                If (Object.ReferenceEquals(Me.PagareField, value) <> true) Then
                    Me.PagareField = value
                    Me.RaisePropertyChanged("Pagare")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TelefonoCliente As String
            Get
                Return Me.TelefonoClienteField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TelefonoClienteField, value) <> true) Then
                    Me.TelefonoClienteField = value
                    Me.RaisePropertyChanged("TelefonoCliente")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TelefonoMovilCliente As String
            Get
                Return Me.TelefonoMovilClienteField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TelefonoMovilClienteField, value) <> true) Then
                    Me.TelefonoMovilClienteField = value
                    Me.RaisePropertyChanged("TelefonoMovilCliente")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TituloPersonalizado As String
            Get
                Return Me.TituloPersonalizadoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TituloPersonalizadoField, value) <> true) Then
                    Me.TituloPersonalizadoField = value
                    Me.RaisePropertyChanged("TituloPersonalizado")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously on the thread that calls the setter. A handler that throws
        ''' propagates out of the setter after the backing field has already been replaced.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' VB RaiseEvent does nothing when no handler is attached, so setters can call this without
        ''' checking for subscribers. Protected access lets a derived class report its own
        ''' properties through the same event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries one nested OtrosCargosR object and one Decimal under the same contract,
    ''' extension-data and notification scheme as AddendaCFDR.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AerolineasR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class AerolineasR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OtrosCargosField As OtrosCargosR
        
        ''' <summary>
        ''' A Decimal field left out of the input stays 0, so an absent TUA and a TUA of zero look
        ''' the same to code reading this object.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TUAField As Decimal
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OtrosCargos As OtrosCargosR
            Get
                Return Me.OtrosCargosField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OtrosCargosField, value) <> true) Then
                    Me.OtrosCargosField = value
                    Me.RaisePropertyChanged("OtrosCargos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TUA As Decimal
            Get
                Return Me.TUAField
            End Get
            Set
                ' Decimal.Equals compares numeric value, not scale. With the field at 1.0 and 1.00
                ' assigned, Equals is True, the setter returns early, and the field keeps 1.0. Any
                ' later serialization therefore writes the old scale.
                If (Me.TUAField.Equals(value) <> true) Then
                    Me.TUAField = value
                    Me.RaisePropertyChanged("TUA")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' The smallest class here, with a single Folio string. It shows the shape every class follows:
    ''' extension data, optional backing fields, notifying properties, the event and its raiser.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CFDIRegistroFiscalR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class CFDIRegistroFiscalR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Each instance keeps its own extension data. Unknown elements inside a nested object's
        ''' element are stored on that nested object, not on its parent.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FolioField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Folio As String
            Get
                Return Me.FolioField
            End Get
            Set
                ' Moving from Nothing to an empty string counts as a change and raises the event,
                ' because Nothing and a string instance are never the same reference.
                If (Object.ReferenceEquals(Me.FolioField, value) <> true) Then
                    Me.FolioField = value
                    Me.RaisePropertyChanged("Folio")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Mixes strings, arrays of nested objects, one nested object and a nullable Decimal.
    ''' Notifications fire only when a property of this object is reassigned, never for changes made
    ''' inside Mercancias or inside the elements of FiguraTransporte or Ubicaciones.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CartaPorte20R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class CartaPorte20R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EntradaSalidaMercField As String
        
        ''' <summary>
        ''' Nothing and a zero-length array are different states here. With EmitDefaultValue left at
        ''' its default, Nothing serializes as a nil element, while an empty array serializes as an
        ''' element with no children.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FiguraTransporteField() As CartaPorteTiposFigura20R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MercanciasField As CartaPorteMercancias20R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PaisOrigenDestinoField As String
        
        ''' <summary>
        ''' Nullable(Of Decimal), unlike the plain Decimal in AerolineasR, keeps an absent value
        ''' (Nothing) distinct from zero.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TotalDistRecField As System.Nullable(Of Decimal)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TranspInternacField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UbicacionesField() As CartaPorteUbicacion20R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ViaEntradaSalidaField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EntradaSalidaMerc As String
            Get
                Return Me.EntradaSalidaMercField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EntradaSalidaMercField, value) <> true) Then
                    Me.EntradaSalidaMercField = value
                    Me.RaisePropertyChanged("EntradaSalidaMerc")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FiguraTransporte As CartaPorteTiposFigura20R()
            Get
                Return Me.FiguraTransporteField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FiguraTransporteField, value) <> true) Then
                    Me.FiguraTransporteField = value
                    Me.RaisePropertyChanged("FiguraTransporte")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Mercancias As CartaPorteMercancias20R
            Get
                Return Me.MercanciasField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MercanciasField, value) <> true) Then
                    Me.MercanciasField = value
                    Me.RaisePropertyChanged("Mercancias")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PaisOrigenDestino As String
            Get
                Return Me.PaisOrigenDestinoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PaisOrigenDestinoField, value) <> true) Then
                    Me.PaisOrigenDestinoField = value
                    Me.RaisePropertyChanged("PaisOrigenDestino")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Under ordinal ordering TotalDistRec is written before TranspInternac, since 'o' sorts
        ''' below 'r' after the shared 'T'. ViaEntradaSalida comes last among this class's members.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TotalDistRec As System.Nullable(Of Decimal)
            Get
                Return Me.TotalDistRecField
            End Get
            Set
                ' Nullable Equals treats two Nothings as equal. Nothing to Nothing raises no
                ' event, Nothing to 5 raises one, and 5 to Nothing raises one. 5.0 to 5 raises
                ' none, because the values are equal, and the stored scale stays as it was.
                If (Me.TotalDistRecField.Equals(value) <> true) Then
                    Me.TotalDistRecField = value
                    Me.RaisePropertyChanged("TotalDistRec")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TranspInternac As String
            Get
                Return Me.TranspInternacField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TranspInternacField, value) <> true) Then
                    Me.TranspInternacField = value
                    Me.RaisePropertyChanged("TranspInternac")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Ubicaciones As CartaPorteUbicacion20R()
            Get
                Return Me.UbicacionesField
            End Get
            Set
                ' Assigning a different array instance triggers the event even when it holds the
                ' same CartaPorteUbicacion20R objects in the same order.
                If (Object.ReferenceEquals(Me.UbicacionesField, value) <> true) Then
                    Me.UbicacionesField = value
                    Me.RaisePropertyChanged("Ubicaciones")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ViaEntradaSalida As String
            Get
                Return Me.ViaEntradaSalidaField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ViaEntradaSalidaField, value) <> true) Then
                    Me.ViaEntradaSalidaField = value
                    Me.RaisePropertyChanged("ViaEntradaSalida")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Groups two nested objects and two strings. Each nested object carries its own extension data
    ''' and its own event.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CertificadoDestruccionR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class CertificadoDestruccionR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' A Nothing nested object serializes as a nil element. When the element is missing on
        ''' input, the field stays Nothing, so callers must check before reading its members.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InformacionAduaneraField As CertificadoDestruccionInformacionAduaneraR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumFolDesVehField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SerieField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VehiculoDestruidoField As CertificadoDestruccionVehiculoDestruidoR
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InformacionAduanera As CertificadoDestruccionInformacionAduaneraR
            Get
                Return Me.InformacionAduaneraField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InformacionAduaneraField, value) <> true) Then
                    Me.InformacionAduaneraField = value
                    Me.RaisePropertyChanged("InformacionAduanera")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumFolDesVeh As String
            Get
                Return Me.NumFolDesVehField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumFolDesVehField, value) <> true) Then
                    Me.NumFolDesVehField = value
                    Me.RaisePropertyChanged("NumFolDesVeh")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Serie As String
            Get
                Return Me.SerieField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SerieField, value) <> true) Then
                    Me.SerieField = value
                    Me.RaisePropertyChanged("Serie")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VehiculoDestruido As CertificadoDestruccionVehiculoDestruidoR
            Get
                Return Me.VehiculoDestruidoField
            End Get
            Set
                ' A fresh CertificadoDestruccionVehiculoDestruidoR holding identical data is a
                ' different reference and raises the event. Editing members of the current object
                ' instead raises nothing on this certificate.
                If (Object.ReferenceEquals(Me.VehiculoDestruidoField, value) <> true) Then
                    Me.VehiculoDestruidoField = value
                    Me.RaisePropertyChanged("VehiculoDestruido")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' A new PropertyChangedEventArgs is built on every call, so each notification carries
            ' just the one property name passed in.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
