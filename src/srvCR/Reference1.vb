' Defines the data contracts for one WCF-style message exchange: signer details (FirmaOnLineR),
' named local retention and transfer lines, a list of other charges with a total, and a freight
' goods block (CartaPorteMercancias20R) that links to goods and transport-mode objects. Every
' class uses the same pattern. A private backing field holds each value, a public DataMember
' property exposes it, and the setter stores a new value and raises PropertyChanged only when the
' new value differs from the stored one. Each class also implements IExtensibleDataObject, so
' DataContractSerializer keeps unknown incoming elements in ExtensionData and writes them back
' out. No class calculates a value from another.
Namespace srvCR
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these accessors. DataContract Name sets the
    ''' element name on the wire apart from the CLR name, so renaming the class does not change the
    ''' message. Every contract here uses the same contract namespace. Serializable also lets
    ''' field-based formatters serialize the instance, and the field attributes below apply to them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FirmaOnLineR", [Namespace]:="http://schemas.datacontract.org/2004/07/DRANETRA.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class FirmaOnLineR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps this field out of field-based formatters. DataContractSerializer
        ''' still fills it through the IExtensibleDataObject property, storing elements it did not
        ''' recognise so a deserialize-then-serialize round trip keeps them.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField tells field-based formatters not to throw when an older stream lacks this
        ''' field. The field then stays Nothing, which is also its value before any assignment.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PuestoField As String
        
        ''' <summary>
        ''' Browsable(False) hides this property from property grids. The getter and setter store
        ''' and return the object directly and raise no PropertyChanged, unlike the data members.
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
        ''' DataMember on the property means the serializer reads and writes through these
        ''' accessors. During deserialization the setter runs on a new instance with no handlers
        ''' attached, so no event reaches anyone.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Nombre() As String
            Get
                Return Me.NombreField
            End Get
            Set
                ' The test compares references, not text. Assigning a different String instance
                ' with the same characters still raises PropertyChanged. Assigning Nothing when
                ' the field is already Nothing raises nothing.
                If (Object.ReferenceEquals(Me.NombreField, value) <> true) Then
                    Me.NombreField = value
                    Me.RaisePropertyChanged("Nombre")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Puesto() As String
            Get
                Return Me.PuestoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PuestoField, value) <> true) Then
                    Me.PuestoField = value
                    Me.RaisePropertyChanged("Puesto")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers receive only the property name and not the old value. A handler that needs the
        ''' new value must read it from the sender.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each setter in this class calls this method only after it has stored the new value.
        ''' Handlers therefore always read the updated property.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the hidden delegate field behind the event. Copying it to a
            ' local first means a handler removed on another thread between the test and the call
            ' cannot cause a null invocation.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing, and the method returns without doing
            ' anything.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Same shape as FirmaOnLineR but with a single Nombre member, so the element carries one
    ''' optional string.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DetalleRetencionLocalR", [Namespace]:="http://schemas.datacontract.org/2004/07/DRANETRA.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class DetalleRetencionLocalR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' As in the other contracts, unrecognised elements of this type are kept here and do not
        ''' throw during deserialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreField As String
        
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
        Public Property Nombre() As String
            Get
                Return Me.NombreField
            End Get
            Set
                ' A reference comparison, as in FirmaOnLineR: equal text in a new String instance
                ' still counts as a change and raises the event.
                If (Object.ReferenceEquals(Me.NombreField, value) <> true) Then
                    Me.NombreField = value
                    Me.RaisePropertyChanged("Nombre")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The event field is read into a local so the null test and the invocation see the same
        ''' delegate list.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Identical in structure to DetalleRetencionLocalR. The two contracts differ only in their
    ''' wire name, so the serializer does not treat one as the other.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DetalleTrasladoLocalR", [Namespace]:="http://schemas.datacontract.org/2004/07/DRANETRA.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class DetalleTrasladoLocalR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NombreField As String
        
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
        Public Property Nombre() As String
            Get
                Return Me.NombreField
            End Get
            Set
                ' If the field is Nothing and Nothing is assigned, ReferenceEquals returns True
                ' and no event fires.
                If (Object.ReferenceEquals(Me.NombreField, value) <> true) Then
                    Me.NombreField = value
                    Me.RaisePropertyChanged("Nombre")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries a list of CargoR entries and a separate decimal total. Nothing in this class sums
    ''' ListaCargos, so TotalCargos holds only what a caller or the serializer assigned.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="OtrosCargosR", [Namespace]:="http://schemas.datacontract.org/2004/07/DRANETRA.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class OtrosCargosR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Holds the array reference only. Changing an element inside the array, or a CargoR's own
        ''' properties, raises nothing on this object.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ListaCargosField() As CargoR
        
        ''' <summary>
        ''' Decimal defaults to 0, so a missing TotalCargos element deserializes as 0 and cannot be
        ''' told apart from an explicit 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TotalCargosField As Decimal
        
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
        Public Property ListaCargos() As CargoR()
            Get
                Return Me.ListaCargosField
            End Get
            Set
                ' Only assigning a different array instance raises PropertyChanged for
                ' ListaCargos. Assigning the same array again after editing its contents does not.
                If (Object.ReferenceEquals(Me.ListaCargosField, value) <> true) Then
                    Me.ListaCargosField = value
                    Me.RaisePropertyChanged("ListaCargos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TotalCargos() As Decimal
            Get
                Return Me.TotalCargosField
            End Get
            Set
                ' Decimal.Equals compares numeric value and ignores scale. If the field holds 10.0
                ' and 10.00 is assigned, Equals returns True, nothing is stored and the field
                ' keeps 10.0. The serialized text then shows the old scale.
                If (Me.TotalCargosField.Equals(value) <> true) Then
                    Me.TotalCargosField = value
                    Me.RaisePropertyChanged("TotalCargos")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' One charge entry, a code plus an amount. OtrosCargosR refers to it through an array, and
    ''' each entry raises its own PropertyChanged independently of the list.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CargoR", [Namespace]:="http://schemas.datacontract.org/2004/07/DRANETRA.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class CargoR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodigoCargoField As String
        
        ''' <summary>
        ''' Like every Decimal member here, this starts at 0 when the element is absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ImporteField As Decimal
        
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
        Public Property CodigoCargo() As String
            Get
                Return Me.CodigoCargoField
            End Get
            Set
                ' CodigoCargo follows the same reference test as the other strings. Setting the
                ' same text from a new string instance raises an event.
                If (Object.ReferenceEquals(Me.CodigoCargoField, value) <> true) Then
                    Me.CodigoCargoField = value
                    Me.RaisePropertyChanged("CodigoCargo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Importe() As Decimal
            Get
                Return Me.ImporteField
            End Get
            Set
                ' Value comparison: changing Importe from 5 to 5.00 is not a change, so no event
                ' fires and the stored scale stays as it was.
                If (Me.ImporteField.Equals(value) <> true) Then
                    Me.ImporteField = value
                    Me.RaisePropertyChanged("Importe")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Groups the goods-level data of a freight document. It holds the goods array, the totals and
    ''' optional objects for road, air, rail and sea transport. The objects are stored side by side,
    ''' and no code here requires that only one transport object is set. Without explicit Order
    ''' values, DataContractSerializer writes the members in alphabetical order, which is the order
    ''' of the properties below.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CartaPorteMercancias20R", [Namespace]:="http://schemas.datacontract.org/2004/07/DRANETRA.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class CartaPorteMercancias20R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AutotransporteField As CartaPorteMercanciasAutotransporte20R
        
        ''' <summary>
        ''' Nullable, so an absent element stays Nothing rather than becoming 0, and the serializer
        ''' can tell "not sent" apart from zero.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CargoPorTasacionField As System.Nullable(Of Decimal)
        
        ''' <summary>
        ''' The array length is not linked to NumTotalMercancias. For example, a three-element array
        ''' with NumTotalMercancias left unset still reports 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MercanciaField() As CartaPorteMercanciasMercancia20R
        
        ''' <summary>
        ''' A plain Integer, so it defaults to 0 when the element is missing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumTotalMercanciasField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PesoBrutoTotalField As Decimal
        
        ''' <summary>
        ''' Unlike PesoBrutoTotal, which becomes 0 when absent, PesoNetoTotal keeps Nothing when
        ''' absent. Callers must check HasValue before reading Value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PesoNetoTotalField As System.Nullable(Of Decimal)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TransporteAereoField As CartaPorteMercanciasTransporteAereo20R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TransporteFerroviarioField As CartaPorteMercanciasTransporteFerroviario20R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TransporteMaritimoField As CartaPorteMercanciasTransporteMaritimo20R
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UnidadPesoField As String
        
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
        Public Property Autotransporte() As CartaPorteMercanciasAutotransporte20R
            Get
                Return Me.AutotransporteField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AutotransporteField, value) <> true) Then
                    Me.AutotransporteField = value
                    Me.RaisePropertyChanged("Autotransporte")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CargoPorTasacion() As System.Nullable(Of Decimal)
            Get
                Return Me.CargoPorTasacionField
            End Get
            Set
                ' Nullable.Equals treats two Nothing values as equal and Nothing versus 0 as
                ' different. Changing from Nothing to 0 therefore raises PropertyChanged, and
                ' Nothing to Nothing does not.
                If (Me.CargoPorTasacionField.Equals(value) <> true) Then
                    Me.CargoPorTasacionField = value
                    Me.RaisePropertyChanged("CargoPorTasacion")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Mercancia() As CartaPorteMercanciasMercancia20R()
            Get
                Return Me.MercanciaField
            End Get
            Set
                ' Comparison by array reference. Replacing one goods item inside the existing
                ' array gives no notification for Mercancia.
                If (Object.ReferenceEquals(Me.MercanciaField, value) <> true) Then
                    Me.MercanciaField = value
                    Me.RaisePropertyChanged("Mercancia")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumTotalMercancias() As Integer
            Get
                Return Me.NumTotalMercanciasField
            End Get
            Set
                ' Integer equality. Assigning the value already stored, such as 0 to a new
                ' instance, raises nothing.
                If (Me.NumTotalMercanciasField.Equals(value) <> true) Then
                    Me.NumTotalMercanciasField = value
                    Me.RaisePropertyChanged("NumTotalMercancias")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PesoBrutoTotal() As Decimal
            Get
                Return Me.PesoBrutoTotalField
            End Get
            Set
                ' Value comparison ignoring scale. For example, 1500 followed by 1500.000 counts
                ' as unchanged, and the field keeps 1500.
                If (Me.PesoBrutoTotalField.Equals(value) <> true) Then
                    Me.PesoBrutoTotalField = value
                    Me.RaisePropertyChanged("PesoBrutoTotal")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PesoNetoTotal() As System.Nullable(Of Decimal)
            Get
                Return Me.PesoNetoTotalField
            End Get
            Set
                ' Decimal.Equals inside Nullable gives the same rule as PesoBrutoTotal when both
                ' sides have a value. When exactly one side is Nothing the values count as
                ' different.
                If (Me.PesoNetoTotalField.Equals(value) <> true) Then
                    Me.PesoNetoTotalField = value
                    Me.RaisePropertyChanged("PesoNetoTotal")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TransporteAereo() As CartaPorteMercanciasTransporteAereo20R
            Get
                Return Me.TransporteAereoField
            End Get
            Set
                ' Replacing the air transport object with another instance raises PropertyChanged
                ' even when the two hold equal data. Editing the existing instance in place does
                ' not.
                If (Object.ReferenceEquals(Me.TransporteAereoField, value) <> true) Then
                    Me.TransporteAereoField = value
                    Me.RaisePropertyChanged("TransporteAereo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TransporteFerroviario() As CartaPorteMercanciasTransporteFerroviario20R
            Get
                Return Me.TransporteFerroviarioField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TransporteFerroviarioField, value) <> true) Then
                    Me.TransporteFerroviarioField = value
                    Me.RaisePropertyChanged("TransporteFerroviario")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TransporteMaritimo() As CartaPorteMercanciasTransporteMaritimo20R
            Get
                Return Me.TransporteMaritimoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TransporteMaritimoField, value) <> true) Then
                    Me.TransporteMaritimoField = value
                    Me.RaisePropertyChanged("TransporteMaritimo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UnidadPeso() As String
            Get
                Return Me.UnidadPesoField
            End Get
            Set
                ' Any new String instance for UnidadPeso raises the event, even when the text is
                ' unchanged.
                If (Object.ReferenceEquals(Me.UnidadPesoField, value) <> true) Then
                    Me.UnidadPesoField = value
                    Me.RaisePropertyChanged("UnidadPeso")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' One event covers all ten data members. Subscribers tell them apart by PropertyName in
        ''' the event arguments.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' The local copy is tested and invoked, so a handler detached concurrently after the
            ' copy may still be called once.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Namespace
