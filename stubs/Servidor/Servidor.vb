' Stand-in for the remote services of the program, written for this project. It hosts srvCR
' (IConexionRemota) and srvDesk (IServicioEscritorio) with basicHttpBinding, answering only the
' operations the program calls, and its update site (an HttpListener reached through http_proxy),
' serving the data of its folder datos/: cuentas.xml (accounts, branches, CFDI index), cfdi/,
' sucursales/ (PDF backgrounds, logos) and update/ (files of the update URLs).
' Start: mono Servidor.exe [datos folder] [WCF port, 8733 (and +2 for srvDesk)] [update HTTP port, 8734]

Imports System.Globalization
Imports System.Net
Imports System.ServiceModel
Imports System.Threading
Imports CR = CALNOFEN.DescargaDesk.srvCR
Imports DK = CALNOFEN.DescargaDesk.srvDesk

Namespace Servidor

    <ServiceContract(Name:="IConexionRemota", [Namespace]:="http://tempuri.org/")>
    Public Interface IConexionRemota
        <OperationContract> Function ObtenerNumerosCreditos(credenciales As CR.Credenciales) As CR.RespuestaNumeroCreditosCR
        <OperationContract> Function ObtenerComprobantes(credenciales As CR.Credenciales, fechaInicial As Date, fechaFinal As Date, filaInicial As Integer) As CR.RespuestaReporteCR
        <OperationContract> Function ObtenerComprobantes40(credenciales As CR.Credenciales, fechaInicial As Date, fechaFinal As Date, filaInicial As Integer) As CR.RespuestaReporteCR
        <OperationContract> Function ObtenerXMLPorUUID(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR
        <OperationContract> Function ObtenerXMLPorUUID40(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR
        <OperationContract> Function ObtenerXMLyAddendaPorUUID(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR
        <OperationContract> Function ObtenerXMLyAddendaPorUUID40(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR
        <OperationContract> Function ObtenerAcuseEnvio(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR
        <OperationContract> Function ObtenerAcuseEnvio40(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR
        <OperationContract> Function ObtenerAcuseCancelacion(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR
        <OperationContract> Function ObtenerAcuseCancelacion40(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR
    End Interface

    <ServiceContract(Name:="IServicioEscritorio", [Namespace]:="http://tempuri.org/")>
    Public Interface IServicioEscritorio
        <OperationContract> Function ObtenerTodasLasSucursales(credenciales As DK.Credenciales) As DK.RespuestaInformacionSucursalDesk
        <OperationContract> Function ObtenerPlantillaPDFYLogoPorSucursal(credenciales As DK.Credenciales, Sucursal As String) As DK.RespuestaInformacionSucursalAdicionalDesk
    End Interface

    ''' <summary>Answers from datos/cuentas.xml, read again on every call, and the files it names.</summary>
    <ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple, IncludeExceptionDetailInFaults:=True)>
    Public Class Servicios
        Implements IConexionRemota, IServicioEscritorio

        Const TamanoPagina As Integer = 20
        Const ErrorCredenciales As String = "Credenciales inválidas."
        Private ReadOnly Datos As String

        Public Sub New(datos As String)
            Me.Datos = datos
        End Sub

        ''' <summary>The branch (Sucursal element) of these credentials: Usuario is the account's RFC,
        ''' Password its password and Cuenta one of its branches. Nothing when they don't match.</summary>
        Private Function BuscarSucursal(usuario As String, cuenta As String, password As String) As XElement
            Dim doc = XDocument.Load(Path.Combine(Datos, "cuentas.xml"))
            Return (From c In doc.Root.Elements("Cuenta")
                    Where String.Equals(c.@Rfc, usuario, StringComparison.OrdinalIgnoreCase) AndAlso password IsNot Nothing AndAlso c.@Password = password
                    From s In c.Elements("Sucursal")
                    Where String.Equals(s.@Cuenta, cuenta, StringComparison.OrdinalIgnoreCase)
                    Select s).FirstOrDefault()
        End Function

        Private Function BuscarSucursal(c As CR.Credenciales) As XElement
            Return If(c Is Nothing, Nothing, BuscarSucursal(c.Usuario, c.Cuenta, c.Password))
        End Function

        Private Function BuscarSucursal(c As DK.Credenciales) As XElement
            Return If(c Is Nothing, Nothing, BuscarSucursal(c.Usuario, c.Cuenta, c.Password))
        End Function

        Private Shared Function DetalleCredenciales(usuario As String, cuenta As String) As String
            Return String.Format("La cuenta '{0}' del RFC '{1}' no existe o la contraseña no es correcta.", cuenta, usuario)
        End Function

        Private Shared Sub Registrar(operacion As String, cuenta As String, detalle As String, exito As Boolean)
            Console.WriteLine("{0:HH:mm:ss} {1} [{2}] {3} -> {4}", Date.Now, operacion, cuenta, detalle, If(exito, "OK", "ERROR"))
        End Sub

        Private Function Leer(carpeta As String, archivo As String) As Byte()
            If String.IsNullOrEmpty(archivo) Then Return Nothing
            Return File.ReadAllBytes(Path.Combine(Datos, carpeta, archivo))
        End Function

        Private Function LeerTexto(archivo As String) As String
            Return File.ReadAllText(Path.Combine(Datos, "cfdi", archivo), Text.Encoding.UTF8)
        End Function

        Public Function ObtenerNumerosCreditos(credenciales As CR.Credenciales) As CR.RespuestaNumeroCreditosCR Implements IConexionRemota.ObtenerNumerosCreditos
            Dim r As New CR.RespuestaNumeroCreditosCR
            If BuscarSucursal(credenciales) Is Nothing Then
                r.ErrorGeneral = ErrorCredenciales
                r.ErrorDetallado = DetalleCredenciales(credenciales?.Usuario, credenciales?.Cuenta)
            Else
                r.OperacionExitosa = True
            End If
            Registrar("ObtenerNumerosCreditos", credenciales?.Cuenta, credenciales?.Usuario, r.OperacionExitosa)
            Return r
        End Function

        ''' <summary>The branch's CFDI of one version whose fecha lies in [fechaInicial, fechaFinal], in date
        ''' order, TamanoPagina of them from filaInicial (1-based); TotalComprobantesPeriodo counts them all.</summary>
        Private Function Comprobantes(c As CR.Credenciales, fechaInicial As Date, fechaFinal As Date, filaInicial As Integer, version As String) As CR.RespuestaReporteCR
            Dim r As New CR.RespuestaReporteCR With {.ListaComprobantes = New CR.RegistroCFDICR() {}}
            Try
                Dim s = BuscarSucursal(c)
                If s Is Nothing Then
                    r.ErrorGeneral = ErrorCredenciales & " " & DetalleCredenciales(c?.Usuario, c?.Cuenta)
                Else
                    Dim lista = (From x In s.Elements("CFDI")
                                 Let fecha = CType(x.Attribute("fecha"), Date)
                                 Where x.@version = version AndAlso fecha >= fechaInicial AndAlso fecha <= fechaFinal
                                 Order By fecha, x.@xml
                                 Select x).ToList()
                    r.TotalComprobantesPeriodo = lista.Count
                    r.ListaComprobantes = lista.Skip(Math.Max(filaInicial, 1) - 1).Take(TamanoPagina).Select(AddressOf Registro).ToArray()
                    r.OperacionExitosa = True
                End If
            Catch ex As Exception
                r.ErrorGeneral = "Error al consultar los comprobantes: " & ex.Message
            End Try
            Registrar("ObtenerComprobantes " & version, c?.Cuenta, String.Format("{0:s}..{1:s} desde {2}: {3}/{4}", fechaInicial, fechaFinal, filaInicial, r.ListaComprobantes.Length, r.TotalComprobantesPeriodo), r.OperacionExitosa)
            Return r
        End Function

        ''' <summary>A listing row filled from the CFDI file; Estado comes from the index.</summary>
        Private Function Registro(x As XElement) As CR.RegistroCFDICR
            Dim cfdi = XDocument.Load(Path.Combine(Datos, "cfdi", x.@xml)).Root
            Dim receptor = cfdi.Element(cfdi.Name.Namespace + "Receptor")
            Dim tfd = cfdi.Descendants(XNamespace.Get("http://www.sat.gob.mx/TimbreFiscalDigital") + "TimbreFiscalDigital").First()
            Return New CR.RegistroCFDICR With {
                .UUID = tfd.@UUID, .Serie = cfdi.@Serie, .Folio = cfdi.@Folio,
                .Fecha = Date.ParseExact(cfdi.@Fecha, "yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture),
                .RFCReceptor = receptor.@Rfc, .Receptor = receptor.@Nombre,
                .Total = Decimal.Parse(cfdi.@Total, CultureInfo.InvariantCulture), .Estado = x.@estado}
        End Function

        ''' <summary>One file of a CFDI of the branch: what is "xml" (the CFDI), "addenda" (the CFDI and its
        ''' addenda, "" when it has none), "acuseEnvio" or "acuseCancelacion".</summary>
        Private Function Operacion(nombre As String, c As CR.Credenciales, uuid As String, version As String, que As String) As CR.RespuestaOperacionCR
            Dim r As New CR.RespuestaOperacionCR
            Try
                Dim s = BuscarSucursal(c)
                Dim x = s?.Elements("CFDI").FirstOrDefault(Function(e) e.@version = version AndAlso String.Equals(e.@uuid, Trim(uuid), StringComparison.OrdinalIgnoreCase))
                If s Is Nothing Then
                    r.ErrorGeneral = ErrorCredenciales
                    r.ErrorDetallado = DetalleCredenciales(c?.Usuario, c?.Cuenta)
                ElseIf x Is Nothing Then
                    r.ErrorGeneral = "Comprobante no encontrado."
                    r.ErrorDetallado = String.Format("No existe un CFDI {0} con UUID '{1}' en la cuenta {2}.", version, uuid, s.@Cuenta)
                ElseIf que = "xml" OrElse que = "addenda" Then
                    r.XML = LeerTexto(x.@xml)
                    If que = "addenda" Then r.Addenda = If(String.IsNullOrEmpty(x.@addenda), "", LeerTexto(x.@addenda))
                    r.OperacionExitosa = True
                ElseIf String.IsNullOrEmpty(x.Attribute(que)?.Value) Then
                    r.ErrorGeneral = If(que = "acuseEnvio", "El comprobante no tiene acuse de envío.", "El comprobante no tiene acuse de cancelación.")
                    r.ErrorDetallado = String.Format("El CFDI {0} está {1}.", x.@uuid, x.@estado)
                Else
                    r.XML = LeerTexto(x.Attribute(que).Value)
                    r.OperacionExitosa = True
                End If
            Catch ex As Exception
                r.OperacionExitosa = False
                r.ErrorGeneral = "Error al leer el comprobante."
                r.ErrorDetallado = ex.Message
            End Try
            Registrar(nombre, c?.Cuenta, uuid, r.OperacionExitosa)
            Return r
        End Function

        Public Function ObtenerComprobantes(credenciales As CR.Credenciales, fechaInicial As Date, fechaFinal As Date, filaInicial As Integer) As CR.RespuestaReporteCR Implements IConexionRemota.ObtenerComprobantes
            Return Comprobantes(credenciales, fechaInicial, fechaFinal, filaInicial, "3.3")
        End Function

        Public Function ObtenerComprobantes40(credenciales As CR.Credenciales, fechaInicial As Date, fechaFinal As Date, filaInicial As Integer) As CR.RespuestaReporteCR Implements IConexionRemota.ObtenerComprobantes40
            Return Comprobantes(credenciales, fechaInicial, fechaFinal, filaInicial, "4.0")
        End Function

        Public Function ObtenerXMLPorUUID(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR Implements IConexionRemota.ObtenerXMLPorUUID
            Return Operacion("ObtenerXMLPorUUID", credenciales, uuid, "3.3", "xml")
        End Function

        Public Function ObtenerXMLPorUUID40(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR Implements IConexionRemota.ObtenerXMLPorUUID40
            Return Operacion("ObtenerXMLPorUUID40", credenciales, uuid, "4.0", "xml")
        End Function

        Public Function ObtenerXMLyAddendaPorUUID(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR Implements IConexionRemota.ObtenerXMLyAddendaPorUUID
            Return Operacion("ObtenerXMLyAddendaPorUUID", credenciales, uuid, "3.3", "addenda")
        End Function

        Public Function ObtenerXMLyAddendaPorUUID40(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR Implements IConexionRemota.ObtenerXMLyAddendaPorUUID40
            Return Operacion("ObtenerXMLyAddendaPorUUID40", credenciales, uuid, "4.0", "addenda")
        End Function

        Public Function ObtenerAcuseEnvio(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR Implements IConexionRemota.ObtenerAcuseEnvio
            Return Operacion("ObtenerAcuseEnvio", credenciales, uuid, "3.3", "acuseEnvio")
        End Function

        Public Function ObtenerAcuseEnvio40(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR Implements IConexionRemota.ObtenerAcuseEnvio40
            Return Operacion("ObtenerAcuseEnvio40", credenciales, uuid, "4.0", "acuseEnvio")
        End Function

        Public Function ObtenerAcuseCancelacion(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR Implements IConexionRemota.ObtenerAcuseCancelacion
            Return Operacion("ObtenerAcuseCancelacion", credenciales, uuid, "3.3", "acuseCancelacion")
        End Function

        Public Function ObtenerAcuseCancelacion40(credenciales As CR.Credenciales, uuid As String) As CR.RespuestaOperacionCR Implements IConexionRemota.ObtenerAcuseCancelacion40
            Return Operacion("ObtenerAcuseCancelacion40", credenciales, uuid, "4.0", "acuseCancelacion")
        End Function

        Public Function ObtenerTodasLasSucursales(credenciales As DK.Credenciales) As DK.RespuestaInformacionSucursalDesk Implements IServicioEscritorio.ObtenerTodasLasSucursales
            Dim r As New DK.RespuestaInformacionSucursalDesk
            Dim s = BuscarSucursal(credenciales)
            If s Is Nothing Then
                r.ErrorGeneral = ErrorCredenciales & " " & DetalleCredenciales(credenciales?.Usuario, credenciales?.Cuenta)
            Else
                r.Sucursales = s.Parent.Elements("Sucursal").Select(Function(b) New DK.SucursalDesk With {
                    .Cuenta = b.@Cuenta, .Nombre = b.@Nombre, .EsSucursalMatriz = (b.@Matriz = "true")}).ToArray()
                r.OperacionExitosa = True
            End If
            Registrar("ObtenerTodasLasSucursales", credenciales?.Cuenta, If(r.Sucursales?.Length, 0) & " sucursales", r.OperacionExitosa)
            Return r
        End Function

        ''' <summary>The reply has no error fields: wrong credentials or an unknown branch are a fault.</summary>
        Public Function ObtenerPlantillaPDFYLogoPorSucursal(credenciales As DK.Credenciales, Sucursal As String) As DK.RespuestaInformacionSucursalAdicionalDesk Implements IServicioEscritorio.ObtenerPlantillaPDFYLogoPorSucursal
            Dim s = BuscarSucursal(credenciales)
            Dim b = s?.Parent.Elements("Sucursal").FirstOrDefault(Function(e) String.Equals(e.@Cuenta, Sucursal, StringComparison.OrdinalIgnoreCase))
            Registrar("ObtenerPlantillaPDFYLogoPorSucursal", credenciales?.Cuenta, Sucursal, b IsNot Nothing)
            If s Is Nothing Then Throw New FaultException(ErrorCredenciales & " " & DetalleCredenciales(credenciales?.Usuario, credenciales?.Cuenta))
            If b Is Nothing Then Throw New FaultException(String.Format("La sucursal '{0}' no existe en la cuenta.", Sucursal))
            Return New DK.RespuestaInformacionSucursalAdicionalDesk With {.PlantillaPDF = Leer("sucursales", b.@Plantilla), .Logo = Leer("sucursales", b.@Logo)}
        End Function
    End Class

    Public Module Programa

        Public Sub Main(args As String())
            Dim datos = If(args.Length > 0, Path.GetFullPath(args(0)), BuscarDatos())
            Dim puerto = If(args.Length > 1, CInt(args(1)), 8733)
            Dim puertoHttp = If(args.Length > 2, CInt(args(2)), 8734)
            If datos Is Nothing OrElse Not File.Exists(Path.Combine(datos, "cuentas.xml")) Then
                Console.Error.WriteLine("No se encontró la carpeta de datos (con cuentas.xml). Uso: Servidor.exe [carpeta datos] [puerto WCF] [puerto HTTP]")
                Environment.Exit(2)
            End If

            ' As the program's App.config: large messages and quotas.
            Dim binding As New BasicHttpBinding() With {
                .MaxReceivedMessageSize = Integer.MaxValue, .MaxBufferSize = Integer.MaxValue, .MaxBufferPoolSize = Integer.MaxValue,
                .SendTimeout = TimeSpan.FromMinutes(5), .ReceiveTimeout = TimeSpan.FromMinutes(5),
                .ReaderQuotas = Xml.XmlDictionaryReaderQuotas.Max}
            ' One host and one port per service (as in App.config): under Mono two hosts on one port
            ' can take each other's requests on a kept-alive connection, which then never get an answer.
            For Each servicio In {New With {.Contrato = GetType(IConexionRemota), .Ruta = "ConexionRemota.svc", .Puerto = puerto},
                                  New With {.Contrato = GetType(IServicioEscritorio), .Ruta = "ServicioEscritorio.svc", .Puerto = puerto + 2}}
                Dim host As New ServiceHost(New Servicios(datos), New Uri(String.Format("http://localhost:{0}/{1}", servicio.Puerto, servicio.Ruta)))
                host.AddServiceEndpoint(servicio.Contrato, binding, "")
                host.Open()
            Next

            Dim listener As New HttpListener()
            listener.Prefixes.Add(String.Format("http://*:{0}/", puertoHttp))
            listener.Start()
            Dim hilo As New Thread(Sub() Atender(listener, Path.Combine(datos, "update"))) With {.IsBackground = True}
            hilo.Start()

            Console.WriteLine("Datos: {0}", datos)
            Console.WriteLine("Servicios: http://localhost:{0}/ConexionRemota.svc, http://localhost:{1}/ServicioEscritorio.svc", puerto, puerto + 2)
            Console.WriteLine("Actualizaciones: puerto {0} (use http_proxy=http://127.0.0.1:{0})", puertoHttp)
            Thread.Sleep(Timeout.Infinite)
        End Sub

        ''' <summary>The nearest folder "datos" with a cuentas.xml, from the executable's folder upwards.</summary>
        Private Function BuscarDatos() As String
            Dim d = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While d IsNot Nothing
                If File.Exists(Path.Combine(d.FullName, "datos", "cuentas.xml")) Then Return Path.Combine(d.FullName, "datos")
                d = d.Parent
            End While
            Return Nothing
        End Function

        ''' <summary>The update site: GET or HEAD of any URL whose last path segment names a file of
        ''' datos/update answers that file with Last-Modified = its modification time; else 404.</summary>
        Private Sub Atender(listener As HttpListener, carpeta As String)
            Do
                Dim ctx = listener.GetContext()
                ThreadPool.QueueUserWorkItem(Sub() Responder(ctx, carpeta))
            Loop
        End Sub

        Private Sub Responder(ctx As HttpListenerContext, carpeta As String)
            Try
                Dim metodo = ctx.Request.HttpMethod
                Dim nombre = Path.GetFileName(Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath))
                Dim archivo = Path.Combine(carpeta, nombre)
                With ctx.Response
                    If nombre <> "" AndAlso File.Exists(archivo) AndAlso (metodo = "GET" OrElse metodo = "HEAD") Then
                        Dim bytes = File.ReadAllBytes(archivo)
                        .ContentType = "application/octet-stream"
                        .Headers.Set(HttpResponseHeader.LastModified, File.GetLastWriteTimeUtc(archivo).ToString("r", CultureInfo.InvariantCulture))
                        .ContentLength64 = bytes.Length
                        If metodo = "GET" Then .OutputStream.Write(bytes, 0, bytes.Length)
                    Else
                        .StatusCode = 404
                    End If
                    Console.WriteLine("{0:HH:mm:ss} HTTP {1} {2} -> {3}", Date.Now, metodo, ctx.Request.Url, .StatusCode)
                    .Close()
                End With
            Catch ex As Exception
                Console.WriteLine("HTTP error: " & ex.Message)
            End Try
        End Sub
    End Module

End Namespace
