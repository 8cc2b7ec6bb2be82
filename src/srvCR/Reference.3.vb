' Defines the message classes exchanged with a service as a tree of records. An ErogacionR carries
' amounts, a type code and arrays of ActividadesR, CentroCostosR and DocumentoRelacionadoR; each
' ActividadesR holds SubActividadesR, each of those holds TareasR, and CentroCostosR holds
' YacimientosR. Every class keeps each value in a private field behind a property whose setter
' stores the value and raises PropertyChanged only when it differs from the stored one. Each class
' also keeps an ExtensionData bag so that members the serializer does not recognise survive a
' read-then-write round trip. Instances share no state and need no particular order of calls.
Option Strict On
Option Explicit On


Namespace srvCR
    
    ''' <summary>
    ''' The contract Name is set explicitly, so the type name on the wire stays fixed even if the
    ''' class is renamed. Member names come straight from the property names, though, so renaming a
    ''' property changes what is read and written. With no Order on any member, the data contract
    ''' serializer writes members alphabetically, and the declaration order here follows that order.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ErogacionR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class ErogacionR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized makes the binary formatter, which honours SerializableAttribute, skip this
        ''' field. The data contract serializer reaches the bag through the ExtensionData property
        ''' instead. The field stays Nothing until a read finds members this class does not declare.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets the binary formatter read streams that lack this field, leaving it
        ''' Nothing. On the data contract path an absent Actividades element also leaves the array
        ''' Nothing, so readers must check for Nothing before looping over it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActividadesField() As ActividadesR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CentroCostosField() As CentroCostosR
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DocumentoRelacionadoField() As DocumentoRelacionadoR
        
        ''' <summary>
        ''' This is a plain Decimal, unlike the nullable amounts in DocumentoRelacionadoR. When an
        ''' incoming message omits it, it stays 0, so callers cannot tell an absent amount from an
        ''' explicit 0. Outgoing messages always carry a value for it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MontocuErogacionField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PorcentajeField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipoErogacionField As String
        
        ''' <summary>
        ''' Browsable(false) hides the bag from property grids and designers. The setter neither
        ''' compares values nor raises PropertyChanged, so bound views are not notified when the
        ''' serializer assigns the bag.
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
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Actividades() As ActividadesR()
            Get
                Return Me.ActividadesField
            End Get
            Set
                ' The check is on reference identity, not on content. Assigning a new array with
                ' the same elements still stores it and raises the event. Changing an element
                ' inside the current array raises nothing, because the property itself never
                ' changes. Assigning Nothing while the field is already Nothing does nothing.
                If (Object.ReferenceEquals(Me.ActividadesField, value) <> true) Then
                    Me.ActividadesField = value
                    ' The event is raised only after the field holds the new value, so a handler
                    ' that reads Actividades back sees the array just assigned.
                    Me.RaisePropertyChanged("Actividades")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CentroCostos() As CentroCostosR()
            Get
                Return Me.CentroCostosField
            End Get
            Set
                ' The same identity rule applies as for Actividades. A caller that edits the
                ' existing CentroCostos array in place gets no notification unless it assigns a
                ' different array instance.
                If (Object.ReferenceEquals(Me.CentroCostosField, value) <> true) Then
                    Me.CentroCostosField = value
                    Me.RaisePropertyChanged("CentroCostos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DocumentoRelacionado() As DocumentoRelacionadoR()
            Get
                Return Me.DocumentoRelacionadoField
            End Get
            Set
                ' Assigning the very array instance that is already stored, for example after
                ' editing its elements, is ignored here and raises no event.
                If (Object.ReferenceEquals(Me.DocumentoRelacionadoField, value) <> true) Then
                    Me.DocumentoRelacionadoField = value
                    Me.RaisePropertyChanged("DocumentoRelacionado")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MontocuErogacion() As Decimal
            Get
                Return Me.MontocuErogacionField
            End Get
            Set
                ' Decimal.Equals compares the numeric value and ignores scale. If the field holds
                ' 1.0 and 1.00 is assigned, the two count as equal, so nothing is stored and no
                ' event fires. The field keeps 1.0, and that is the form that gets serialized.
                If (Me.MontocuErogacionField.Equals(value) <> true) Then
                    Me.MontocuErogacionField = value
                    Me.RaisePropertyChanged("MontocuErogacion")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Porcentaje() As Decimal
            Get
                Return Me.PorcentajeField
            End Get
            Set
                ' Porcentaje uses the same value comparison. Changing it from 0 to 0.00 is not a
                ' change; changing it from 0 to 0.01 stores the value and raises Porcentaje.
                If (Me.PorcentajeField.Equals(value) <> true) Then
                    Me.PorcentajeField = value
                    Me.RaisePropertyChanged("Porcentaje")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TipoErogacion() As String
            Get
                Return Me.TipoErogacionField
            End Get
            Set
                ' For strings, ReferenceEquals compares instances, not text. Assigning an "A"
                ' built at run time (for example by concatenation) over a different "A" instance
                ' counts as a change and raises the event, even though the text is the same.
                ' Assigning Nothing over Nothing, or the same instance again, raises nothing.
                If (Object.ReferenceEquals(Me.TipoErogacionField, value) <> true) Then
                    Me.TipoErogacionField = value
                    Me.RaisePropertyChanged("TipoErogacion")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously inside the setter, on the caller's thread, before the setter
        ''' returns. If a handler throws, the exception reaches the code that assigned the property,
        ''' even though the field has already changed.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The method is Protected, so derived classes can notify for their own properties. Callers
        ''' pass the property name, not the field name, because bound views match on that name. When
        ''' no handler is attached, RaiseEvent does nothing.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' This is the middle level of the activity tree: each ActividadesR sits in
    ''' ErogacionR.Actividades and owns an array of SubActividadesR. DebuggerStepThrough makes the
    ''' debugger step over its accessors. All these contracts share one contract namespace, and it
    ''' must match the service's for members to be recognised.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ActividadesR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class ActividadesR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Each instance keeps its own bag. Unknown members read under one activity are written
        ''' back only when that same activity object is serialized again.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ActividadRelacionadaField As String
        
        ''' <summary>
        ''' This field is Nothing when the message has no SubActividades element. On the wire,
        ''' Nothing and an empty array differ: Nothing is written as a nil element, and an empty
        ''' array as an element with no children.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SubActividadesField() As SubActividadesR
        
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
        Public Property ActividadRelacionada() As String
            Get
                Return Me.ActividadRelacionadaField
            End Get
            Set
                ' An equal string that is a different instance still counts as a change here and
                ' raises ActividadRelacionada. Callers that want to avoid redundant notifications
                ' should compare the text themselves before assigning.
                If (Object.ReferenceEquals(Me.ActividadRelacionadaField, value) <> true) Then
                    Me.ActividadRelacionadaField = value
                    Me.RaisePropertyChanged("ActividadRelacionada")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SubActividades() As SubActividadesR()
            Get
                ' The getter hands out the stored array itself. Code that writes into the returned
                ' array changes this object's content directly, without any PropertyChanged.
                Return Me.SubActividadesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SubActividadesField, value) <> true) Then
                    Me.SubActividadesField = value
                    Me.RaisePropertyChanged("SubActividades")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' This is a cost-centre entry held in ErogacionR.CentroCostos. It pairs a Campo string with an
    ''' array of YacimientosR, and it follows the same store-then-notify pattern as the other
    ''' contracts.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CentroCostosR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class CentroCostosR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' No format or length check is made on Campo. Any string, including an empty string or
        ''' Nothing, is stored and serialized as given.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CampoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private YacimientosField() As YacimientosR
        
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
        Public Property Campo() As String
            Get
                Return Me.CampoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CampoField, value) <> true) Then
                    Me.CampoField = value
                    Me.RaisePropertyChanged("Campo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Yacimientos() As YacimientosR()
            Get
                ' As with the other arrays, callers receive the stored instance. Sorting or
                ' filling it in place changes what is serialized next, but raises no event.
                Return Me.YacimientosField
            End Get
            Set
                If (Object.ReferenceEquals(Me.YacimientosField, value) <> true) Then
                    Me.YacimientosField = value
                    Me.RaisePropertyChanged("Yacimientos")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' DocumentoRelacionadoR mixes three kinds of members, each with its own change check. Strings
    ''' are compared by instance. A Date and a plain Decimal are compared by value. Nullable(Of
    ''' Decimal) amounts are compared by value too, but Nothing counts as a value of its own.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DocumentoRelacionadoR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class DocumentoRelacionadoR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ClavePagoPedimentoVinculadoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ClavePedimentoVinculadoField As String
        
        ''' <summary>
        ''' This is a plain Date, so when the element is absent it keeps Date's default, the minimum
        ''' Date, rather than Nothing. Callers that need to detect a missing date must test for that
        ''' default.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaFolioFiscalVinculadoField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FolioFiscalVinculadoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MesField As String
        
        ''' <summary>
        ''' Because this amount is nullable, an absent element leaves it Nothing, which is distinct
        ''' from 0. Compare MontoTotalErogaciones below, which falls back to 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MontoIVAPedimentoField As System.Nullable(Of Decimal)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MontoRetencionISRField As System.Nullable(Of Decimal)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MontoRetencionIVAField As System.Nullable(Of Decimal)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MontoRetencionOtrosImpuestosField As System.Nullable(Of Decimal)
        
        ''' <summary>
        ''' MontoTotalErogaciones is the only non-nullable amount in this class. It is always
        ''' written on output, and it cannot be cleared to "no value".
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MontoTotalErogacionesField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MontoTotalIVAField As System.Nullable(Of Decimal)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumeroPedimentoVinculadoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrigenErogacionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OtrosImpuestosPagadosPedimentoField As System.Nullable(Of Decimal)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RFCProveedorField As String
        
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
        Public Property ClavePagoPedimentoVinculado() As String
            Get
                Return Me.ClavePagoPedimentoVinculadoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ClavePagoPedimentoVinculadoField, value) <> true) Then
                    Me.ClavePagoPedimentoVinculadoField = value
                    Me.RaisePropertyChanged("ClavePagoPedimentoVinculado")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ClavePedimentoVinculado() As String
            Get
                Return Me.ClavePedimentoVinculadoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ClavePedimentoVinculadoField, value) <> true) Then
                    Me.ClavePedimentoVinculadoField = value
                    Me.RaisePropertyChanged("ClavePedimentoVinculado")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FechaFolioFiscalVinculado() As Date
            Get
                Return Me.FechaFolioFiscalVinculadoField
            End Get
            Set
                ' DateTime.Equals compares ticks only and ignores Kind. A value with the same
                ' ticks but a different Kind, say Utc over Unspecified, is treated as equal, so
                ' the stored Kind is kept and is what gets serialized.
                If (Me.FechaFolioFiscalVinculadoField.Equals(value) <> true) Then
                    Me.FechaFolioFiscalVinculadoField = value
                    Me.RaisePropertyChanged("FechaFolioFiscalVinculado")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FolioFiscalVinculado() As String
            Get
                Return Me.FolioFiscalVinculadoField
            End Get
            Set
                ' Like every string setter here, this one stores the text without trimming,
                ' validating or checking its length.
                If (Object.ReferenceEquals(Me.FolioFiscalVinculadoField, value) <> true) Then
                    Me.FolioFiscalVinculadoField = value
                    Me.RaisePropertyChanged("FolioFiscalVinculado")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Mes() As String
            Get
                Return Me.MesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MesField, value) <> true) Then
                    Me.MesField = value
                    Me.RaisePropertyChanged("Mes")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MontoIVAPedimento() As System.Nullable(Of Decimal)
            Get
                Return Me.MontoIVAPedimentoField
            End Get
            Set
                ' Nullable Equals treats Nothing as equal to Nothing and unequal to any number.
                ' Going from a stored 0 to Nothing, or the reverse, stores the new value and
                ' raises the event. Two numbers compare as Decimal values, so 5.00 over 5.0 is
                ' ignored.
                If (Me.MontoIVAPedimentoField.Equals(value) <> true) Then
                    Me.MontoIVAPedimentoField = value
                    Me.RaisePropertyChanged("MontoIVAPedimento")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MontoRetencionISR() As System.Nullable(Of Decimal)
            Get
                Return Me.MontoRetencionISRField
            End Get
            Set
                ' The Nothing-versus-0 rule applies here too. Clearing MontoRetencionISR from 0 to
                ' Nothing is a real change and raises the event.
                If (Me.MontoRetencionISRField.Equals(value) <> true) Then
                    Me.MontoRetencionISRField = value
                    Me.RaisePropertyChanged("MontoRetencionISR")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MontoRetencionIVA() As System.Nullable(Of Decimal)
            Get
                Return Me.MontoRetencionIVAField
            End Get
            Set
                If (Me.MontoRetencionIVAField.Equals(value) <> true) Then
                    Me.MontoRetencionIVAField = value
                    Me.RaisePropertyChanged("MontoRetencionIVA")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MontoRetencionOtrosImpuestos() As System.Nullable(Of Decimal)
            Get
                Return Me.MontoRetencionOtrosImpuestosField
            End Get
            Set
                If (Me.MontoRetencionOtrosImpuestosField.Equals(value) <> true) Then
                    Me.MontoRetencionOtrosImpuestosField = value
                    Me.RaisePropertyChanged("MontoRetencionOtrosImpuestos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MontoTotalErogaciones() As Decimal
            Get
                Return Me.MontoTotalErogacionesField
            End Get
            Set
                ' Because the field is a plain Decimal, assigning 0 over the default 0 raises
                ' nothing. A newly created instance therefore never notifies for this property
                ' until a non-zero amount arrives.
                If (Me.MontoTotalErogacionesField.Equals(value) <> true) Then
                    Me.MontoTotalErogacionesField = value
                    Me.RaisePropertyChanged("MontoTotalErogaciones")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MontoTotalIVA() As System.Nullable(Of Decimal)
            Get
                Return Me.MontoTotalIVAField
            End Get
            Set
                ' MontoTotalIVA can hold Nothing even while the individual amounts hold values.
                ' Nothing here keeps the total in step with MontoIVAPedimento or the retention
                ' amounts; callers must do that themselves.
                If (Me.MontoTotalIVAField.Equals(value) <> true) Then
                    Me.MontoTotalIVAField = value
                    Me.RaisePropertyChanged("MontoTotalIVA")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumeroPedimentoVinculado() As String
            Get
                Return Me.NumeroPedimentoVinculadoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NumeroPedimentoVinculadoField, value) <> true) Then
                    Me.NumeroPedimentoVinculadoField = value
                    Me.RaisePropertyChanged("NumeroPedimentoVinculado")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OrigenErogacion() As String
            Get
                Return Me.OrigenErogacionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OrigenErogacionField, value) <> true) Then
                    Me.OrigenErogacionField = value
                    Me.RaisePropertyChanged("OrigenErogacion")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OtrosImpuestosPagadosPedimento() As System.Nullable(Of Decimal)
            Get
                Return Me.OtrosImpuestosPagadosPedimentoField
            End Get
            Set
                ' This follows the same nullable comparison as the other pedimento amounts.
                ' Setting OtrosImpuestosPagadosPedimento to a negative value is accepted, because
                ' no range check is made.
                If (Me.OtrosImpuestosPagadosPedimentoField.Equals(value) <> true) Then
                    Me.OtrosImpuestosPagadosPedimentoField = value
                    Me.RaisePropertyChanged("OtrosImpuestosPagadosPedimento")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RFCProveedor() As String
            Get
                Return Me.RFCProveedorField
            End Get
            Set
                ' RFCProveedor is stored as given, with no case change or pattern check, so any
                ' normalisation must happen before assignment.
                If (Object.ReferenceEquals(Me.RFCProveedorField, value) <> true) Then
                    Me.RFCProveedorField = value
                    Me.RaisePropertyChanged("RFCProveedor")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Each setter calls this only after its own field write. Raising it from anywhere else
            ' with a wrong name would notify views about a property that did not change.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' This is the third level of the activity tree, reached through ActividadesR.SubActividades.
    ''' It names a sub-activity and owns the TareasR array that ends the chain.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="SubActividadesR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class SubActividadesR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SubActividadRelacionadaField As String
        
        ''' <summary>
        ''' This field is Nothing until a message supplies Tareas or a caller assigns an array. Code
        ''' that walks from ErogacionR down to TareasR must check each of the three array levels for
        ''' Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TareasField() As TareasR
        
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
        Public Property SubActividadRelacionada() As String
            Get
                Return Me.SubActividadRelacionadaField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SubActividadRelacionadaField, value) <> true) Then
                    Me.SubActividadRelacionadaField = value
                    Me.RaisePropertyChanged("SubActividadRelacionada")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Tareas() As TareasR()
            Get
                Return Me.TareasField
            End Get
            Set
                ' Identity check again: building a fresh TareasR array with the same elements and
                ' assigning it raises Tareas, while editing the current one does not.
                If (Object.ReferenceEquals(Me.TareasField, value) <> true) Then
                    Me.TareasField = value
                    Me.RaisePropertyChanged("Tareas")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' TareasR is the leaf of the activity tree. It holds only a TareaRelacionada string plus the
    ''' extension bag, so any members the service sends at this level that are not declared here end
    ''' up in ExtensionData.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="TareasR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class TareasR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TareaRelacionadaField As String
        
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
        Public Property TareaRelacionada() As String
            Get
                Return Me.TareaRelacionadaField
            End Get
            Set
                ' Assigning the same string instance again is skipped. A distinct instance with
                ' equal text is stored and raises TareaRelacionada.
                If (Object.ReferenceEquals(Me.TareaRelacionadaField, value) <> true) Then
                    Me.TareaRelacionadaField = value
                    Me.RaisePropertyChanged("TareaRelacionada")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender passed is this TareasR. A handler attached to many tasks can use it to
            ' tell which task changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
