Option Strict Off
Option Explicit On

' Data contracts of the remote service that the client interface and the forms name, in the generated style of the other contracts of this folder.

Namespace srvCR

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Credenciales", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class Credenciales
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds any members that arrive from the service but are not declared in this contract, so
        ''' the data contract serializer can write them back out unchanged. NonSerialized keeps the
        ''' field out of the binary serialization that SerializableAttribute enables, so that path
        ''' drops those members.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' OptionalField lets a binary stream written without this field still deserialize, leaving
        ''' the value Nothing. The data contract path also leaves it Nothing when the member is
        ''' absent, because the DataMember sets no IsRequired.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CuentaField As String

        ''' <summary>
        ''' Stored exactly as assigned. Nothing in this class transforms the string; the setter's
        ''' reference check is the only step between an assignment and the stored value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String

        ''' <summary>
        ''' Gets the same optional handling as CuentaField and is Nothing until assigned or
        ''' received.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UsuarioField As String

        ''' <summary>
        ''' Browsable(False) hides this from property grids. The serializer fills it while reading
        ''' and reads it back while writing. Its setter raises no PropertyChanged, unlike the three
        ''' data members.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' DebuggerStepThrough on the class makes the debugger step over this accessor and
                ' every other member of the class instead of entering them.
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' No Name is given, so the wire name is the property name and renaming Cuenta renames the
        ''' member the service expects. No Order is given either, so the serializer writes members
        ''' alphabetically: Cuenta, Password, Usuario.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Cuenta() As String
            Get
                Return Me.CuentaField
            End Get
            Set
                ' ReferenceEquals compares string instances, not text. A freshly built "abc"
                ' assigned over a different "abc" instance is still stored and raises
                ' PropertyChanged. Assigning the same instance, or Nothing over Nothing, does
                ' neither.
                If (Object.ReferenceEquals(Me.CuentaField, value) <> true) Then
                    Me.CuentaField = value
                    ' Raised only after the field has been updated, so a handler that reads Cuenta
                    ' sees the new value.
                    Me.RaisePropertyChanged("Cuenta")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Wire name "Password", sent and received as an ordinary string member alongside the other
        ''' two.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                ' Uses the same instance test as Cuenta. An empty string replacing Nothing counts
                ' as a change and notifies.
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Wire name "Usuario", the last of the three in alphabetical wire order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Usuario() As String
            Get
                Return Me.UsuarioField
            End Get
            Set
                ' Uses the same guard as the other two setters: only a different reference gets
                ' past it.
                If (Object.ReferenceEquals(Me.UsuarioField, value) <> true) Then
                    Me.UsuarioField = value
                    Me.RaisePropertyChanged("Usuario")
                End If
            End Set
        End Property

        ''' <summary>
        ''' VB backs this event with the hidden PropertyChangedEvent field that RaisePropertyChanged
        ''' reads. Binding code subscribes here to hear about each data member change.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Every data member setter in this class calls this with its own property name as a string
        ''' literal. A renamed property needs its literal renamed as well, or listeners keep
        ''' receiving the old name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copies the delegate into a local before testing it, so a handler removed on another
            ' thread between the test and the call cannot leave the call on Nothing. Delegates are
            ' immutable, so the copy stays whole.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' Not binds more loosely than Is, so this reads as "not (handler Is Nothing)". With no
            ' subscribers the method returns without doing anything.
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run synchronously on the thread that ran the setter, with this object
                ' as the sender.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaOperacionCR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RespuestaOperacionCR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Collects undeclared members of an operation reply for the data contract round trip;
        ''' binary serialization skips it, as in Credenciales.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Stays Nothing unless the service sends an Addenda member.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddendaField As String

        ''' <summary>
        ''' ErrorDetallado and ErrorGeneral are independent strings. Nothing here copies one into
        ''' the other or clears them when OperacionExitosa changes.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorDetalladoField As String

        ''' <summary>
        ''' A reply can carry a general error with or without a detailed one, and callers have to
        ''' test each for Nothing separately.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorGeneralField As String

        ''' <summary>
        ''' A Boolean cannot be Nothing, so a reply that omits this member reads as False, the same
        ''' as an explicit failure. This field alone cannot tell the two apart.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OperacionExitosaField As Boolean

        ''' <summary>
        ''' Holds the XML payload as plain text; the class neither parses it nor checks it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private XMLField As String

        ''' <summary>
        ''' Plays the same round-trip role as ExtensionData in Credenciales, and its setter likewise
        ''' raises no notification.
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
        ''' Alphabetical wire order puts Addenda first and XML last among the five data members.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Addenda() As String
            Get
                Return Me.AddendaField
            End Get
            Set
                ' A different string instance with the same text still replaces the field and
                ' notifies, because only references are compared.
                If (Object.ReferenceEquals(Me.AddendaField, value) <> true) Then
                    Me.AddendaField = value
                    Me.RaisePropertyChanged("Addenda")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The wire name matches the property name, so its counterpart on the service must use the
        ''' same spelling.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ErrorDetallado() As String
            Get
                Return Me.ErrorDetalladoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ErrorDetalladoField, value) <> true) Then
                    Me.ErrorDetalladoField = value
                    Me.RaisePropertyChanged("ErrorDetallado")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sent as a separate member from ErrorDetallado, and the two are written next to each
        ''' other in alphabetical order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ErrorGeneral() As String
            Get
                Return Me.ErrorGeneralField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ErrorGeneralField, value) <> true) Then
                    Me.ErrorGeneralField = value
                    Me.RaisePropertyChanged("ErrorGeneral")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is a value-type member, so its setter compares with Equals rather than
        ''' ReferenceEquals.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OperacionExitosa() As Boolean
            Get
                Return Me.OperacionExitosaField
            End Get
            Set
                ' Equals compares the Boolean values. Setting True while already True raises
                ' nothing; going from False to True stores the value and raises once.
                If ((Me.OperacionExitosaField.Equals(value) <> true)) Then
                    Me.OperacionExitosaField = value
                    Me.RaisePropertyChanged("OperacionExitosa")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The wire name "XML" is case-sensitive in the contract, so the casing of this property is
        ''' part of what the service matches.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property XML() As String
            Get
                Return Me.XMLField
            End Get
            Set
                ' Replacing a long XML string with an equal but separately built copy still
                ' notifies, because only references are compared.
                If (Object.ReferenceEquals(Me.XMLField, value) <> true) Then
                    Me.XMLField = value
                    Me.RaisePropertyChanged("XML")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Listeners for any of the five data members attach to this single event.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Each setter above passes its own name literal to this method, so one handler can tell
        ''' the members apart by PropertyName.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The local copy guards against an unsubscribe on another thread between the null test
            ' and the call.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' The event args carry only the member name; handlers read the new value back from
                ' the sender.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaReporteCR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RespuestaReporteCR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Collects undeclared members of a report reply for the data contract round trip; binary
        ''' serialization skips it.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' This reply carries only ErrorGeneral, with no ErrorDetallado member, unlike
        ''' RespuestaOperacionCR.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorGeneralField As String

        ''' <summary>
        ''' Nothing when the member is absent, which differs from an empty array. Callers that loop
        ''' over it must test for Nothing first.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ListaComprobantesField As RegistroCFDICR()

        ''' <summary>
        ''' Defaults to False when omitted, like the other OperacionExitosa fields.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OperacionExitosaField As Boolean

        ''' <summary>
        ''' Defaults to 0. Nothing in this class ties it to the length of ListaComprobantes, so the
        ''' two can differ, for example a total of 120 beside an array of 20 entries.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TotalComprobantesPeriodoField As Integer

        ''' <summary>
        ''' Same round-trip holder as in the other contracts.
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
        ''' Written first of the four members in alphabetical wire order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ErrorGeneral() As String
            Get
                Return Me.ErrorGeneralField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ErrorGeneralField, value) <> true) Then
                    Me.ErrorGeneralField = value
                    Me.RaisePropertyChanged("ErrorGeneral")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Each element is a RegistroCFDICR, which raises its own PropertyChanged events
        ''' independently of this reply.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ListaComprobantes() As RegistroCFDICR()
            Get
                Return Me.ListaComprobantesField
            End Get
            Set
                ' Compares array references. Changing elements inside the current array raises
                ' nothing here. Only assigning a different array instance notifies, even if it
                ' holds the same elements.
                If (Object.ReferenceEquals(Me.ListaComprobantesField, value) <> true) Then
                    Me.ListaComprobantesField = value
                    Me.RaisePropertyChanged("ListaComprobantes")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read alongside ErrorGeneral; the two are not kept consistent by this class.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OperacionExitosa() As Boolean
            Get
                Return Me.OperacionExitosaField
            End Get
            Set
                ' Compares values, as in the other OperacionExitosa setters.
                If ((Me.OperacionExitosaField.Equals(value) <> true)) Then
                    Me.OperacionExitosaField = value
                    Me.RaisePropertyChanged("OperacionExitosa")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sent last in alphabetical order, after OperacionExitosa.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TotalComprobantesPeriodo() As Integer
            Get
                Return Me.TotalComprobantesPeriodoField
            End Get
            Set
                ' Integer Equals compares values. Setting 5 over 5 raises nothing; going from 5 to
                ' 6 stores the value and notifies.
                If ((Me.TotalComprobantesPeriodoField.Equals(value) <> true)) Then
                    Me.TotalComprobantesPeriodoField = value
                    Me.RaisePropertyChanged("TotalComprobantesPeriodo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A list view bound to this reply hears about a new ListaComprobantes array here, but not
        ''' about edits inside the array.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Same pattern as the other contracts: each setter passes a literal name to this method.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The local copy protects the invoke from a handler removed concurrently.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RegistroCFDICR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RegistroCFDICR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Collects undeclared members of a single record for the data contract round trip; binary
        ''' serialization skips it.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Nothing when absent. This class does not check the text's format.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UUIDField As String

        ''' <summary>
        ''' Serie and Folio are separate optional strings, and either can be Nothing while the other
        ''' is set.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SerieField As String

        ''' <summary>
        ''' Kept as a string, so leading zeros or letters in a folio survive unchanged.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FolioField As String

        ''' <summary>
        ''' Date is a value type, so an omitted Fecha reads as Date.MinValue rather than Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaField As Date

        ''' <summary>
        ''' Held separately from Receptor; this class does not check that the two belong together.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RFCReceptorField As String

        ''' <summary>
        ''' Nothing when absent, like the other string members of the record.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceptorField As String

        ''' <summary>
        ''' A Decimal defaults to 0, so a missing total and a total of zero look the same here.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TotalField As Decimal

        ''' <summary>
        ''' Holds Estado as the service sends it; no mapping or validation happens in this class.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EstadoField As String

        ''' <summary>
        ''' Same round-trip holder as in the other contracts.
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
        ''' Alphabetical wire order sends UUID last of the eight data members, even though it is
        ''' declared first.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UUID() As String
            Get
                Return Me.UUIDField
            End Get
            Set
                ' Instance test: Nothing assigned over Nothing raises nothing.
                If (Object.ReferenceEquals(Me.UUIDField, value) <> true) Then
                    Me.UUIDField = value
                    Me.RaisePropertyChanged("UUID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Wire name "Serie", matched by exact spelling.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Serie() As String
            Get
                Return Me.SerieField
            End Get
            Set
                ' An equal string from a different source still notifies, because only references
                ' are compared.
                If (Object.ReferenceEquals(Me.SerieField, value) <> true) Then
                    Me.SerieField = value
                    Me.RaisePropertyChanged("Serie")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Wire name "Folio".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Folio() As String
            Get
                Return Me.FolioField
            End Get
            Set
                ' Same reference guard as the other string setters.
                If (Object.ReferenceEquals(Me.FolioField, value) <> true) Then
                    Me.FolioField = value
                    Me.RaisePropertyChanged("Folio")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored as sent; the class applies no time-zone conversion.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Fecha() As Date
            Get
                Return Me.FechaField
            End Get
            Set
                ' DateTime.Equals compares ticks only. Assigning the same instant with a different
                ' Kind raises nothing and leaves the old Kind in the field.
                If ((Me.FechaField.Equals(value) <> true)) Then
                    Me.FechaField = value
                    Me.RaisePropertyChanged("Fecha")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The wire name keeps its capital letters, so the property's casing is part of the
        ''' contract.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RFCReceptor() As String
            Get
                Return Me.RFCReceptorField
            End Get
            Set
                ' Reference test, as in the other string setters.
                If (Object.ReferenceEquals(Me.RFCReceptorField, value) <> true) Then
                    Me.RFCReceptorField = value
                    Me.RaisePropertyChanged("RFCReceptor")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Wire name "Receptor", separate from RFCReceptor.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Receptor() As String
            Get
                Return Me.ReceptorField
            End Get
            Set
                ' Notifies only when a different string instance is assigned.
                If (Object.ReferenceEquals(Me.ReceptorField, value) <> true) Then
                    Me.ReceptorField = value
                    Me.RaisePropertyChanged("Receptor")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Exposes the record's amount as Decimal, so the value arrives without binary
        ''' floating-point rounding.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Total() As Decimal
            Get
                Return Me.TotalField
            End Get
            Set
                ' Decimal.Equals compares numeric value. Assigning 1.00D over 1.0D raises nothing
                ' and keeps the old scale in the field.
                If ((Me.TotalField.Equals(value) <> true)) Then
                    Me.TotalField = value
                    Me.RaisePropertyChanged("Total")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sent first of the eight members in alphabetical wire order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Estado() As String
            Get
                Return Me.EstadoField
            End Get
            Set
                ' Reference test; an empty string replacing Nothing counts as a change.
                If (Object.ReferenceEquals(Me.EstadoField, value) <> true) Then
                    Me.EstadoField = value
                    Me.RaisePropertyChanged("Estado")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A grid bound to an array of these records gets a change event per edited record through
        ''' this.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Each of the eight setters passes its own name here.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The local copy keeps the call valid if a handler is removed on another thread.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaNumeroCreditosCR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RespuestaNumeroCreditosCR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Collects undeclared members of this reply for the data contract round trip; binary
        ''' serialization skips it.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Carries the same error pair as RespuestaOperacionCR, but this reply has no Addenda or
        ''' XML members.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorDetalladoField As String

        ''' <summary>
        ''' Independent of ErrorDetallado; either can be Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorGeneralField As String

        ''' <summary>
        ''' An omitted member reads as False, the same as an explicit failure.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OperacionExitosaField As Boolean

        ''' <summary>
        ''' Same round-trip holder as elsewhere.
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
        ''' Written first of the three members in alphabetical wire order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ErrorDetallado() As String
            Get
                Return Me.ErrorDetalladoField
            End Get
            Set
                ' Only a different reference passes this guard.
                If (Object.ReferenceEquals(Me.ErrorDetalladoField, value) <> true) Then
                    Me.ErrorDetalladoField = value
                    Me.RaisePropertyChanged("ErrorDetallado")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Wire name "ErrorGeneral", shared by name with the other replies but belonging to this
        ''' contract.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ErrorGeneral() As String
            Get
                Return Me.ErrorGeneralField
            End Get
            Set
                ' Same instance test as ErrorDetallado.
                If (Object.ReferenceEquals(Me.ErrorGeneralField, value) <> true) Then
                    Me.ErrorGeneralField = value
                    Me.RaisePropertyChanged("ErrorGeneral")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The last of the three members on the wire.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OperacionExitosa() As Boolean
            Get
                Return Me.OperacionExitosaField
            End Get
            Set
                ' Value comparison: only a real change from False to True or back notifies.
                If ((Me.OperacionExitosaField.Equals(value) <> true)) Then
                    Me.OperacionExitosaField = value
                    Me.RaisePropertyChanged("OperacionExitosa")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The single event for all three data members of this reply.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Each setter in this reply passes its literal name here.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The local copy guards the call against a concurrent unsubscribe.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaValidacionRFCCR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RespuestaValidacionRFCCR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' No DataMember is among the members declared here, so incoming members of this contract
        ''' are kept in this field for the round trip.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' For this contract, these accessors are how those incoming members are read and written
        ''' back.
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
        ''' Part of INotifyPropertyChanged, so binding code can subscribe even though the members
        ''' declared here raise nothing through it.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Protected, so a derived type can raise PropertyChanged through it by passing a property
        ''' name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaTicketCR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RespuestaTicketCR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Incoming members of a ticket reply are kept here, because no DataMember is declared
        ''' among the members shown in this class.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' The same accessor pair as in the other contracts, hidden from property grids.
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
        ''' Satisfies INotifyPropertyChanged so that this type can take part in data binding like
        ''' the others.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Raises the event with the given name and this object as the sender; with no subscribers
        ''' it does nothing.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaReporteTicketsCR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RespuestaReporteTicketsCR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds incoming members of the ticket report reply for the data contract round trip.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Hidden from property grids; it is read and written by the serializer.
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
        ''' The event that binding listeners attach to for this reply.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Uses the same local-copy-then-invoke sequence as the other contracts.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UUIDMotivoCancelacionCR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class UUIDMotivoCancelacionCR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' The serializer matches this contract by the name UUIDMotivoCancelacionCR plus the
        ''' contract namespace shared by every class here, not by the VB namespace srvCR.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Incoming members of this contract are kept here between deserializing and serializing
        ''' again.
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
        ''' Implements the INotifyPropertyChanged member, as every class in this namespace does.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Protected helper that derived types can call with a property name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaSolicitudesPendientesCR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RespuestaSolicitudesPendientesCR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Keeps incoming members of the pending-requests reply so they survive being serialized
        ''' again.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Browsable(False) keeps this out of designers, as in the other contracts.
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
        ''' Listeners attach here, as in the other replies.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Invokes the handlers on the caller's thread with a fresh PropertyChangedEventArgs.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UUIDProcesarRespuesta", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class UUIDProcesarRespuesta
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' The DataContract name is UUIDProcesarRespuesta, without the CR suffix of its neighbours.
        ''' That exact name is what the serializer matches, so changing it changes the contract.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Round-trip holder for members this contract does not declare.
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
        ''' Event required by INotifyPropertyChanged.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The local copy and null test follow the same pattern as every other RaisePropertyChanged
        ''' here.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaProcesarSolicitudCR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RespuestaProcesarSolicitudCR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Keeps incoming members of the process-request reply for the data contract round trip;
        ''' binary serialization skips it.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' The serializer sets this while reading and reads it back while writing.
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
        ''' Event required by INotifyPropertyChanged for binding.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Raises the event only when at least one handler is attached, passing this object as the
        ''' sender.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

End Namespace
