' Holds the data contracts that describe how goods are carried by road, air and rail, as plain
' serializable records exchanged with a remote service. Each of the three classes has the same
' shape: private backing fields, public properties that the DataContractSerializer reads and
' writes, a store for unknown members kept across a read-and-write round trip, and a
' PropertyChanged event raised by every data setter. No class validates or fills any value, so
' every field starts as Nothing and stays that way until a caller or the deserializer sets it. The
' road record nests vehicle, trailer and insurance child records, and the rail record nests arrays
' of car and right-of-way records.
Namespace srvCR

    ''' <summary>
    ''' The contract name is given explicitly, so renaming the VB class does not change the element
    ''' name on the wire, while renaming a property does. DebuggerStepThrough makes the debugger
    ''' step over these members.
    ''' </summary>
    <System.Serializable(),
     System.Diagnostics.DebuggerStepThrough(),
     System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
     System.Runtime.Serialization.DataContractAttribute(Name:="CartaPorteMercanciasAutotransporte20R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios")>
    Public Class CartaPorteMercanciasAutotransporte20R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Keeps members present in incoming data that this contract does not declare, so they are
        ''' written back out unchanged. NonSerialized leaves it out of the field-based serialization
        ''' that the Serializable attribute allows.
        ''' </summary>
        <System.NonSerialized()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' OptionalField lets field-based deserialization succeed when this field is absent from
        ''' the stream, leaving it Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()>
        Private IdentificacionVehicularField As CartaPorteMercanciasAutotransporteIdentificacionVehicular20R

        <System.Runtime.Serialization.OptionalField()>
        Private NumPermisoSCTField As String

        <System.Runtime.Serialization.OptionalField()>
        Private PermSCTField As String

        <System.Runtime.Serialization.OptionalField()>
        Private RemolquesField() As CartaPorteMercanciasAutotransporteRemolque20R

        <System.Runtime.Serialization.OptionalField()>
        Private SegurosField As CartaPorteMercanciasAutotransporteSeguros20R

        ''' <summary>
        ''' Sets nothing, so a new instance has every property Nothing and no trailers or insurance
        ''' until they are assigned.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Used by the DataContractSerializer for round-tripping unknown members; its setter raises
        ''' no PropertyChanged because it is not a data member.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' With no Order or Name set, the serializer writes members under their property names in
        ''' alphabetical order, not in declaration order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property IdentificacionVehicular() As CartaPorteMercanciasAutotransporteIdentificacionVehicular20R
            Get
                Return Me.IdentificacionVehicularField
            End Get
            Set(ByVal value As CartaPorteMercanciasAutotransporteIdentificacionVehicular20R)
                ' The test is reference identity, so assigning the same object again raises no
                ' event. Assigning Nothing when the field is already Nothing also raises none,
                ' because both references are Nothing.
                If (Object.ReferenceEquals(Me.IdentificacionVehicularField, value) <> True) Then
                    Me.IdentificacionVehicularField = value
                    Me.RaisePropertyChanged("IdentificacionVehicular")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property NumPermisoSCT() As String
            Get
                Return Me.NumPermisoSCTField
            End Get
            Set(ByVal value As String)
                ' For strings, reference identity is stricter than value equality: a new string
                ' with the same text as the current one still replaces the field and raises the
                ' event.
                If (Object.ReferenceEquals(Me.NumPermisoSCTField, value) <> True) Then
                    Me.NumPermisoSCTField = value
                    Me.RaisePropertyChanged("NumPermisoSCT")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property PermSCT() As String
            Get
                Return Me.PermSCTField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.PermSCTField, value) <> True) Then
                    Me.PermSCTField = value
                    Me.RaisePropertyChanged("PermSCT")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Exposes the stored array itself, so a caller that changes elements in place alters this
        ''' record without any PropertyChanged notification.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Remolques() As CartaPorteMercanciasAutotransporteRemolque20R()
            Get
                Return Me.RemolquesField
            End Get
            Set(ByVal value As CartaPorteMercanciasAutotransporteRemolque20R())
                ' Only replacing the whole array counts as a change. Editing one element of the
                ' current array, or assigning that same array again, raises nothing.
                If (Object.ReferenceEquals(Me.RemolquesField, value) <> True) Then
                    Me.RemolquesField = value
                    Me.RaisePropertyChanged("Remolques")
                End If
            End Set
        End Property

        ''' <summary>
        ''' May be Nothing after deserialization when the incoming data has no insurance element, so
        ''' readers must check before using it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Seguros() As CartaPorteMercanciasAutotransporteSeguros20R
            Get
                Return Me.SegurosField
            End Get
            Set(ByVal value As CartaPorteMercanciasAutotransporteSeguros20R)
                If (Object.ReferenceEquals(Me.SegurosField, value) <> True) Then
                    Me.SegurosField = value
                    Me.RaisePropertyChanged("Seguros")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Handlers receive the sender and the property name. They are called synchronously inside
        ''' the setter, after the new value is already stored.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Protected so derived classes can report their own changes through the same event. The
        ''' setters call it only after assigning the field, so handlers that read the property see
        ''' the new value.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so records used only for
            ' serialization pay no more than the argument allocation.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' The air record is flat: every member is a string, with no nested child records or arrays,
    ''' unlike the road and rail records in this namespace.
    ''' </summary>
    <System.Serializable(),
     System.Diagnostics.DebuggerStepThrough(),
     System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
     System.Runtime.Serialization.DataContractAttribute(Name:="CartaPorteMercanciasTransporteAereo20R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios")>
    Public Class CartaPorteMercanciasTransporteAereo20R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Serves the same role as in the road record: unknown incoming members survive a round
        ''' trip here and are not written by field-based serialization.
        ''' </summary>
        <System.NonSerialized()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' None of these string fields is checked for length, format or emptiness here; an empty
        ''' string and Nothing are both stored as given.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()>
        Private CodigoTransportistaField As String

        <System.Runtime.Serialization.OptionalField()>
        Private LugarContratoField As String

        <System.Runtime.Serialization.OptionalField()>
        Private MatriculaAeronaveField As String

        <System.Runtime.Serialization.OptionalField()>
        Private NombreAsegField As String

        <System.Runtime.Serialization.OptionalField()>
        Private NombreEmbarcadorField As String

        <System.Runtime.Serialization.OptionalField()>
        Private NumPermisoSCTField As String

        <System.Runtime.Serialization.OptionalField()>
        Private NumPolizaSeguroField As String

        <System.Runtime.Serialization.OptionalField()>
        Private NumRegIdTribEmbarcField As String

        <System.Runtime.Serialization.OptionalField()>
        Private NumeroGuiaField As String

        <System.Runtime.Serialization.OptionalField()>
        Private PermSCTField As String

        <System.Runtime.Serialization.OptionalField()>
        Private RFCEmbarcadorField As String

        <System.Runtime.Serialization.OptionalField()>
        Private ResidenciaFiscalEmbarcField As String

        ''' <summary>
        ''' Leaves all twelve string members Nothing, so a fresh instance carries no carrier,
        ''' contract, shipper or insurance data.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Not a DataMember; the serializer fills it while reading and reads it back while writing,
        ''' which lets unknown members survive the round trip.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' The property names here become the wire element names, and the default ordering applies
        ''' to them as in the road record.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property CodigoTransportista() As String
            Get
                Return Me.CodigoTransportistaField
            End Get
            Set(ByVal value As String)
                ' Same change rule as the other setters: the event fires when a different string
                ' reference arrives, even if the text is identical.
                If (Object.ReferenceEquals(Me.CodigoTransportistaField, value) <> True) Then
                    Me.CodigoTransportistaField = value
                    Me.RaisePropertyChanged("CodigoTransportista")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property LugarContrato() As String
            Get
                Return Me.LugarContratoField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.LugarContratoField, value) <> True) Then
                    Me.LugarContratoField = value
                    Me.RaisePropertyChanged("LugarContrato")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property MatriculaAeronave() As String
            Get
                Return Me.MatriculaAeronaveField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.MatriculaAeronaveField, value) <> True) Then
                    Me.MatriculaAeronaveField = value
                    Me.RaisePropertyChanged("MatriculaAeronave")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property NombreAseg() As String
            Get
                Return Me.NombreAsegField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.NombreAsegField, value) <> True) Then
                    Me.NombreAsegField = value
                    Me.RaisePropertyChanged("NombreAseg")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property NombreEmbarcador() As String
            Get
                Return Me.NombreEmbarcadorField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.NombreEmbarcadorField, value) <> True) Then
                    Me.NombreEmbarcadorField = value
                    Me.RaisePropertyChanged("NombreEmbarcador")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property NumPermisoSCT() As String
            Get
                Return Me.NumPermisoSCTField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.NumPermisoSCTField, value) <> True) Then
                    Me.NumPermisoSCTField = value
                    Me.RaisePropertyChanged("NumPermisoSCT")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property NumPolizaSeguro() As String
            Get
                Return Me.NumPolizaSeguroField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.NumPolizaSeguroField, value) <> True) Then
                    Me.NumPolizaSeguroField = value
                    Me.RaisePropertyChanged("NumPolizaSeguro")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The shipper fields (name, tax identifier, fiscal residence and registration number) are
        ''' independent strings. Setting one neither clears nor checks the others.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property NumRegIdTribEmbarc() As String
            Get
                Return Me.NumRegIdTribEmbarcField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.NumRegIdTribEmbarcField, value) <> True) Then
                    Me.NumRegIdTribEmbarcField = value
                    Me.RaisePropertyChanged("NumRegIdTribEmbarc")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property NumeroGuia() As String
            Get
                Return Me.NumeroGuiaField
            End Get
            Set(ByVal value As String)
                ' An unchanged reference returns here without touching the field or raising the
                ' event.
                If (Object.ReferenceEquals(Me.NumeroGuiaField, value) <> True) Then
                    Me.NumeroGuiaField = value
                    Me.RaisePropertyChanged("NumeroGuia")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property PermSCT() As String
            Get
                Return Me.PermSCTField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.PermSCTField, value) <> True) Then
                    Me.PermSCTField = value
                    Me.RaisePropertyChanged("PermSCT")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property RFCEmbarcador() As String
            Get
                Return Me.RFCEmbarcadorField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.RFCEmbarcadorField, value) <> True) Then
                    Me.RFCEmbarcadorField = value
                    Me.RaisePropertyChanged("RFCEmbarcador")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ResidenciaFiscalEmbarc() As String
            Get
                Return Me.ResidenciaFiscalEmbarcField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.ResidenciaFiscalEmbarcField, value) <> True) Then
                    Me.ResidenciaFiscalEmbarcField = value
                    Me.RaisePropertyChanged("ResidenciaFiscalEmbarc")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Declared separately in each class with no shared base type, so a listener has to
        ''' subscribe to each record instance on its own.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Same pattern as the road record: the name passed is the literal property name, and
        ''' renaming a property means updating the matching string in its setter.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' The rail record mixes scalar service and traffic codes and insurer data with two arrays of
    ''' child records, one for cars and one for rights of way.
    ''' </summary>
    <System.Serializable(),
     System.Diagnostics.DebuggerStepThrough(),
     System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
     System.Runtime.Serialization.DataContractAttribute(Name:="CartaPorteMercanciasTransporteFerroviario20R", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios")>
    Public Class CartaPorteMercanciasTransporteFerroviario20R
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        <System.NonSerialized()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Nothing after construction and after deserialization when no car elements are present.
        ''' An empty array and Nothing are different values here.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()>
        Private CarroField() As CartaPorteMercanciasTransporteFerroviarioCarro20R

        ''' <summary>
        ''' Held the same way as the cars array: the record stores the reference it is given and
        ''' never copies it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalField()>
        Private DerechosDePasoField() As CartaPorteMercanciasTransporteFerroviarioDerechosDePaso20R

        <System.Runtime.Serialization.OptionalField()>
        Private NombreAsegField As String

        <System.Runtime.Serialization.OptionalField()>
        Private NumPolizaSeguroField As String

        <System.Runtime.Serialization.OptionalField()>
        Private TipoDeServicioField As String

        <System.Runtime.Serialization.OptionalField()>
        Private TipoDeTraficoField As String

        ''' <summary>
        ''' Leaves both arrays and all four strings Nothing; callers building a request must create
        ''' the arrays themselves.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored array reference, so changes made through it show up in this record
        ''' but raise no notification.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Carro() As CartaPorteMercanciasTransporteFerroviarioCarro20R()
            Get
                Return Me.CarroField
            End Get
            Set(ByVal value As CartaPorteMercanciasTransporteFerroviarioCarro20R())
                ' Assigning a new array with the same contents still counts as a change, because
                ' only the reference is compared.
                If (Object.ReferenceEquals(Me.CarroField, value) <> True) Then
                    Me.CarroField = value
                    Me.RaisePropertyChanged("Carro")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property DerechosDePaso() As CartaPorteMercanciasTransporteFerroviarioDerechosDePaso20R()
            Get
                Return Me.DerechosDePasoField
            End Get
            Set(ByVal value As CartaPorteMercanciasTransporteFerroviarioDerechosDePaso20R())
                ' Setting this to Nothing raises the event once, when the field held an array; a
                ' second Nothing assignment raises nothing.
                If (Object.ReferenceEquals(Me.DerechosDePasoField, value) <> True) Then
                    Me.DerechosDePasoField = value
                    Me.RaisePropertyChanged("DerechosDePaso")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property NombreAseg() As String
            Get
                Return Me.NombreAsegField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.NombreAsegField, value) <> True) Then
                    Me.NombreAsegField = value
                    Me.RaisePropertyChanged("NombreAseg")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property NumPolizaSeguro() As String
            Get
                Return Me.NumPolizaSeguroField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.NumPolizaSeguroField, value) <> True) Then
                    Me.NumPolizaSeguroField = value
                    Me.RaisePropertyChanged("NumPolizaSeguro")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property TipoDeServicio() As String
            Get
                Return Me.TipoDeServicioField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.TipoDeServicioField, value) <> True) Then
                    Me.TipoDeServicioField = value
                    Me.RaisePropertyChanged("TipoDeServicio")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Like the service type, this is a free string with no check against any code list in this
        ''' class.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property TipoDeTrafico() As String
            Get
                Return Me.TipoDeTraficoField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.TipoDeTraficoField, value) <> True) Then
                    Me.TipoDeTraficoField = value
                    Me.RaisePropertyChanged("TipoDeTrafico")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The only way outside code learns of changes to this record. Changes made inside the
        ''' arrays do not reach it.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Called only by the data setters in this class, after each assignment has taken effect.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
