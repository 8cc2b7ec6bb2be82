' Defines serializable data contracts: an addenda record, issuer and receiver records, a
' global-information record and a payments record, all exchanged under one shared XML namespace
' and matched by contract name. Each class keeps its values in private backing fields and exposes
' them as DataMember properties that the DataContractSerializer reads and writes. Members on the
' wire that match no property are kept in ExtensionData, so they survive a read-modify-send round
' trip. Every setter compares the new value with the stored one and, only when they differ, stores
' it and calls RaisePropertyChanged, which fires INotifyPropertyChanged for bound listeners.
' Arrays and nested contract objects are stored and returned as the same references, never copied,
' and no call order is imposed.
Option Strict On
Option Explicit On


Namespace srvCR
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AddendaCFD40R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class AddendaCFD40R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds members that arrive in a message but match no DataMember here. NonSerialized keeps
        ''' it out of binary serialization under the Serializable attribute, so that path drops
        ''' those unknown members, while the DataContractSerializer path still round-trips them
        ''' through ExtensionData.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization accept a stream that lacks this field instead
        ''' of failing, leaving the field at its default. The same attribute on every field below
        ''' gives that tolerance to each member of the class.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CorreoAlternoClienteField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CorreoClienteField As String
        
        ''' <summary>
        ''' After deserialization an omitted element leaves this Nothing, which is a different state
        ''' from a zero-length array, so code that loops over DetallesConceptos must check for
        ''' Nothing first.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DetallesConceptosField() As DetallesConcepto40R
        
        ''' <summary>
        ''' The emitter, receiver and branch addresses share the DomicilioCliente40R type. Assigning
        ''' one instance to two of these properties makes both refer to the same object, so an edit
        ''' made through one shows up in the other.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DomicilioEmisorField As DomicilioCliente40R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DomicilioReceptorField As DomicilioCliente40R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DomicilioSucursalField As DomicilioCliente40R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EtiquetaDescuentoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EtiquetaSubtotalField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EtiquetaTotalField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EtiquetasPersonalizadasField() As EtiquetaPersonalizada40R
        
        ''' <summary>
        ''' Defaults to False both when never set and when the message omits it, so a False value
        ''' cannot tell an explicit no from a missing one.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FactorajeFinancieroField As Boolean
        
        ''' <summary>
        ''' Kept as a string, so no date parsing or format check happens on assignment or on
        ''' deserialization, and the setter compares references rather than dates.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaTipoDeCambioField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FirmasField() As FirmaOnLine40R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IdiomaPDFField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreComercialClienteField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PagareField As Pagare40R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TelefonoClienteField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TelefonoMovilClienteField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TituloPersonalizadoField As String
        
        ''' <summary>
        ''' The serializer fills this on read and writes its contents back on write.
        ''' Browsable(False) hides it from property grids. Replacing or clearing it discards any
        ''' unknown members received earlier.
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
        ''' With no Name given, the wire element is named after the property, and with no Order set
        ''' the DataContractSerializer writes members alphabetically. Renaming a property therefore
        ''' changes the element name and possibly its position, and breaks compatibility with the
        ''' other side. The serializer assigns through this setter when reading, so the change check
        ''' below also runs during deserialization.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CorreoAlternoCliente() As String
            Get
                Return Me.CorreoAlternoClienteField
            End Get
            Set
                ' Compares references, not text. Assigning the very same string instance, or
                ' Nothing over Nothing, does nothing. A distinct string with equal characters,
                ' such as one built by concatenation, still counts as a change and raises the
                ' event.
                If (Object.ReferenceEquals(Me.CorreoAlternoClienteField, value) <> true) Then
                    Me.CorreoAlternoClienteField = value
                    Me.RaisePropertyChanged("CorreoAlternoCliente")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CorreoCliente() As String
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
        Public Property DetallesConceptos() As DetallesConcepto40R()
            Get
                Return Me.DetallesConceptosField
            End Get
            Set
                ' For arrays the check sees only the array reference. Replacing an element in
                ' place, as in DetallesConceptos(0) = x, bypasses this setter and raises no
                ' notification. Assigning a new array with identical elements does raise one.
                If (Object.ReferenceEquals(Me.DetallesConceptosField, value) <> true) Then
                    Me.DetallesConceptosField = value
                    Me.RaisePropertyChanged("DetallesConceptos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DomicilioEmisor() As DomicilioCliente40R
            Get
                Return Me.DomicilioEmisorField
            End Get
            Set
                ' Changes made inside the assigned DomicilioCliente40R object are not reported
                ' here; only swapping the reference raises DomicilioEmisor.
                If (Object.ReferenceEquals(Me.DomicilioEmisorField, value) <> true) Then
                    Me.DomicilioEmisorField = value
                    Me.RaisePropertyChanged("DomicilioEmisor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DomicilioReceptor() As DomicilioCliente40R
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
        Public Property DomicilioSucursal() As DomicilioCliente40R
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
        Public Property EtiquetaDescuento() As String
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
        Public Property EtiquetaSubtotal() As String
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
        Public Property EtiquetaTotal() As String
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
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EtiquetasPersonalizadas() As EtiquetaPersonalizada40R()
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
        Public Property FactorajeFinanciero() As Boolean
            Get
                Return Me.FactorajeFinancieroField
            End Get
            Set
                ' Boolean is a value type, so value Equals replaces ReferenceEquals. Setting True
                ' twice from the default False raises the event once, on the first assignment
                ' only.
                If (Me.FactorajeFinancieroField.Equals(value) <> true) Then
                    Me.FactorajeFinancieroField = value
                    Me.RaisePropertyChanged("FactorajeFinanciero")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FechaTipoDeCambio() As String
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
        Public Property Firmas() As FirmaOnLine40R()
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
        Public Property IdiomaPDF() As String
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
        Public Property NombreComercialCliente() As String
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
        Public Property Pagare() As Pagare40R
            Get
                Return Me.PagareField
            End Get
            Set
                ' Assigning Nothing over a stored Pagare40R clears it and raises the event. A
                ' second Nothing assignment is skipped because ReferenceEquals(Nothing, Nothing)
                ' is True.
                If (Object.ReferenceEquals(Me.PagareField, value) <> true) Then
                    Me.PagareField = value
                    Me.RaisePropertyChanged("Pagare")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TelefonoCliente() As String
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
        Public Property TelefonoMovilCliente() As String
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
        Public Property TituloPersonalizado() As String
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
        ''' A single event serves every property of this class. Handlers receive the property name
        ''' as a string, so listeners tell members apart by matching the literal names passed in the
        ''' setters.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so that derived classes can report changes too. The name passed must match the
        ''' property name exactly, because the compiler does not tie the string literals in the
        ''' setters to the properties they belong to.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so no null check is needed.
            ' Handlers run synchronously on the setter's thread after the field has been updated,
            ' so a handler that reads the property sees the new value.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Emisor40R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class Emisor40R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same role as in AddendaCFD40R: keeps unrecognized Emisor40R members for the
        ''' DataContractSerializer round trip, while binary serialization skips it.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' All three Emisor40R fields are strings that stay Nothing when the message omits them,
        ''' since the serializer neither runs a constructor nor calls the setter for absent members.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FacAtrAdquirenteField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RegimenFiscalField As String
        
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
        Public Property FacAtrAdquirente() As String
            Get
                Return Me.FacAtrAdquirenteField
            End Get
            Set
                ' Reference comparison again: equal text held in a different string instance still
                ' raises FacAtrAdquirente.
                If (Object.ReferenceEquals(Me.FacAtrAdquirenteField, value) <> true) Then
                    Me.FacAtrAdquirenteField = value
                    Me.RaisePropertyChanged("FacAtrAdquirente")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Nombre() As String
            Get
                Return Me.NombreField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NombreField, value) <> true) Then
                    Me.NombreField = value
                    Me.RaisePropertyChanged("Nombre")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RegimenFiscal() As String
            Get
                Return Me.RegimenFiscalField
            End Get
            Set
                ' RegimenFiscal is stored as free text. No format or catalog check happens here,
                ' so any string, including an empty one, is stored and announced.
                If (Object.ReferenceEquals(Me.RegimenFiscalField, value) <> true) Then
                    Me.RegimenFiscalField = value
                    Me.RaisePropertyChanged("RegimenFiscal")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InformacionGlobal40R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class InformacionGlobal40R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Short holds -32768 to 32767 and defaults to 0, so a year that is absent or never set
        ''' reads as 0. A wire value outside that range fails to deserialize rather than being
        ''' clipped.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AñoField As Short
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MesesField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PeriodicidadField As String
        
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
        Public Property Año() As Short
            Get
                Return Me.AñoField
            End Get
            Set
                ' Short.Equals compares values. With the field at 5, assigning 5 raises nothing,
                ' while assigning 6 stores 6 and raises Año once.
                If (Me.AñoField.Equals(value) <> true) Then
                    Me.AñoField = value
                    Me.RaisePropertyChanged("Año")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Meses() As String
            Get
                Return Me.MesesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MesesField, value) <> true) Then
                    Me.MesesField = value
                    Me.RaisePropertyChanged("Meses")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Periodicidad() As String
            Get
                Return Me.PeriodicidadField
            End Get
            Set
                ' Periodicidad and Meses are independent. Setting one neither validates nor resets
                ' the other, and each raises its own notification.
                If (Object.ReferenceEquals(Me.PeriodicidadField, value) <> true) Then
                    Me.PeriodicidadField = value
                    Me.RaisePropertyChanged("Periodicidad")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Pagos20R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class Pagos20R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Holds the PagosPago20R entries as the caller's own array. The getter hands back that
        ''' same array, so entries changed through it alter this object without any notification.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PagoField() As PagosPago20R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VersionField As String
        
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
        Public Property Pago() As PagosPago20R()
            Get
                Return Me.PagoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PagoField, value) <> true) Then
                    Me.PagoField = value
                    Me.RaisePropertyChanged("Pago")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Version() As String
            Get
                Return Me.VersionField
            End Get
            Set
                ' Version is stored exactly as given, with no default and no check, so it stays
                ' Nothing unless the sender or a caller supplies one.
                If (Object.ReferenceEquals(Me.VersionField, value) <> true) Then
                    Me.VersionField = value
                    Me.RaisePropertyChanged("Version")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Receptor40R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class Receptor40R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps unknown Receptor40R members for the contract round trip and, like the other
        ''' classes, is left out of binary serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DomicilioFiscalReceptorField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumRegIdTribField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RegimenFiscalReceptorField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResidenciaFiscalField As String
        
        ''' <summary>
        ''' Rfc, like the other Receptor40R fields, is plain text with no validation here. An empty
        ''' string and Nothing are distinct values, and switching between them raises Rfc.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RfcField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UsoCFDIField As String
        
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
        Public Property DomicilioFiscalReceptor() As String
            Get
                Return Me.DomicilioFiscalReceptorField
            End Get
            Set
                ' Because the check is by reference, reassigning the value just read, as in
                ' r.DomicilioFiscalReceptor = r.DomicilioFiscalReceptor, is a no-op and raises
                ' nothing.
                If (Object.ReferenceEquals(Me.DomicilioFiscalReceptorField, value) <> true) Then
                    Me.DomicilioFiscalReceptorField = value
                    Me.RaisePropertyChanged("DomicilioFiscalReceptor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Nombre() As String
            Get
                Return Me.NombreField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NombreField, value) <> true) Then
                    Me.NombreField = value
                    Me.RaisePropertyChanged("Nombre")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumRegIdTrib() As String
            Get
                Return Me.NumRegIdTribField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumRegIdTribField, value) <> true) Then
                    Me.NumRegIdTribField = value
                    Me.RaisePropertyChanged("NumRegIdTrib")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RegimenFiscalReceptor() As String
            Get
                Return Me.RegimenFiscalReceptorField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RegimenFiscalReceptorField, value) <> true) Then
                    Me.RegimenFiscalReceptorField = value
                    Me.RaisePropertyChanged("RegimenFiscalReceptor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResidenciaFiscal() As String
            Get
                Return Me.ResidenciaFiscalField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ResidenciaFiscalField, value) <> true) Then
                    Me.ResidenciaFiscalField = value
                    Me.RaisePropertyChanged("ResidenciaFiscal")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Rfc() As String
            Get
                Return Me.RfcField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RfcField, value) <> true) Then
                    Me.RfcField = value
                    Me.RaisePropertyChanged("Rfc")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UsoCFDI() As String
            Get
                Return Me.UsoCFDIField
            End Get
            Set
                ' Last data member in alphabetical order, so the DataContractSerializer writes
                ' UsoCFDI after the other six declared members of this contract.
                If (Object.ReferenceEquals(Me.UsoCFDIField, value) <> true) Then
                    Me.UsoCFDIField = value
                    Me.RaisePropertyChanged("UsoCFDI")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each class has its own copy of this helper and event. A handler attached to a
        ''' Receptor40R instance hears nothing from Emisor40R or any other object it sits beside.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
