Imports CALNOFEN.DescargaDesk.srvCR

''' <summary>
''' Los trabajos de la ventana principal, desde su arranque, contra el sustituto de los servicios.
''' </summary>
<Collection("Servidor")>
Public Class PrincipalTests
    Private ReadOnly servidor As ServidorFixture

    Public Sub New(servidor As ServidorFixture)
        Me.servidor = servidor
        servidor.Reiniciar()
    End Sub

    ''' <summary>Arranca frmMain como lo hace el programa y entra con esas credenciales.</summary>
    Friend Shared Function Abrir(dlg As Dialogos, rfc As String, cuenta As String, password As String) As frmMain
        ' The lambda captures this flag, so it both blocks a second fill and forms part of the
        ' wait condition.
        Dim entro As Boolean
        ' Fills and submits only the first frmLogin the hook sees. Later openings are left
        ' untouched.
        dlg.AlAbrir = Sub(f)
                          Dim login = TryCast(f, frmLogin)
                          If login Is Nothing OrElse entro Then Return
                          entro = True
                          login.txtRFC.Text = rfc : login.txtCuenta.Text = cuenta : login.txtPassword.Text = password
                          login.btnLogin.PerformClick()
                      End Sub
        ' Los clientes WCF de una ventana anterior, sin cerrar, retienen su conexión bajo Mono; al
        ' recogerlos antes, la sesión nueva no espera por ella.
        GC.Collect() : GC.WaitForPendingFinalizers()
        Dim frm As New frmMain
        frm.Show()
        ' Fails unless, within a timeout of 60, login has happened, the status reads "Terminado."
        ' and the record loader is idle.
        Assert.True(Dialogos.Esperar(Function() entro AndAlso frm.lblStatus.Text = "Terminado." AndAlso Not frm.bgwRegistros.IsBusy, 60))
        Return frm
    End Function

    ''' <summary>Cambia el periodo (y la versión) y espera a que la lista se recargue.</summary>
    Friend Shared Sub Filtrar(frm As frmMain, inicio As Date, fin As Date, Optional version As String = Nothing)
        ' Each change reloads the list, so every setter is followed by a wait before the next
        ' change.
        If version IsNot Nothing Then frm.cmbVersion.SelectedValue = version : Esperar(frm)
        frm.ccFin.Value = fin : Esperar(frm)
        frm.ccInicio.Value = inicio : Esperar(frm)
    End Sub

    Friend Shared Sub Esperar(frm As frmMain)
        ' The condition is never true, so this always waits out the timeout. A worker started by
        ' the previous action can turn busy before the idle check, and its completion work gets
        ' time to finish afterwards.
        Dialogos.Esperar(Function() False, 1)
        Assert.True(Dialogos.Esperar(Function() Not frm.bgwRegistros.IsBusy AndAlso Not frm.bgwDescarga.IsBusy AndAlso Not frm.bgwReporte.IsBusy, 120))
        Dialogos.Esperar(Function() False, 1)
    End Sub

    Friend Shared Function Filas(frm As frmMain) As List(Of Janus.Windows.GridEX.GridEXRow)
        Return frm.gridRegistros.GetRows().ToList()
    End Function

    ''' <summary>Marca las filas de esos UUID en la columna de selección, como un clic del usuario.</summary>
    Friend Shared Sub Marcar(frm As frmMain, ParamArray uuids As String())
        ' Works on the first DataGridView hosted inside the GridEX.
        Dim dgv = frm.gridRegistros.Controls.OfType(Of DataGridView)().First()
        For Each fila As DataGridViewRow In dgv.Rows
            ' Every row is written: marked rows become True and all others False, so earlier
            ' selections are cleared.
            fila.Cells("CheckBox").Value = uuids.Contains(CStr(fila.Cells("UUID").Value))
        Next
    End Sub

    <Fact>
    Public Sub LoginPideCadaCampoYMuestraElErrorDelServicio()
        HiloUI.Ejecutar(Sub()
            Dim dlg = servidor.Dialogo()
            Using login As New frmLogin
                login.Show()
                ' Each click with a field missing adds one message. The three required fields are
                ' filled one at a time, and then a wrong password reaches the service.
                login.btnLogin.PerformClick()
                login.txtRFC.Text = "DEM010101AB1" : login.btnLogin.PerformClick()
                login.txtCuenta.Text = "DEMO" : login.btnLogin.PerformClick()
                login.txtPassword.Text = "mala" : login.btnLogin.PerformClick()
                Assert.Equal({"RFC es requerido.", "Cuenta es requerido.", "Contraseña es requerido."}, dlg.Mensajes.Take(3))
                Assert.StartsWith("Credenciales inválidas.", dlg.Mensajes(3))
                ' After the service rejects the login, the form stays open and its result is not
                ' OK.
                Assert.True(login.Visible)
                Assert.NotEqual(DialogResult.OK, login.DialogResult)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub MatrizListaSusSucursalesYCambiaDeSucursal()
        HiloUI.Ejecutar(Sub()
            Dim frm = servidor.Sesion()
            ' The DEMO session lists both accounts, in this order.
            Assert.Equal({"DEMO", "DEMO-GDL"}, CType(frm.cmbSucursal.DataSource, srvDesk.SucursalDesk()).Select(Function(s) s.Cuenta))
            Assert.True(frm.cmbSucursal.Enabled)
            Filtrar(frm, New Date(2024, 3, 1), New Date(2024, 3, 31), "4.0")
            frm.cmbSucursal.SelectedValue = "DEMO-GDL" : Esperar(frm)
            Assert.Equal(2, Filas(frm).Count)
            frm.cmbSucursal.SelectedValue = "DEMO" : Esperar(frm)
            ' March 2024 in 4.0 has 2 rows for DEMO-GDL and 23 for DEMO.
            Assert.Equal(23, Filas(frm).Count)
        End Sub)
    End Sub

    <Fact>
    Public Sub ListaPorPaginasYPorVersion()
        HiloUI.Ejecutar(Sub()
            Dim frm = servidor.Sesion()
            Assert.Equal("4.0", frm.cmbVersion.SelectedValue)
            Filtrar(frm, New Date(2024, 3, 1), New Date(2024, 3, 31), "4.0")
            ' The number of distinct UUIDs equals the row count, so no record is repeated across
            ' pages.
            Assert.Equal(23, Filas(frm).Select(Function(f) f.Cells("UUID").Text).Distinct().Count())
            Assert.Equal(23, Filas(frm).Count)
            Assert.Equal("Registros: 23", frm.lblTotalRegistros.Text)
            Filtrar(frm, New Date(2022, 6, 1), New Date(2022, 6, 30), "3.3")
            Assert.Equal(5, Filas(frm).Count)
            Assert.Equal("Registros: 5", frm.lblTotalRegistros.Text)
        End Sub)
    End Sub

    ''' <summary>
    ''' A106 is the voucher the PDF test expects to carry CANCELADO.
    ''' </summary>
    Friend Const A101 As String = "886777B6-7819-5D0B-923F-FEEC8CB34066", A106 As String = "2AEEA6F1-6AB4-5C92-A829-ECDEBB24A177"
    Friend Const A111 As String = "0662D6B3-FBD1-512F-95BA-AB6E48672BB8"

    Friend Shared Function Carpeta(clave As String) As String
        ' The name joins the key and a GUID, so each test gets its own folder. The stored path
        ' ends with a separator.
        Dim dir = Path.Combine(Path.GetTempPath(), clave & "_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        ' Writes the folder into the config file, which Reiniciar deletes before each test.
        Utilities.AgregarEntradaConfig(clave, dir)
        Return dir
    End Function

    <Fact>
    Public Sub DescargaXMLDeLasFilasMarcadasConSuNombre()
        HiloUI.Ejecutar(Sub()
            Dim dir = Carpeta("RutaXML")
            Dim frm = servidor.Sesion(), dlg = servidor.Dlg
            Filtrar(frm, New Date(2024, 3, 1), New Date(2024, 3, 31), "4.0")
            Marcar(frm, A101, A111)
            ' El trabajo toca la ventana solo por Invoke: con la verificación activa, otro acceso lanza excepción.
            Control.CheckForIllegalCrossThreadCalls = True
            Try
                ' Finally restores the check even if the click or the wait throws, so later tests
                ' run with it off.
                frm.btnXML.PerformClick() : Esperar(frm)
            Finally
                Control.CheckForIllegalCrossThreadCalls = False
            End Try
            Assert.Equal({"Operación realizada, ¿Mostrar en carpeta?"}, dlg.Mensajes)
            ' One XML per marked row, named folio_UUID.xml.
            Assert.Equal({"A101_" & A101 & ".xml", "A111_" & A111 & ".xml"}, Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        End Sub)
    End Sub

    <Fact>
    Public Sub MostrarEnCarpetaAbreElExploradorEnEsaCarpeta()
        HiloUI.Ejecutar(Sub()
            Dim dir = Carpeta("RutaXML")
            ' The configured path ends in "\" instead of "/". The process search below still uses
            ' dir as Carpeta returned it.
            Utilities.AgregarEntradaConfig("RutaXML", dir.TrimEnd("/"c) & "\")
            Dim frm = servidor.Sesion(), dlg = servidor.Dlg
            Filtrar(frm, New Date(2024, 3, 1), New Date(2024, 3, 31), "4.0")
            Marcar(frm, A101)
            ' Yes answers the "¿Mostrar en carpeta?" prompt.
            dlg.Respuesta = DialogResult.Yes
            frm.btnXML.PerformClick() : Esperar(frm)
            Assert.True(Dialogos.Esperar(Function() Dialogos.Procesos("explorer.exe " & dir).Any(), 20), String.Join("|", dlg.Mensajes))
            Assert.Equal({"Operación realizada, ¿Mostrar en carpeta?"}, dlg.Mensajes)
            ' Kills every matching process so none outlives the test.
            For Each p In Dialogos.Procesos("explorer.exe " & dir) : p.Kill() : Next
        End Sub)
    End Sub

    <Fact>
    Public Sub DescargaAcusesDeEnvioYDeCancelacion()
        HiloUI.Ejecutar(Sub()
            Dim envio = Carpeta("RutaAcuseEnvio"), cancelacion = Carpeta("RutaAcuseCancelacion")
            Dim frm = servidor.Sesion(), dlg = servidor.Dlg
            Filtrar(frm, New Date(2024, 3, 1), New Date(2024, 3, 31), "4.0")
            Marcar(frm, A101, A106)
            frm.btnAcuseEnvio.PerformClick() : Esperar(frm)
            frm.btnAcuseCancelacion.PerformClick() : Esperar(frm)
            ' Default ordering puts A106 first because its UUID starts with "2A", which sorts
            ' before A101's "88".
            Assert.Equal({"ACUSE_ENVIO_" & A106 & ".xml", "ACUSE_ENVIO_" & A101 & ".xml"}, Directory.GetFiles(envio).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
            ' Only A106 gets a cancellation acknowledgment, which matches the "1/2" message.
            Assert.Equal({"ACUSE_CAN_" & A106 & ".xml"}, Directory.GetFiles(cancelacion).Select(Function(f) Path.GetFileName(f)))
            Assert.True(dlg.Recibido("Se descargaron 1/2 comprobantes"), String.Join("|", dlg.Mensajes))
        End Sub)
    End Sub

    <Fact>
    Public Sub CerrarPreguntaYCancelarDetieneLaDescarga()
        HiloUI.Ejecutar(Sub()
            Dim dir = Carpeta("RutaPDF")
            Dim frm = servidor.Sesion(), dlg = servidor.Dlg
            Filtrar(frm, New Date(2024, 3, 1), New Date(2024, 3, 31), "4.0")
            Marcar(frm, Filas(frm).Select(Function(f) f.Cells("UUID").Text).ToArray())
            ' Only the prompt starting "Se cancelará" gets Yes. Any other prompt gets No, so the
            ' close attempt is refused.
            dlg.Responder = Function(t) If(t.StartsWith("Se cancelará"), DialogResult.Yes, DialogResult.No)
            frm.btnPDF.PerformClick()
            ' Closing while the PDF job runs keeps the window visible and shows the "working"
            ' warning.
            frm.Close()
            Assert.True(frm.Visible)
            Assert.True(dlg.Recibido("La aplicación se encuentra trabajando"))
            frm.btnCancelar.PerformClick() : Esperar(frm)
            Assert.Equal("Descarga cancelada.", frm.lblStatus.Text)
            ' All 23 rows are marked, and cancelling must stop before the last one, so 0 to 22
            ' files are allowed.
            Assert.InRange(Directory.GetFiles(dir).Length, 0, 22)
        End Sub)
    End Sub


End Class
