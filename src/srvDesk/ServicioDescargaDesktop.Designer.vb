Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization

Namespace srvDesk
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ComprobanteXMLDesk", [Namespace]:="http://schemas.datacontract.org/2004/07/ELBEVEL.V33.CFDI.Negocios"),  _
     System.SerializableAttribute()>  _
    Public Class ComprobanteXMLDesk
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CanceladoField As Boolean
        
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
        Public Property Cancelado() As Boolean
            Get
                Return Me.CanceladoField
            End Get
            Set
                If (Me.CanceladoField.Equals(value) <> true) Then
                    Me.CanceladoField = value
                    Me.RaisePropertyChanged("Cancelado")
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
End Namespace

Namespace srvDesk
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="srvDesk.IServicioEscritorio")>  _
    Public Interface IServicioEscritorio
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IServicioEscritorio/ObtenerSucursales", ReplyAction:="http://tempuri.org/IServicioEscritorio/ObtenerSucursalesResponse")>  _
        Function ObtenerSucursales(ByVal credenciales As Credenciales) As RespuestaInformacionSucursalDesk
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IServicioEscritorio/ObtenerTodasLasSucursales", ReplyAction:="http://tempuri.org/IServicioEscritorio/ObtenerTodasLasSucursalesResponse")>  _
        Function ObtenerTodasLasSucursales(ByVal credenciales As Credenciales) As RespuestaInformacionSucursalDesk
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IServicioEscritorio/ObtenerPlantillaPDFYLogoPorSucursal", ReplyAction:="http://tempuri.org/IServicioEscritorio/ObtenerPlantillaPDFYLogoPorSucursalResponse")>  _
        Function ObtenerPlantillaPDFYLogoPorSucursal(ByVal credenciales As Credenciales, ByVal Sucursal As String) As RespuestaInformacionSucursalAdicionalDesk
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IServicioEscritorio/ObtenerInformacionFiscal", ReplyAction:="http://tempuri.org/IServicioEscritorio/ObtenerInformacionFiscalResponse")>  _
        Function ObtenerInformacionFiscal(ByVal credenciales As Credenciales) As RespuestaInformacionFiscalDesk
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IServicioEscritorio/ObtenerComprobantesPorPagina", ReplyAction:="http://tempuri.org/IServicioEscritorio/ObtenerComprobantesPorPaginaResponse")>  _
        Function ObtenerComprobantesPorPagina(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As RespuestaComprobantesDesk
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IServicioEscritorio/ObtenerComprobantesRecepcionPorPagina", ReplyAction:="http://tempuri.org/IServicioEscritorio/ObtenerComprobantesRecepcionPorPaginaResponse")>  _
        Function ObtenerComprobantesRecepcionPorPagina(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As RespuestaComprobantesDesk
        
    End Interface
End Namespace

Namespace srvDesk
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ServicioEscritorioClient
        Inherits System.ServiceModel.ClientBase(Of CALNOFEN.DescargaDesk.srvDesk.IServicioEscritorio)
        Implements CALNOFEN.DescargaDesk.srvDesk.IServicioEscritorio
        
        <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")>  _
        Public Sub New()
            MyBase.New
        End Sub
        
        <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")>  _
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")>  _
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")>  _
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")>  _
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        Public Function ObtenerSucursales(ByVal credenciales As Credenciales) As RespuestaInformacionSucursalDesk Implements IServicioEscritorio.ObtenerSucursales
            Return MyBase.Channel.ObtenerSucursales(credenciales)
        End Function
        
        Public Function ObtenerTodasLasSucursales(ByVal credenciales As Credenciales) As RespuestaInformacionSucursalDesk Implements IServicioEscritorio.ObtenerTodasLasSucursales
            Return MyBase.Channel.ObtenerTodasLasSucursales(credenciales)
        End Function
        
        Public Function ObtenerPlantillaPDFYLogoPorSucursal(ByVal credenciales As Credenciales, ByVal Sucursal As String) As RespuestaInformacionSucursalAdicionalDesk Implements IServicioEscritorio.ObtenerPlantillaPDFYLogoPorSucursal
            Return MyBase.Channel.ObtenerPlantillaPDFYLogoPorSucursal(credenciales, Sucursal)
        End Function
        
        Public Function ObtenerInformacionFiscal(ByVal credenciales As Credenciales) As RespuestaInformacionFiscalDesk Implements IServicioEscritorio.ObtenerInformacionFiscal
            Return MyBase.Channel.ObtenerInformacionFiscal(credenciales)
        End Function
        
        Public Function ObtenerComprobantesPorPagina(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As RespuestaComprobantesDesk Implements IServicioEscritorio.ObtenerComprobantesPorPagina
            Return MyBase.Channel.ObtenerComprobantesPorPagina(credenciales, fechaInicial, fechaFinal, filaInicial)
        End Function
        
        Public Function ObtenerComprobantesRecepcionPorPagina(ByVal credenciales As Credenciales, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As RespuestaComprobantesDesk Implements IServicioEscritorio.ObtenerComprobantesRecepcionPorPagina
            Return MyBase.Channel.ObtenerComprobantesRecepcionPorPagina(credenciales, fechaInicial, fechaFinal, filaInicial)
        End Function
    End Class
End Namespace
