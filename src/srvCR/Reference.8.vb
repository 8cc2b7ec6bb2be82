' Defines data contracts that DataContractSerializer reads and writes, plus ConexionRemotaClient,
' a WCF proxy that forwards each call to the channel its ClientBase creates. Control runs from a
' caller into a ConexionRemotaClient method, through the channel to the service, and back as a
' deserialized reply object. RespuestaSolicitudesProcesadasCR carries its records as an array of
' RegistroSolicitudesCancelacionCR. Each data class keeps a backing field per member, has setters
' that raise PropertyChanged only when the stored value changes, and has an ExtensionData slot
' that holds members it does not declare. The client keeps no state beyond the channel, which the
' base class opens on first use and the caller closes or aborts.
Option Strict On
Option Explicit On


Namespace srvCR
    
    ''' <summary>
    ''' The contract Name and Namespace fix the XML element names on the wire, so renaming the class
    ''' leaves messages unchanged. Editing either string stops the serializer from matching the
    ''' service's elements, and the members are then left empty. DebuggerStepThrough makes the
    ''' debugger step over these accessors.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FolioRespuestaCR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class FolioRespuestaCR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The binary formatter that Serializable enables does not write this field. Under
        ''' DataContractSerializer, the slot instead receives any incoming members that the class
        ''' does not declare.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a binary stream that lacks this field still deserialize, leaving the
        ''' field Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EstatusUUIDField As String
        
        ''' <summary>
        ''' Stays Nothing when the message omits Respuesta, because DataMember is not marked
        ''' IsRequired.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RespuestaField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UUIDField As String
        
        ''' <summary>
        ''' On read, the serializer stores unknown elements here and writes them back on write, so
        ''' an object received and re-sent keeps those elements. Browsable(False) hides the property
        ''' from property grids, and its setter raises no PropertyChanged.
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
        Public Property EstatusUUID() As String
            Get
                Return Me.EstatusUUIDField
            End Get
            Set
                ' ReferenceEquals compares string instances, not text. Assigning a different
                ' String object with the same characters still stores it and raises
                ' PropertyChanged, while assigning the same instance, or Nothing over Nothing,
                ' does nothing.
                If (Object.ReferenceEquals(Me.EstatusUUIDField, value) <> true) Then
                    Me.EstatusUUIDField = value
                    Me.RaisePropertyChanged("EstatusUUID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Respuesta() As String
            Get
                Return Me.RespuestaField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RespuestaField, value) <> true) Then
                    Me.RespuestaField = value
                    Me.RaisePropertyChanged("Respuesta")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UUID() As String
            Get
                Return Me.UUIDField
            End Get
            Set
                ' The name passed here must match the property name exactly, or bound views
                ' listening for "UUID" are not refreshed.
                If (Object.ReferenceEquals(Me.UUIDField, value) <> true) Then
                    Me.UUIDField = value
                    Me.RaisePropertyChanged("UUID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' During deserialization the serializer assigns through the DataMember setters, but the
        ''' new object has no handlers yet, so no one is notified. After that, only the setters
        ''' raise this event.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent with no subscribers does nothing and throws nothing. Handlers run
            ' synchronously on the setter's thread before the assignment returns, and the field
            ' has already been changed when they run.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' This is the reply type of ConexionRemotaClient.ObtenerSolicitudesCancelacionProcesadas. It
    ''' shares its contract namespace with the other types here, which the serializer needs in order
    ''' to match elements.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaSolicitudesProcesadasCR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class RespuestaSolicitudesProcesadasCR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Nothing here sets this field, so Nothing only means the reply omitted it. Read
        ''' OperacionExitosa to learn the outcome.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorGeneralField As String
        
        ''' <summary>
        ''' Holds Nothing when the reply has no list element and an empty array when the element is
        ''' present but empty, so callers check for Nothing before indexing or looping.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ListaSolicitudesField() As RegistroSolicitudesCancelacionCR
        
        ''' <summary>
        ''' Value-type fields default to False and 0 when the reply omits them, so a missing
        ''' OperacionExitosa reads as False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OperacionExitosaField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TotalSolicitudesField As Integer
        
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
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ListaSolicitudes() As RegistroSolicitudesCancelacionCR()
            Get
                Return Me.ListaSolicitudesField
            End Get
            Set
                ' Compares array references, so changing elements inside the current array raises
                ' nothing. Only assigning a different array, or Nothing, notifies.
                If (Object.ReferenceEquals(Me.ListaSolicitudesField, value) <> true) Then
                    Me.ListaSolicitudesField = value
                    Me.RaisePropertyChanged("ListaSolicitudes")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OperacionExitosa() As Boolean
            Get
                Return Me.OperacionExitosaField
            End Get
            Set
                ' Boolean.Equals compares values. For example, going from False to True notifies
                ' once, and assigning True a second time does not.
                If (Me.OperacionExitosaField.Equals(value) <> true) Then
                    Me.OperacionExitosaField = value
                    Me.RaisePropertyChanged("OperacionExitosa")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TotalSolicitudes() As Integer
            Get
                Return Me.TotalSolicitudesField
            End Get
            Set
                ' For example, assigning 5 when the value is already 5 stays silent, and going
                ' from 5 to 6 raises one PropertyChanged. Nothing here ties this count to
                ' ListaSolicitudes.Length.
                If (Me.TotalSolicitudesField.Equals(value) <> true) Then
                    Me.TotalSolicitudesField = value
                    Me.RaisePropertyChanged("TotalSolicitudes")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One element of RespuestaSolicitudesProcesadasCR.ListaSolicitudes. All five members are
    ''' strings, so Fecha arrives as text and is not parsed into a Date here.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RegistroSolicitudesCancelacionCR", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class RegistroSolicitudesCancelacionCR
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AcuseField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EstadoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FechaField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RFCReceptorField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UUIDField As String
        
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
        Public Property Acuse() As String
            Get
                Return Me.AcuseField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AcuseField, value) <> true) Then
                    Me.AcuseField = value
                    Me.RaisePropertyChanged("Acuse")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Estado() As String
            Get
                Return Me.EstadoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EstadoField, value) <> true) Then
                    Me.EstadoField = value
                    Me.RaisePropertyChanged("Estado")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Fecha() As String
            Get
                Return Me.FechaField
            End Get
            Set
                ' The same instance-based check as the other string setters: a new String with
                ' equal text still raises PropertyChanged.
                If (Object.ReferenceEquals(Me.FechaField, value) <> true) Then
                    Me.FechaField = value
                    Me.RaisePropertyChanged("Fecha")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RFCReceptor() As String
            Get
                Return Me.RFCReceptorField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RFCReceptorField, value) <> true) Then
                    Me.RFCReceptorField = value
                    Me.RaisePropertyChanged("RFCReceptor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UUID() As String
            Get
                Return Me.UUIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UUIDField, value) <> true) Then
                    Me.UUIDField = value
                    Me.RaisePropertyChanged("UUID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Each method passes its arguments unchanged to the matching operation on Channel and returns
    ''' the deserialized reply. Calls block until the reply arrives or the binding's timeout
    ''' expires, and transport or service faults surface as exceptions. A faulted ClientBase cannot
    ''' be reused, so it must be aborted and replaced, and a healthy one closed when done.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ConexionRemotaClient
        Inherits System.ServiceModel.ClientBase(Of IConexionRemota)
        Implements IConexionRemota
        
        ''' <summary>
        ''' Reads the endpoint for IConexionRemota from the application configuration. ClientBase
        ''' throws if several such endpoints are configured, and the named overloads must then be
        ''' used.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding and behaviors from the named configuration entry but sends to
        ''' remoteAddress instead of the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration entry, because the binding and address are supplied in code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Accessing Channel opens the client on first use. The uuids array is sent as it is, with
        ''' no check here for Nothing, empty or repeated entries.
        ''' </summary>
        Public Function CancelarCFDIs(ByVal credenciales As Credenciales, ByVal uuids() As String) As RespuestaCancelacionCR Implements IConexionRemota.CancelarCFDIs
            Return MyBase.Channel.CancelarCFDIs(credenciales, uuids)
        End Function
        
        Public Function GenerarCFDI(ByVal credenciales As Credenciales, ByVal cfdi As Comprobante33R) As RespuestaOperacionCR Implements IConexionRemota.GenerarCFDI
            Return MyBase.Channel.GenerarCFDI(credenciales, cfdi)
        End Function
        
        ''' <summary>
        ''' The 40 suffix calls a separate service operation that takes Comprobante40R, whereas
        ''' GenerarCFDI takes Comprobante33R. Under Option Strict, the caller must pick the overload
        ''' that matches the type of cfdi it holds.
        ''' </summary>
        Public Function GenerarCFDI40(ByVal credenciales As Credenciales, ByVal cfdi As Comprobante40R) As RespuestaOperacionCR Implements IConexionRemota.GenerarCFDI40
            Return MyBase.Channel.GenerarCFDI40(credenciales, cfdi)
        End Function
        
        Public Function GenerarTicket(ByVal credenciales As Credenciales, ByVal ticket As Comprobante33R) As RespuestaTicketCR Implements IConexionRemota.GenerarTicket
            Return MyBase.Channel.GenerarTicket(credenciales, ticket)
        End Function
        
        Public Function GenerarTicket40(ByVal credenciales As Credenciales, ByVal ticket As Comprobante40R) As RespuestaTicketCR Implements IConexionRemota.GenerarTicket40
            Return MyBase.Channel.GenerarTicket40(credenciales, ticket)
        End Function
        
        ''' <summary>
        ''' All six strings go to the service unchanged, and neither email nor nombrePlantilla is
        ''' checked on this side.
        ''' </summary>
        Public Function EnviarCFDI(ByVal credenciales As Credenciales, ByVal uuid As String, ByVal email As String, ByVal titulo As String, ByVal mensaje As String, ByVal nombrePlantilla As String) As RespuestaOperacionCR Implements IConexionRemota.EnviarCFDI
            Return MyBase.Channel.EnviarCFDI(credenciales, uuid, email, titulo, mensaje, nombrePlantilla)
        End Function
        
        Public Function EnviarCFDI40(ByVal credenciales As Credenciales, ByVal uuid As String, ByVal email As String, ByVal titulo As String, ByVal mensaje As String, ByVal nombrePlantilla As String) As RespuestaOperacionCR Implements IConexionRemota.EnviarCFDI40
            Return MyBase.Channel.EnviarCFDI40(credenciales, uuid, email, titulo, mensaje, nombrePlantilla)
        End Function
        
        Public Function ObtenerPDF(ByVal credenciales As Credenciales, ByVal uuid As String, ByVal nombrePlantilla As String) As RespuestaOperacionCR Implements IConexionRemota.ObtenerPDF
            Return MyBase.Channel.ObtenerPDF(credenciales, uuid, nombrePlantilla)
        End Function
        
        Public Function ObtenerPDF40(ByVal credenciales As Credenciales, ByVal uuid As String, ByVal nombrePlantilla As String) As RespuestaOperacionCR Implements IConexionRemota.ObtenerPDF40
            Return MyBase.Channel.ObtenerPDF40(credenciales, uuid, nombrePlantilla)
        End Function
        
        Public Function ObtenerXMLPorReferencia(ByVal credenciales As Credenciales, ByVal referencia As String) As RespuestaOperacionCR Implements IConexionRemota.ObtenerXMLPorReferencia
            Return MyBase.Channel.ObtenerXMLPorReferencia(credenciales, referencia)
        End Function
        
        Public Function ObtenerXMLPorReferencia40(ByVal credenciales As Credenciales, ByVal referencia As String) As RespuestaOperacionCR Implements IConexionRemota.ObtenerXMLPorReferencia40
            Return MyBase.Channel.ObtenerXMLPorReferencia40(credenciales, referencia)
        End Function
        
        Public Function ObtenerXMLPorUUID(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR Implements IConexionRemota.ObtenerXMLPorUUID
            Return MyBase.Channel.ObtenerXMLPorUUID(credenciales, uuid)
        End Function
        
        Public Function ObtenerXMLPorUUID40(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR Implements IConexionRemota.ObtenerXMLPorUUID40
            Return MyBase.Channel.ObtenerXMLPorUUID40(credenciales, uuid)
        End Function
        
        Public Function ObtenerXMLyAddendaPorUUID(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR Implements IConexionRemota.ObtenerXMLyAddendaPorUUID
            Return MyBase.Channel.ObtenerXMLyAddendaPorUUID(credenciales, uuid)
        End Function
        
        Public Function ObtenerXMLyAddendaPorUUID40(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR Implements IConexionRemota.ObtenerXMLyAddendaPorUUID40
            Return MyBase.Channel.ObtenerXMLyAddendaPorUUID40(credenciales, uuid)
        End Function
        
        Public Function ObtenerNumerosCreditos(ByVal credenciales As Credenciales) As RespuestaNumeroCreditosCR Implements IConexionRemota.ObtenerNumerosCreditos
            Return MyBase.Channel.ObtenerNumerosCreditos(credenciales)
        End Function
        
        ''' <summary>
        ''' filaInicial is passed through, so a caller walks a date range by repeating the call with
        ''' a larger starting row. This overload sends no page size, so the row count per reply
        ''' comes from the service.
        ''' </summary>
        Public Function ObtenerComprobantes(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As RespuestaReporteCR Implements IConexionRemota.ObtenerComprobantes
            Return MyBase.Channel.ObtenerComprobantes(credenciales, fechaInicial, fechaFinal, filaInicial)
        End Function
        
        Public Function ObtenerComprobantes40(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As RespuestaReporteCR Implements IConexionRemota.ObtenerComprobantes40
            Return MyBase.Channel.ObtenerComprobantes40(credenciales, fechaInicial, fechaFinal, filaInicial)
        End Function
        
        Public Function ObtenerAcuseEnvio(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR Implements IConexionRemota.ObtenerAcuseEnvio
            Return MyBase.Channel.ObtenerAcuseEnvio(credenciales, uuid)
        End Function
        
        Public Function ObtenerAcuseEnvio40(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR Implements IConexionRemota.ObtenerAcuseEnvio40
            Return MyBase.Channel.ObtenerAcuseEnvio40(credenciales, uuid)
        End Function
        
        Public Function ObtenerAcuseCancelacion(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR Implements IConexionRemota.ObtenerAcuseCancelacion
            Return MyBase.Channel.ObtenerAcuseCancelacion(credenciales, uuid)
        End Function
        
        Public Function ObtenerAcuseCancelacion40(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR Implements IConexionRemota.ObtenerAcuseCancelacion40
            Return MyBase.Channel.ObtenerAcuseCancelacion40(credenciales, uuid)
        End Function
        
        Public Function ValidarRFC(ByVal credenciales As Credenciales, ByVal rfc As String) As RespuestaValidacionRFCCR Implements IConexionRemota.ValidarRFC
            Return MyBase.Channel.ValidarRFC(credenciales, rfc)
        End Function
        
        ''' <summary>
        ''' Uses the same date range and filaInicial shape as ObtenerComprobantes but returns
        ''' RespuestaReporteTicketsCR.
        ''' </summary>
        Public Function ObtenerTickets(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As RespuestaReporteTicketsCR Implements IConexionRemota.ObtenerTickets
            Return MyBase.Channel.ObtenerTickets(credenciales, fechaInicial, fechaFinal, filaInicial)
        End Function
        
        ''' <summary>
        ''' Unlike ObtenerTickets, this overload takes a page size. It is a Short, so the largest
        ''' page that can be requested is 32767.
        ''' </summary>
        Public Function ObtenerTicketsPorEstatus(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal tamanoPagina As Short, ByVal filaInicial As Integer, ByVal Estatus As EstatusTicket) As RespuestaReporteTicketsCR Implements IConexionRemota.ObtenerTicketsPorEstatus
            Return MyBase.Channel.ObtenerTicketsPorEstatus(credenciales, fechaInicial, fechaFinal, tamanoPagina, filaInicial, Estatus)
        End Function
        
        ''' <summary>
        ''' Takes a single reference, whereas CancelarTickets below takes an array and calls a
        ''' separate operation.
        ''' </summary>
        Public Function CancelarTicket(ByVal credenciales As Credenciales, ByVal referencia As String) As RespuestaTicketCR Implements IConexionRemota.CancelarTicket
            Return MyBase.Channel.CancelarTicket(credenciales, referencia)
        End Function
        
        Public Function CancelarTickets(ByVal credenciales As Credenciales, ByVal referencias() As String) As RespuestaTicketCR Implements IConexionRemota.CancelarTickets
            Return MyBase.Channel.CancelarTickets(credenciales, referencias)
        End Function
        
        ''' <summary>
        ''' NumCreditos is passed unchanged, and zero or negative values are not rejected here.
        ''' </summary>
        Public Function ActivarPaquete(ByVal credenciales As Credenciales, ByVal NumCreditos As Integer) As RespuestaNumeroCreditosCR Implements IConexionRemota.ActivarPaquete
            Return MyBase.Channel.ActivarPaquete(credenciales, NumCreditos)
        End Function
        
        Public Function TraspasarPaquete(ByVal credenciales As Credenciales, ByVal NumCreditos As Integer, ByVal cuentaDestino As String) As RespuestaNumeroCreditosCR Implements IConexionRemota.TraspasarPaquete
            Return MyBase.Channel.TraspasarPaquete(credenciales, NumCreditos, cuentaDestino)
        End Function
        
        ''' <summary>
        ''' Takes UUIDMotivoCancelacionCR items instead of the plain strings that CancelarCFDIs
        ''' takes. CancelarCFDIsV4 has the same signature but calls a different operation.
        ''' </summary>
        Public Function CancelarCFDIsConValidacion(ByVal credenciales As Credenciales, ByVal uuids() As UUIDMotivoCancelacionCR) As RespuestaCancelacionCR Implements IConexionRemota.CancelarCFDIsConValidacion
            Return MyBase.Channel.CancelarCFDIsConValidacion(credenciales, uuids)
        End Function
        
        Public Function CancelarCFDIsV4(ByVal credenciales As Credenciales, ByVal uuids() As UUIDMotivoCancelacionCR) As RespuestaCancelacionCR Implements IConexionRemota.CancelarCFDIsV4
            Return MyBase.Channel.CancelarCFDIsV4(credenciales, uuids)
        End Function
        
        Public Function ObtenerSolicitudesPendientesCancelacion(ByVal credenciales As Credenciales) As RespuestaSolicitudesPendientesCR Implements IConexionRemota.ObtenerSolicitudesPendientesCancelacion
            Return MyBase.Channel.ObtenerSolicitudesPendientesCancelacion(credenciales)
        End Function
        
        ''' <summary>
        ''' Takes UUIDProcesarRespuesta items and returns RespuestaProcesarSolicitudCR. No retry is
        ''' added, so a timeout exception reaches the caller as it is.
        ''' </summary>
        Public Function ProcesarSolicitudesCancelacion(ByVal credenciales As Credenciales, ByVal uuids() As UUIDProcesarRespuesta) As RespuestaProcesarSolicitudCR Implements IConexionRemota.ProcesarSolicitudesCancelacion
            Return MyBase.Channel.ProcesarSolicitudesCancelacion(credenciales, uuids)
        End Function
        
        ''' <summary>
        ''' Returns the RespuestaSolicitudesProcesadasCR defined above. Read OperacionExitosa and
        ''' ErrorGeneral before ListaSolicitudes, which can be Nothing.
        ''' </summary>
        Public Function ObtenerSolicitudesCancelacionProcesadas(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As RespuestaSolicitudesProcesadasCR Implements IConexionRemota.ObtenerSolicitudesCancelacionProcesadas
            Return MyBase.Channel.ObtenerSolicitudesCancelacionProcesadas(credenciales, fechaInicial, fechaFinal, filaInicial)
        End Function
        
        ''' <summary>
        ''' The 32 suffix names yet another operation, with the same parameters as CancelarCFDIs.
        ''' </summary>
        Public Function CancelarCFDIs32(ByVal credenciales As Credenciales, ByVal uuids() As String) As RespuestaCancelacionCR Implements IConexionRemota.CancelarCFDIs32
            Return MyBase.Channel.CancelarCFDIs32(credenciales, uuids)
        End Function
        
        Public Function ObtenerComprobantes32(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As RespuestaReporteCR Implements IConexionRemota.ObtenerComprobantes32
            Return MyBase.Channel.ObtenerComprobantes32(credenciales, fechaInicial, fechaFinal, filaInicial)
        End Function
        
        Public Function ObtenerXMLPorUUID32(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR Implements IConexionRemota.ObtenerXMLPorUUID32
            Return MyBase.Channel.ObtenerXMLPorUUID32(credenciales, uuid)
        End Function
        
        ''' <summary>
        ''' Unlike ObtenerPDF and ObtenerPDF40, this method sends no nombrePlantilla.
        ''' </summary>
        Public Function ObtenerPDF32(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR Implements IConexionRemota.ObtenerPDF32
            Return MyBase.Channel.ObtenerPDF32(credenciales, uuid)
        End Function
    End Class
End Namespace
