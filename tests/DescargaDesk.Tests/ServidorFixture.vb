Imports System.Net.Sockets

''' <summary>
''' Ayuda de las pruebas: arranca el sustituto de los servicios remotos (stubs/Servidor) sobre una
''' copia de sus datos, y dirige las peticiones web del programa a él (http_proxy).
''' </summary>
Public Class ServidorFixture
    Implements IDisposable

    Public ReadOnly Property Datos As String = Path.Combine(Path.GetTempPath(), "datos_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly proceso As Process

    Public Sub New()
        Dim raiz = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))
        Copiar(Path.Combine(raiz, "stubs", "Servidor", "datos"), Datos)
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:8734")
        Environment.SetEnvironmentVariable("no_proxy", "localhost,127.0.0.1")
        proceso = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}""", Path.Combine(raiz, "stubs", "Servidor", "bin", "Debug", "net48", "Servidor.exe"), Datos)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        proceso.BeginOutputReadLine()
        Dialogos.Esperar(Function() Escucha(8733) AndAlso Escucha(8734) AndAlso Escucha(8735), 60)
    End Sub

    Private Shared Function Escucha(puerto As Integer) As Boolean
        Try
            Using c As New TcpClient("127.0.0.1", puerto)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    Private Shared Sub Copiar(origen As String, destino As String)
        Directory.CreateDirectory(destino)
        For Each f In Directory.GetFiles(origen) : File.Copy(f, Path.Combine(destino, Path.GetFileName(f))) : Next
        For Each d In Directory.GetDirectories(origen) : Copiar(d, Path.Combine(destino, Path.GetFileName(d))) : Next
    End Sub

    Private ventana As frmMain
    Public Property Dlg As Dialogos

    ''' <summary>
    ''' La ventana principal con la sesión de DEMO (matriz), abierta una vez para las pruebas que la
    ''' usan: bajo Mono, la primera llamada de los clientes WCF de una segunda ventana principal en el
    ''' mismo proceso puede quedarse esperando.
    ''' </summary>
    Public Function Sesion() As frmMain
        Dialogo()
        If ventana Is Nothing OrElse ventana.IsDisposed OrElse Not ventana.Visible Then ventana = PrincipalTests.Abrir(Dlg, "DEM010101AB1", "DEMO", "Demo2024")
        Dialogo()
        Return ventana
    End Function

    ''' <summary>El único Dialogos del hilo de las ventanas, sin mensajes y con la respuesta No.</summary>
    Public Function Dialogo() As Dialogos
        If Dlg Is Nothing Then Dlg = New Dialogos
        Dlg.Mensajes.Clear() : Dlg.Responder = Nothing : Dlg.Respuesta = DialogResult.No
        Return Dlg
    End Function

    ' Antes de cada prueba: sin rutas configuradas y sin actualización más nueva que el programa.
    Public Sub Reiniciar()
        File.SetLastWriteTime(Path.Combine(Datos, "update", "descargadeskFL.exe"), Date.Now.AddYears(-1))
        If File.Exists(Utilities.ConfigFile) Then File.Delete(Utilities.ConfigFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Dlg IsNot Nothing Then Dlg.Dispose()
        If Not proceso.HasExited Then proceso.Kill()
        Directory.Delete(Datos, True)
    End Sub
End Class

<CollectionDefinition("Servidor")>
Public Class ServidorCollection
    Implements ICollectionFixture(Of ServidorFixture)
End Class
