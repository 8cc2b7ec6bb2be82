Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization

Namespace srvCR
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EstatusTicket", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios")>  _
    Public Enum EstatusTicket
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        NUEVO = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        FACTURADO = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        FACTURADO_PUBLICO = 3
    End Enum
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="srvCR.IConexionRemota")>  _
    Public Interface IConexionRemota
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/CancelarCFDIs", ReplyAction:="http://tempuri.org/IConexionRemota/CancelarCFDIsResponse")>  _
        Function CancelarCFDIs(ByVal credenciales As Credenciales, ByVal uuids() As String) As RespuestaCancelacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/GenerarCFDI", ReplyAction:="http://tempuri.org/IConexionRemota/GenerarCFDIResponse")>  _
        Function GenerarCFDI(ByVal credenciales As Credenciales, ByVal cfdi As Comprobante33R) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/GenerarCFDI40", ReplyAction:="http://tempuri.org/IConexionRemota/GenerarCFDI40Response")>  _
        Function GenerarCFDI40(ByVal credenciales As Credenciales, ByVal cfdi As Comprobante40R) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/GenerarTicket", ReplyAction:="http://tempuri.org/IConexionRemota/GenerarTicketResponse")>  _
        Function GenerarTicket(ByVal credenciales As Credenciales, ByVal ticket As Comprobante33R) As RespuestaTicketCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/GenerarTicket40", ReplyAction:="http://tempuri.org/IConexionRemota/GenerarTicket40Response")>  _
        Function GenerarTicket40(ByVal credenciales As Credenciales, ByVal ticket As Comprobante40R) As RespuestaTicketCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/EnviarCFDI", ReplyAction:="http://tempuri.org/IConexionRemota/EnviarCFDIResponse")>  _
        Function EnviarCFDI(ByVal credenciales As Credenciales, ByVal uuid As String, ByVal email As String, ByVal titulo As String, ByVal mensaje As String, ByVal nombrePlantilla As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/EnviarCFDI40", ReplyAction:="http://tempuri.org/IConexionRemota/EnviarCFDI40Response")>  _
        Function EnviarCFDI40(ByVal credenciales As Credenciales, ByVal uuid As String, ByVal email As String, ByVal titulo As String, ByVal mensaje As String, ByVal nombrePlantilla As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerPDF", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerPDFResponse")>  _
        Function ObtenerPDF(ByVal credenciales As Credenciales, ByVal uuid As String, ByVal nombrePlantilla As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerPDF40", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerPDF40Response")>  _
        Function ObtenerPDF40(ByVal credenciales As Credenciales, ByVal uuid As String, ByVal nombrePlantilla As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerXMLPorReferencia", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerXMLPorReferenciaResponse")>  _
        Function ObtenerXMLPorReferencia(ByVal credenciales As Credenciales, ByVal referencia As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerXMLPorReferencia40", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerXMLPorReferencia40Response")>  _
        Function ObtenerXMLPorReferencia40(ByVal credenciales As Credenciales, ByVal referencia As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerXMLPorUUID", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerXMLPorUUIDResponse")>  _
        Function ObtenerXMLPorUUID(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerXMLPorUUID40", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerXMLPorUUID40Response")>  _
        Function ObtenerXMLPorUUID40(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerXMLyAddendaPorUUID", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerXMLyAddendaPorUUIDResponse")>  _
        Function ObtenerXMLyAddendaPorUUID(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerXMLyAddendaPorUUID40", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerXMLyAddendaPorUUID40Response")>  _
        Function ObtenerXMLyAddendaPorUUID40(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerNumerosCreditos", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerNumerosCreditosResponse")>  _
        Function ObtenerNumerosCreditos(ByVal credenciales As Credenciales) As RespuestaNumeroCreditosCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerComprobantes", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerComprobantesResponse")>  _
        Function ObtenerComprobantes(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As RespuestaReporteCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerComprobantes40", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerComprobantes40Response")>  _
        Function ObtenerComprobantes40(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As RespuestaReporteCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerAcuseEnvio", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerAcuseEnvioResponse")>  _
        Function ObtenerAcuseEnvio(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerAcuseEnvio40", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerAcuseEnvio40Response")>  _
        Function ObtenerAcuseEnvio40(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerAcuseCancelacion", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerAcuseCancelacionResponse")>  _
        Function ObtenerAcuseCancelacion(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerAcuseCancelacion40", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerAcuseCancelacion40Response")>  _
        Function ObtenerAcuseCancelacion40(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ValidarRFC", ReplyAction:="http://tempuri.org/IConexionRemota/ValidarRFCResponse")>  _
        Function ValidarRFC(ByVal credenciales As Credenciales, ByVal rfc As String) As RespuestaValidacionRFCCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerTickets", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerTicketsResponse")>  _
        Function ObtenerTickets(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As RespuestaReporteTicketsCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerTicketsPorEstatus", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerTicketsPorEstatusResponse")>  _
        Function ObtenerTicketsPorEstatus(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal tamanoPagina As Short, ByVal filaInicial As Integer, ByVal Estatus As EstatusTicket) As RespuestaReporteTicketsCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/CancelarTicket", ReplyAction:="http://tempuri.org/IConexionRemota/CancelarTicketResponse")>  _
        Function CancelarTicket(ByVal credenciales As Credenciales, ByVal referencia As String) As RespuestaTicketCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/CancelarTickets", ReplyAction:="http://tempuri.org/IConexionRemota/CancelarTicketsResponse")>  _
        Function CancelarTickets(ByVal credenciales As Credenciales, ByVal referencias() As String) As RespuestaTicketCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ActivarPaquete", ReplyAction:="http://tempuri.org/IConexionRemota/ActivarPaqueteResponse")>  _
        Function ActivarPaquete(ByVal credenciales As Credenciales, ByVal NumCreditos As Integer) As RespuestaNumeroCreditosCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/TraspasarPaquete", ReplyAction:="http://tempuri.org/IConexionRemota/TraspasarPaqueteResponse")>  _
        Function TraspasarPaquete(ByVal credenciales As Credenciales, ByVal NumCreditos As Integer, ByVal cuentaDestino As String) As RespuestaNumeroCreditosCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/CancelarCFDIsConValidacion", ReplyAction:="http://tempuri.org/IConexionRemota/CancelarCFDIsConValidacionResponse")>  _
        Function CancelarCFDIsConValidacion(ByVal credenciales As Credenciales, ByVal uuids() As UUIDMotivoCancelacionCR) As RespuestaCancelacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/CancelarCFDIsV4", ReplyAction:="http://tempuri.org/IConexionRemota/CancelarCFDIsV4Response")>  _
        Function CancelarCFDIsV4(ByVal credenciales As Credenciales, ByVal uuids() As UUIDMotivoCancelacionCR) As RespuestaCancelacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerSolicitudesPendientesCancelacion", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerSolicitudesPendientesCancelacionResponse")>  _
        Function ObtenerSolicitudesPendientesCancelacion(ByVal credenciales As Credenciales) As RespuestaSolicitudesPendientesCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ProcesarSolicitudesCancelacion", ReplyAction:="http://tempuri.org/IConexionRemota/ProcesarSolicitudesCancelacionResponse")>  _
        Function ProcesarSolicitudesCancelacion(ByVal credenciales As Credenciales, ByVal uuids() As UUIDProcesarRespuesta) As RespuestaProcesarSolicitudCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerSolicitudesCancelacionProcesadas", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerSolicitudesCancelacionProcesadasResponse")>  _
        Function ObtenerSolicitudesCancelacionProcesadas(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As RespuestaSolicitudesProcesadasCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/CancelarCFDIs32", ReplyAction:="http://tempuri.org/IConexionRemota/CancelarCFDIs32Response")>  _
        Function CancelarCFDIs32(ByVal credenciales As Credenciales, ByVal uuids() As String) As RespuestaCancelacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerComprobantes32", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerComprobantes32Response")>  _
        Function ObtenerComprobantes32(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As RespuestaReporteCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerXMLPorUUID32", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerXMLPorUUID32Response")>  _
        Function ObtenerXMLPorUUID32(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IConexionRemota/ObtenerPDF32", ReplyAction:="http://tempuri.org/IConexionRemota/ObtenerPDF32Response")>  _
        Function ObtenerPDF32(ByVal credenciales As Credenciales, ByVal uuid As String) As RespuestaOperacionCR
        
    End Interface
    
End Namespace
