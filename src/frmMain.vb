Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Text
Imports System.Xml
Imports CALNOFEN.DescargaDesk.CFDI3_3
Imports CALNOFEN.DescargaDesk.CFDI4_0
Imports CALNOFEN.DescargaDesk.srvCR
Imports CALNOFEN.DescargaDesk.srvDesk

Public Class frmMain

#Region "Declaraciones"
    ''' <summary>
    ''' Parameterless delegate used to run work on the UI thread through Invoke, both for the
    ''' status-label lambdas in the download worker and for AjusteHora and BindGrid when they detect
    ''' InvokeRequired.
    ''' </summary>
    Public Delegate Sub MainDelegado()

    ''' <summary>
    ''' Update-package addresses, one per brand value; frmMain_Load copies the one matching Marca
    ''' into url, which frmMain_Shown checks for a newer Last-Modified time and then hands to the
    ''' download dialog.
    ''' </summary>
    Const urlDecargaMasivaFL As String = "http://www.marca-fl.example/escritorio/descargadeskFL.exe"
    Const urlDecargaMasivaFD As String = "http://www.marca-fd.example/escritorio/descargadeskFD.exe"
    Const urlDecargaMasivaFI As String = "http://marca-fi.example/Escritorio/DescargaDeskFI.exe"
    Const urlDecargaMasivaFY As String = "http://www.marca-fy.example/escritorio/descargadeskfy.exe"

    ''' <summary>
    ''' Both service clients use one set of login credentials: oCredencialesCR comes from the login
    ''' dialog and is copied into oCredencialesDesk by CargarSucursales, and AlimentarGrid
    ''' overwrites its Cuenta with the branch picked in cmbSucursal before each listing request.
    ''' </summary>
    Dim oSrvCR As New srvCR.ConexionRemotaClient
    Dim oSrvDesk As New srvDesk.ServicioEscritorioClient
    Dim oCredencialesDesk As New srvDesk.Credenciales
    Dim oCredencialesCR As New srvCR.Credenciales
    ''' <summary>
    ''' Last responses are kept as fields so the background workers and the save routines can reach
    ''' them; oRespuestaSucursalInfo caches the PDF template and logo for a whole PDF run and is
    ''' cleared only when the PDF button starts a new run.
    ''' </summary>
    Dim oRespuestaOperacion As srvCR.RespuestaOperacionCR
    Dim oRespuestaReporte As srvCR.RespuestaReporteCR
    Dim oRespuestaSucursalInfo As srvDesk.RespuestaInformacionSucursalAdicionalDesk

    ''' <summary>
    ''' Accumulates every page of comprobantes fetched by AlimentarGrid and serves as the grid's
    ''' data source; ccInicioFin_ValueChanged replaces it with a new empty list whenever a filter
    ''' changes.
    ''' </summary>
    Dim listaResultado As New List(Of srvCR.RegistroCFDICR)


    ''' <summary>
    ''' Default output folders under the executable's directory, each ending in a backslash because
    ''' file names are appended to them directly. Guardar and Guardar40 overwrite them with
    ''' configured routes when present, so later "show in folder" prompts open the configured
    ''' folder.
    ''' </summary>
    Dim AppDir As String = My.Application.Info.DirectoryPath & "\"
    Dim PDFDir As String = AppDir & "PDF\"
    Dim XMLDir As String = AppDir & "XML\"
    Dim AcuseDir As String = AppDir & "XMLAcuse\"
    Dim CancelacionDir As String = AppDir & "XMLCancelacion\"
    Dim ReporteDir As String = AppDir & "Reportes\"

    ''' <summary>
    ''' Paging state for the recursive listing: filaActual is the first row of the next request and
    ''' advances by 20, paginaActual counts requests made, and totalPaginas is the rounded-up page
    ''' count from the server total. posVertical remembers the grid scroll so a rebind can restore
    ''' it.
    ''' </summary>
    Dim totalRegistros As Integer = 0
    Dim totalRegistrosSeleccionados As Integer = 0
    Dim totalPaginas As Integer = 0
    Dim filaActual As Integer = 1
    Dim paginaActual As Integer = 1
    Dim posVertical As Integer = 0
    ''' <summary>
    ''' False when the logged-in account is the matrix branch; only in that case do the reload
    ''' handlers toggle the branch selector's Enabled state.
    ''' </summary>
    Dim EsSucursal As Boolean = False

    Dim url As String = String.Empty

    ''' <summary>
    ''' Chooses the remote call, the output folder and the file-name pattern in the download worker
    ''' and in Guardar/Guardar40; Reporte is used only by the report worker and writes a CSV.
    ''' </summary>
    Private Enum TipoArchivo
        XML
        PDF
        AcuseEnvio
        AcuseCancelacion
        Reporte
    End Enum
    Private Enum TipoImpuesto

        None
        ISR
        IVA
        IEPS
    End Enum

    ''' <summary>
    ''' Comprobante version used by the listing worker, "3.3" or "4.0". ccInicioFin_ValueChanged
    ''' reads it from cmbVersion on the UI thread before the worker starts; the download and report
    ''' workers read the combo again into a local of the same name.
    ''' </summary>
    Dim VersionSel As String = "4.0"

    ''' <summary>
    ''' Times report generation; bgwReporte_DoWork starts it and bgwReporte_RunWorkerCompleted reads
    ''' it for the status label.
    ''' </summary>
    Private sw As New Stopwatch()

#End Region

    ''' <summary>
    ''' Applies the brand look (splash image, form background or color, config icons, text colors)
    ''' and picks the update url from Marca. It then shows the splash screen modally, so the form's
    ''' Load does not finish until the splash is closed.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim Inicio As ssInicio

        ' Restricts HTTPS connections made by the update check and by the service clients to TLS
        ' 1.2.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

        ' Marca is assigned just before the branding switch, so with this value the FL case runs;
        ' the other cases apply only if this assignment changes.
        Marca = "FL"
        Inicio = ssInicio

        With Inicio
            Select Case Marca
                Case "FL"
                    .MainLayoutPanel.BackgroundImage = My.Resources.splashFL

                    Me.BackgroundImage = My.Resources.backgroundFL
                    url = urlDecargaMasivaFL
                Case "FD"
                    .MainLayoutPanel.BackgroundImage = My.Resources.splashFD

                    Me.BackgroundImage = My.Resources.backgroundFD
                    tsmConfiguracion.Image = My.Resources.icoConfigFD
                    tsmiConfigurarRuta.Image = My.Resources.icoConfigFD
                    gbFiltroFecha.ForeColor = Color.White
                    url = urlDecargaMasivaFD
                Case "FY"
                    .MainLayoutPanel.BackgroundImage = My.Resources.splashFY

                    Me.BackColor = Color.FromArgb(78, 78, 86)
                    tsmConfiguracion.Image = My.Resources.icoConfigFY
                    tsmiConfigurarRuta.Image = My.Resources.icoConfigFY
                    gbFiltroFecha.ForeColor = Color.White
                    ssMain.ForeColor = Color.White
                    url = urlDecargaMasivaFY
                Case "FI"
                    .MainLayoutPanel.BackgroundImage = My.Resources.splashFI

                    Me.BackColor = Color.FromArgb(200, 42, 43)
                    tsmConfiguracion.Image = My.Resources.icoConfigFI
                    tsmiConfigurarRuta.Image = My.Resources.icoConfigFI
                    gbFiltroFecha.ForeColor = Color.White
                    ssMain.ForeColor = Color.White
                    url = urlDecargaMasivaFI
            End Select
            ' ShowDialog blocks until the splash closes. url must already be set before this
            ' form's Shown event, which uses it for the update check.
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Startup sequence once the form is visible: make sure the folders exist, optionally offer an
    ''' update, require login, set the filters, load branches, start the first listing, and only
    ''' then wire the filter-change handlers. Any exception shows a message and skips the remaining
    ''' steps.
    ''' </summary>
    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            CreatePaths()
            InitFolders()
            ' The initial 1900 values turn the comparison below into a no-op when the update
            ' request fails, because fechaWeb then can never be newer than the executable's write
            ' time.
            Dim versionAux As Decimal = 0
            Dim fechaWeb As Date = New Date(1900, 1, 1, 0, 0, 0)
            Dim fechaLocal As Date = New Date(1900, 1, 1, 0, 0, 0)

#Region "Verificando si hay Actualización"
            If (InternetIsAvailable = True) Then
                Dim request As HttpWebRequest
                request = WebRequest.Create(url)
                Try
                    Using response As HttpWebResponse = request.GetResponse
                        fechaWeb = CDate2(response.Headers("Last-Modified"))
                        ' Removes minutes and seconds so the server time and the local write time
                        ' are compared by the hour. For example, 14:37:12 and 14:05:40 on the same
                        ' day both become 14:00, so no update is offered.
                        fechaWeb = fechaWeb.AddMinutes(-fechaWeb.Minute).AddSeconds(-fechaWeb.Second)
                    End Using
                Catch ex As WebException
                    ' A failed update request only shows its message; startup goes on to the
                    ' login.
                    MostrarMensaje(ex.Message)
                End Try

                ' The local version is the write time of the running assembly file. It is shown in
                ' the title as yy.MM.dd.HH, the same format used for the offered server version.
                Dim curFile As FileInfo = New FileInfo(Assembly.GetExecutingAssembly.Location)
                fechaLocal = curFile.LastWriteTime
                fechaLocal = fechaLocal.AddMinutes(-fechaLocal.Minute).AddSeconds(-fechaLocal.Second)

                Me.Text = Marca + " - Descarga Desk " + fechaLocal.ToString("yy.MM.dd.HH")

                If (fechaWeb > fechaLocal) Then

                    Dim msg As New StringBuilder()
                    msg.Append(String.Format("Hay una nueva actualización disponible v{0}.", fechaWeb.ToString("yy.MM.dd.HH"))).AppendLine()
                    msg.Append("No llevará mucho tiempo descargarla e instalarla.").AppendLine().AppendLine()
                    msg.Append("¿Quieres descargar e instalar la actualización?")

                    ' On Yes, frmDownload fetches url, and its result is expected at UpdatePath
                    ' plus the url's file name. If that file exists after the dialog closes, the
                    ' installer starts and the application exits before login; otherwise startup
                    ' continues normally.
                    If (MBYesNo(msg.ToString) = MsgBoxResult.Yes) Then
                        Dim filename As String = String.Format("{0}{1}", UpdatePath, IO.Path.GetFileName(url))
                        With frmDownload
                            .URL = url
                            .ShowDialog()
                        End With

                        If (IO.File.Exists(filename)) Then
                            Process.Start(filename)
                            Application.Exit()
                            Exit Sub
                        End If
                    End If
                End If
            End If
#End Region

            ' Login is mandatory: the credentials returned by the dialog become oCredencialesCR
            ' for every later service call, and a cancelled dialog ends the application.
            With frmLogin
                If (.ShowDialog() = DialogResult.OK) Then
                    oCredencialesCR = .oCredenciales
                Else
                    Application.Exit()
                    Exit Sub
                End If
            End With

            ' These assignments run before the ValueChanged and SelectedIndexChanged handlers are
            ' attached below, so they do not trigger a reload; the first listing is started
            ' explicitly with bgwRegistros.RunWorkerAsync instead.
            ccInicio.Value = Date.Now
            ccFin.Value = Date.Now
            cmbVersion.SelectedValue = "4.0"
            ' Must run before the worker starts, because AlimentarGrid reads the account from
            ' cmbSucursal.SelectedValue, which CargarSucursales fills.
            CargarSucursales()
            bgwRegistros.RunWorkerAsync()

            gridRegistros.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.GroupByBoxInfo) = "Arrastre una columna aquí para agrupar."

            ' All four filter controls share one handler, so changing either date, the branch or
            ' the version restarts the listing from the first row.
            AddHandler ccInicio.ValueChanged, AddressOf ccInicioFin_ValueChanged
            AddHandler ccFin.ValueChanged, AddressOf ccInicioFin_ValueChanged
            AddHandler cmbSucursal.SelectedIndexChanged, AddressOf ccInicioFin_ValueChanged
            AddHandler cmbVersion.SelectedIndexChanged, AddressOf ccInicioFin_ValueChanged

        Catch ex As Exception
            MostrarMensaje(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation when any of the three background workers is busy. The default button
    ''' is No, and answering No cancels the close.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not (bgwDescarga.IsBusy = False AndAlso bgwRegistros.IsBusy = False) OrElse bgwReporte.IsBusy Then
            If MessageBox.Show("La aplicación se encuentra trabajando, ¿Realmente desea cerrar la aplicación?",
                               "¡Notificación!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the scroll position so BindGrid and the listing completion can put the grid back where
    ''' the user left it after each rebind.
    ''' </summary>
    Private Sub gridRegistros_Scroll(sender As Object, e As EventArgs) Handles gridRegistros.Scroll
        posVertical = gridRegistros.VerticalScrollPosition
    End Sub

    ''' <summary>
    ''' Disables the grid and filters while a download runs and sizes the progress bar to the number
    ''' of checked rows, since the worker reports 1 per saved file. Clearing oRespuestaSucursalInfo
    ''' makes the first saved PDF fetch the template and logo again for the current branch.
    ''' </summary>
    Private Sub btnPDF_Click(sender As Object, e As EventArgs) Handles btnPDF.Click
        lblProgress.Text = String.Empty
        If Not bgwDescarga.IsBusy Then
            gridRegistros.Enabled = False
            pnlFiltrado.Enabled = False
            ssbtnCancelar.Enabled = True
            pbStatus.Maximum = ObtenerUUIDsSeleccionados.Count
            oRespuestaSucursalInfo = Nothing
            bgwDescarga.RunWorkerAsync(TipoArchivo.PDF)
        End If
    End Sub

    ''' <summary>
    ''' Same setup as the PDF button, but the cached template is left alone because saving XML does
    ''' not use it.
    ''' </summary>
    Private Sub btnXML_Click(sender As Object, e As EventArgs) Handles btnXML.Click
        lblProgress.Text = String.Empty
        If Not bgwDescarga.IsBusy Then
            gridRegistros.Enabled = False
            pnlFiltrado.Enabled = False
            ssbtnCancelar.Enabled = True
            pbStatus.Maximum = ObtenerUUIDsSeleccionados.Count
            bgwDescarga.RunWorkerAsync(TipoArchivo.XML)
        End If
    End Sub

    ''' <summary>
    ''' Starts the worker for submission acknowledgments; the TipoArchivo argument decides which
    ''' service call and folder the worker uses.
    ''' </summary>
    Private Sub btnAcuseEnvio_Click(sender As Object, e As EventArgs) Handles btnAcuseEnvio.Click
        lblProgress.Text = String.Empty
        If Not bgwDescarga.IsBusy Then
            gridRegistros.Enabled = False
            pnlFiltrado.Enabled = False
            ssbtnCancelar.Enabled = True
            pbStatus.Maximum = ObtenerUUIDsSeleccionados.Count
            bgwDescarga.RunWorkerAsync(TipoArchivo.AcuseEnvio)
        End If
    End Sub

    ''' <summary>
    ''' Starts the worker for cancellation acknowledgments, whose failures are gathered into one
    ''' summary message instead of one message per record.
    ''' </summary>
    Private Sub btnAcuseCancelacion_Click(sender As Object, e As EventArgs) Handles btnAcuseCancelacion.Click
        lblProgress.Text = String.Empty
        If Not bgwDescarga.IsBusy Then
            gridRegistros.Enabled = False
            pnlFiltrado.Enabled = False
            ssbtnCancelar.Enabled = True
            pbStatus.Maximum = ObtenerUUIDsSeleccionados.Count
            bgwDescarga.RunWorkerAsync(TipoArchivo.AcuseCancelacion)
        End If
    End Sub

    ''' <summary>
    ''' One button cancels whichever worker is running, checking the download first. CancelAsync
    ''' only sets CancellationPending, which the worker loops check before each record, so the
    ''' record in progress still finishes.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        If bgwDescarga.IsBusy AndAlso MessageBox.Show("Se cancelará el proceso de descarga. ¿Desea continuar?",
                               "¡Notificación!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            bgwDescarga.CancelAsync()
        ElseIf bgwReporte.IsBusy AndAlso MessageBox.Show("Se cancelará la generación del reporte. ¿Desea continuar?",
                               "¡Notificación!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            bgwReporte.CancelAsync()
        End If
    End Sub

    ''' <summary>
    ''' Resets paging and replaces the result list so a filter change starts again from row 1 with
    ''' no old rows. The dates, and the branch selector for the matrix account, stay locked until
    ''' the listing completes. If a listing is already running, the state is reset but no second run
    ''' starts.
    ''' </summary>
    Private Sub ccInicioFin_ValueChanged(sender As Object, e As EventArgs)
        ccInicio.Enabled = False
        ccFin.Enabled = False
        If (EsSucursal = False) Then cmbSucursal.Enabled = False
        totalRegistros = 0
        totalPaginas = 0
        filaActual = 1
        ' Reset to 0 here, while the field starts at 1 at startup; AlimentarGrid increments it
        ' before comparing it with totalPaginas.
        paginaActual = 0
        posVertical = 0
        listaResultado = New List(Of srvCR.RegistroCFDICR)
        ' Read on the UI thread so the worker does not touch the combo.
        VersionSel = cmbVersion.SelectedValue

        If Not bgwRegistros.IsBusy Then
            bgwRegistros.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole paged listing on the worker thread, starting from filaActual, which is 1
    ''' after a reset.
    ''' </summary>
    Private Sub bgwRegistros_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwRegistros.DoWork
        AlimentarGrid(filaActual, VersionSel)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread once every page has been fetched. It re-enables the filters, restores
    ''' the scroll position and shows the server's total. The download and report actions are
    ''' enabled only when at least one row was loaded.
    ''' </summary>
    Private Sub bgwRegistros_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwRegistros.RunWorkerCompleted
        If (e.Cancelled) Then
            lblStatus.Text = "Cancelado."
        Else
            lblStatus.Text = "Terminado."
        End If
        ccInicio.Enabled = True
        ccFin.Enabled = True
        If (EsSucursal = False) Then cmbSucursal.Enabled = True

        gridRegistros.VerticalScrollPosition = posVertical
        lblTotalRegistros.Text = String.Format("Registros: {0}", totalRegistros)

        If (listaResultado.Count > 0) Then
            HabilitarBotones(True)
        Else
            HabilitarBotones(False)
        End If
    End Sub

#Region "Mejoras en Desempeño"

    ''' <summary>
    ''' Runs on the worker thread. It reads the version and the checked rows through Invoke, then
    ''' for each record calls the service method for the file type and version, saves the result and
    ''' reports 1 per saved file. Service errors are shown per record, except for cancellation
    ''' acknowledgments, which are summarized at the end.
    ''' </summary>
    Private Sub bgwDescarga_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwDescarga.DoWork
        Try
            ' Controls belong to the UI thread, so the combo value and the grid's checked rows are
            ' read through Invoke. This local VersionSel hides the field of the same name.
            Dim VersionSel As String = Me.Invoke(New Func(Of Object)(Function() cmbVersion.SelectedValue))
            Dim UUIDs As List(Of Registro) = Me.Invoke(New Func(Of List(Of Registro))(AddressOf ObtenerUUIDsSeleccionados))
            totalRegistrosSeleccionados = UUIDs.Count

            Me.Invoke(New MainDelegado(Sub() lblStatus.Text = "Iniciando..."))

            ' An empty selection throws, and the catch at the end turns it into a message;
            ' RunWorkerCompleted still re-enables the grid.
            If (UUIDs.Count = 0) Then
                Throw New Exception("Seleccione uno o más registros a procesar.")
            End If

            Select Case e.Argument
                Case TipoArchivo.PDF
                    For Each oRegistro In UUIDs
                        ' Checked before each record, so cancelling stops between records and sets
                        ' e.Cancel for the completion handler.
                        If (bgwDescarga.CancellationPending) Then
                            e.Cancel = True
                            Exit For
                        End If

                        ' Versions 3.3 and 4.0 use separate service methods, and only these two
                        ' values select a call.
                        Select Case VersionSel
                            Case "3.3"
                                oRespuestaOperacion = oSrvCR.ObtenerXMLyAddendaPorUUID(oCredencialesCR, oRegistro.UUID)
                            Case "4.0"
                                oRespuestaOperacion = oSrvCR.ObtenerXMLyAddendaPorUUID40(oCredencialesCR, oRegistro.UUID)
                            Case Else

                        End Select
                        With oRespuestaOperacion
                            If .OperacionExitosa Then
                                ' Estatus is True for rows whose Estado is "Vigente". So
                                ' If(oRegistro.Estatus, 0, 1) passes 0 (False) for a current
                                ' comprobante and 1 (True, cancelled) otherwise. The addenda
                                ' returned with the XML is passed along, and is empty when the
                                ' service sent none.
                                If Guardar(oRegistro.UUID, .XML, TipoArchivo.PDF, If(oRegistro.Estatus, 0, 1), If(.Addenda, String.Empty), VersionSel) Then
                                    ' Progress is reported only when Guardar returns True, so the
                                    ' counter reflects files actually written.
                                    bgwDescarga.ReportProgress(1)
                                    Me.Invoke(New MainDelegado(Sub() lblStatus.Text = oRegistro.UUID & " - PDF guardado correctamente."))
                                End If
                            Else
                                MostrarMensaje(.ErrorGeneral & " - " & .ErrorDetallado)
                            End If
                        End With
                    Next
                Case TipoArchivo.XML
                    For Each oRegistro In UUIDs
                        If (bgwDescarga.CancellationPending) Then
                            e.Cancel = True
                            Exit For
                        End If

                        Select Case VersionSel
                            Case "3.3"
                                oRespuestaOperacion = oSrvCR.ObtenerXMLPorUUID(oCredencialesCR, oRegistro.UUID)
                            Case "4.0"
                                oRespuestaOperacion = oSrvCR.ObtenerXMLPorUUID40(oCredencialesCR, oRegistro.UUID)
                            Case Else
                        End Select

                        With oRespuestaOperacion
                            If .OperacionExitosa Then
                                ' The XML is written as received, so no cancelled flag or addenda
                                ' is needed.
                                If Guardar(oRegistro.UUID, .XML, TipoArchivo.XML, False, String.Empty, VersionSel) Then
                                    bgwDescarga.ReportProgress(1)
                                    Me.Invoke(New MainDelegado(Sub() lblStatus.Text = oRegistro.UUID & " - XML guardado correctamente."))
                                End If
                            Else
                                MostrarMensaje(.ErrorGeneral & " - " & .ErrorDetallado)
                            End If
                        End With
                    Next
                Case TipoArchivo.AcuseEnvio
                    For Each oRegistro In UUIDs
                        If (bgwDescarga.CancellationPending) Then
                            e.Cancel = True
                            Exit For
                        End If

                        Select Case VersionSel
                            Case "3.3"
                                oRespuestaOperacion = oSrvCR.ObtenerAcuseEnvio(oCredencialesCR, oRegistro.UUID)
                            Case "4.0"
                                oRespuestaOperacion = oSrvCR.ObtenerAcuseEnvio40(oCredencialesCR, oRegistro.UUID)
                            Case Else

                        End Select

                        With oRespuestaOperacion
                            If .OperacionExitosa Then
                                If Guardar(oRegistro.UUID, .XML, TipoArchivo.AcuseEnvio, False, String.Empty, VersionSel) Then
                                    bgwDescarga.ReportProgress(1)
                                    Me.Invoke(New MainDelegado(Sub() lblStatus.Text = oRegistro.UUID & " - XML guardado correctamente."))
                                End If
                            Else
                                MostrarMensaje(.ErrorGeneral & " - " & .ErrorDetallado)
                            End If
                        End With
                    Next
                Case TipoArchivo.AcuseCancelacion
                    ' Set when any cancellation acknowledgment comes back unsuccessful, in place
                    ' of one message per failed record.
                    Dim existMsg As Boolean = False

                    For Each oRegistro In UUIDs
                        If (bgwDescarga.CancellationPending) Then
                            e.Cancel = True
                            Exit For
                        End If

                        Select Case VersionSel
                            Case "3.3"
                                oRespuestaOperacion = oSrvCR.ObtenerAcuseCancelacion(oCredencialesCR, oRegistro.UUID)
                            Case "4.0"
                                oRespuestaOperacion = oSrvCR.ObtenerAcuseCancelacion40(oCredencialesCR, oRegistro.UUID)
                            Case Else

                        End Select

                        With oRespuestaOperacion
                            If .OperacionExitosa Then
                                If Guardar(oRegistro.UUID, .XML, TipoArchivo.AcuseCancelacion, False, String.Empty, VersionSel) Then
                                    bgwDescarga.ReportProgress(1)
                                    Me.Invoke(New MainDelegado(Sub() lblStatus.Text = oRegistro.UUID & " - XML guardado correctamente."))
                                End If
                            Else
                                existMsg = True
                            End If
                        End With
                    Next

                    If (existMsg) Then
                        ' Reads the bar value on the UI thread as the count of saved files; for
                        ' example, 3 saved out of 5 selected gives "Se descargaron 3/5
                        ' comprobantes".
                        MostrarMensaje(String.Format("Se descargaron {0}/{1} comprobantes, verifique el estado de los comprobantes.", Me.Invoke(New Func(Of Integer)(Function() pbStatus.Value)), totalRegistrosSeleccionados))
                    End If
            End Select

            ' The folder prompt appears only if at least one file was saved. It opens the folder
            ' field for the file type, which saving may have replaced with a configured route.
            If (Me.Invoke(New Func(Of Integer)(Function() pbStatus.Value)) > 0) Then
                If (Me.Invoke(New Func(Of DialogResult)(Function() MessageBox.Show("Operación realizada, ¿Mostrar en carpeta?",
                                    "¡Notificación!",
                                    MessageBoxButtons.YesNo,
                                    MessageBoxIcon.Question,
                                    MessageBoxDefaultButton.Button1,
                                    MessageBoxOptions.DefaultDesktopOnly))) = Windows.Forms.DialogResult.Yes) Then
                    Select Case e.Argument
                        Case TipoArchivo.XML
                            ' Backslashes are converted to the platform separator before the path
                            ' is passed to explorer.
                            Process.Start("explorer.exe", XMLDir.Replace("\"c, IO.Path.DirectorySeparatorChar))
                        Case TipoArchivo.PDF
                            Process.Start("explorer.exe", PDFDir.Replace("\"c, IO.Path.DirectorySeparatorChar))
                        Case TipoArchivo.AcuseEnvio
                            Process.Start("explorer.exe", AcuseDir.Replace("\"c, IO.Path.DirectorySeparatorChar))
                        Case TipoArchivo.AcuseCancelacion
                            Process.Start("explorer.exe", CancelacionDir.Replace("\"c, IO.Path.DirectorySeparatorChar))
                    End Select
                End If

            End If



        Catch ex As Exception
            MostrarMensaje(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the reported amount (1 per saved file) to the bar and shows saved/selected, for example
    ''' "4/10".
    ''' </summary>
    Private Sub bgwDescarga_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwDescarga.ProgressChanged
        pbStatus.Value += e.ProgressPercentage
        lblProgress.Text = String.Format("{0}/{1}", pbStatus.Value, totalRegistrosSeleccionados)
    End Sub

    ''' <summary>
    ''' Restores the UI and resets the bar to 0 whether the run finished, was cancelled or failed
    ''' inside the worker's catch.
    ''' </summary>
    Private Sub bgwDescarga_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwDescarga.RunWorkerCompleted
        If (e.Cancelled) Then
            lblStatus.Text = "Descarga cancelada."
        Else
            lblStatus.Text = "Descarga terminada."
        End If

        ssbtnCancelar.Enabled = False
        pbStatus.Value = 0
        gridRegistros.Enabled = True
        pnlFiltrado.Enabled = True
    End Sub

    ''' <summary>
    ''' Fetches the XML for each selected record, parses it as a 3.3 or 4.0 comprobante and appends
    ''' CSV lines: a header, one summary row, a "Conceptos" caption, a concept header and one row
    ''' per concept, then a blank line. The text is encoded as windows-1252 and saved through the
    ''' Reporte branch of Guardar or Guardar40.
    ''' </summary>
    Private Sub bgwReporte_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwReporte.DoWork
        Try
            sw.Start()
            Dim VersionSel As String = Me.Invoke(New Func(Of Object)(Function() cmbVersion.SelectedValue))
            Dim sb As New StringBuilder()
            With sb
                ' The checked rows that the menu handler collected on the UI thread and passed as
                ' the worker argument.
                Dim registros As List(Of Registro) = e.Argument
                If (registros.Count = 0) Then
                    Throw New Exception("Seleccione los registros para el reporte.")
                End If

                ' The initial 5 matches the extra 5 that the menu handler adds to
                ' pbStatus.Maximum; each record then adds 1, so 3 records fill a bar of 8.
                bgwReporte.ReportProgress(5)

                Select Case VersionSel
                    Case "3.3"
                        For Each registro In registros
                            If (bgwReporte.CancellationPending) Then
                                e.Cancel = True
                                ' Exit Sub leaves without saving any partial report.
                                Exit Sub
                            End If
                            Dim c As Comprobante33 = Nothing
                            oRespuestaOperacion = oSrvCR.ObtenerXMLPorUUID(oCredencialesCR, registro.UUID)
                            With oRespuestaOperacion
                                If (.OperacionExitosa = True) Then
                                    ' A failed service response leaves c as Nothing, so that
                                    ' record adds only the blank separator line and still counts
                                    ' toward progress.
                                    c = Comprobante33.LoadFromXml(.XML, "")
                                End If
                            End With
                            If (c IsNot Nothing) Then
                                With c
                                    sb.AppendLine("Folio,UUID,Fecha,RFC,Receptor,Moneda,SubTotal,Impuesto,Total")
                                    Dim TotalImpuesto As StringBuilder = Nothing
                                    If c.Impuestos IsNot Nothing Then
                                        TotalImpuesto = New StringBuilder
                                        With c.Impuestos
                                            ' A value of -1 means the total is absent. Each
                                            ' present total is formatted with two decimals and a
                                            ' dollar sign; for example, 16 becomes "Impuestos
                                            ' retenidos: $16.00 - ", and the dash separator
                                            ' follows only the retained total.
                                            If Not .TotalImpuestosRetenidos = -1 Then
                                                TotalImpuesto.Append(String.Format("Impuestos retenidos: ${0:0.00}", .TotalImpuestosRetenidos) + " - ")
                                            End If
                                            If Not .TotalImpuestosTrasladados = -1 Then
                                                TotalImpuesto.Append(String.Format("Impuestos trasladados: ${0:0.00}", .TotalImpuestosTrasladados))
                                            End If
                                        End With
                                    End If

                                    ' Fields are joined with bare commas. The tax text built above
                                    ' fills the Impuesto column and is empty when the comprobante
                                    ' has no Impuestos element.
                                    sb.AppendLine(String.Format("{0},{1},{2},{3},{4},{5},${6:0.00},{7},${8:0.00}", c.Folio, c.Complemento.TimbreFiscalDigital.UUID, c.Fecha, c.Emisor.Rfc, c.Receptor.Nombre, c.Moneda, c.SubTotal, If(TotalImpuesto IsNot Nothing, TotalImpuesto.ToString, String.Empty), c.Total))
                                    sb.AppendLine(",Conceptos")
                                    sb.AppendLine(",,Cantidad,Unidad,No. Identificación,Descripción,Precio Unitario,Importe")

                                    If (c.Conceptos IsNot Nothing) Then
                                        For Each concepto In c.Conceptos
                                            With concepto
                                                ' Concept rows start with two empty fields so their
                                                ' values line up under the concept header, offset
                                                ' from the summary columns.
                                                sb.AppendLine(String.Format("{0},{1},{2},{3},{4},{5},${6:0.00},${7:0.00}", String.Empty, String.Empty, .Cantidad, .Unidad, .NoIdentificacion, .Descripcion, .ValorUnitario, .Importe))
                                            End With
                                        Next
                                    End If
                                End With
                            End If

                            .AppendLine(String.Empty)
                            bgwReporte.ReportProgress(1)
                        Next
                    ' The 4.0 branch builds the same layout from a Comprobante40 fetched with the
                    ' 4.0 service method, using the same -1 convention for absent tax totals.
                    Case "4.0"
                        For Each registro In registros
                            If (bgwReporte.CancellationPending) Then
                                e.Cancel = True
                                Exit Sub
                            End If
                            Dim c40 As Comprobante40 = Nothing
                            oRespuestaOperacion = oSrvCR.ObtenerXMLPorUUID40(oCredencialesCR, registro.UUID)
                            With oRespuestaOperacion
                                If (.OperacionExitosa = True) Then
                                    c40 = Comprobante40.LoadFromXml(.XML, "")
                                End If
                            End With
                            If (c40 IsNot Nothing) Then
                                With c40
                                    sb.AppendLine("Folio,UUID,Fecha,RFC,Receptor,Moneda,SubTotal,Impuesto,Total")
                                    Dim TotalImpuesto As StringBuilder = Nothing
                                    If c40.Impuestos IsNot Nothing Then
                                        TotalImpuesto = New StringBuilder
                                        With c40.Impuestos
                                            If Not .TotalImpuestosRetenidos = -1 Then
                                                TotalImpuesto.Append(String.Format("Impuestos retenidos: ${0:0.00}", .TotalImpuestosRetenidos) + " - ")
                                            End If
                                            If Not .TotalImpuestosTrasladados = -1 Then
                                                TotalImpuesto.Append(String.Format("Impuestos trasladados: ${0:0.00}", .TotalImpuestosTrasladados))
                                            End If
                                        End With
                                    End If

                                    sb.AppendLine(String.Format("{0},{1},{2},{3},{4},{5},${6:0.00},{7},${8:0.00}", c40.Folio, c40.Complemento.TimbreFiscalDigital.UUID, c40.Fecha, c40.Emisor.Rfc, c40.Receptor.Nombre, c40.Moneda, c40.SubTotal, If(TotalImpuesto IsNot Nothing, TotalImpuesto.ToString, String.Empty), c40.Total))
                                    sb.AppendLine(",Conceptos")
                                    sb.AppendLine(",,Cantidad,Unidad,No. Identificación,Descripción,Precio Unitario,Importe")

                                    If (c40.Conceptos IsNot Nothing) Then
                                        For Each concepto In c40.Conceptos
                                            With concepto
                                                sb.AppendLine(String.Format("{0},{1},{2},{3},{4},{5},${6:0.00},${7:0.00}", String.Empty, String.Empty, .Cantidad, .Unidad, .NoIdentificacion, .Descripcion, .ValorUnitario, .Importe))
                                            End With
                                        Next
                                    End If
                                End With
                            End If

                            .AppendLine(String.Empty)
                            bgwReporte.ReportProgress(1)
                        Next
                    Case Else

                End Select
                sw.Stop()


                Select Case VersionSel
                    Case "3.3"
                        ' "Reporte" plus a timestamp becomes the file name, and the CSV text is
                        ' converted to windows-1252 bytes before saving.
                        Guardar("Reporte", Encoding.GetEncoding("windows-1252").GetBytes(sb.ToString), TipoArchivo.Reporte)
                    Case "4.0"
                        Guardar40("Reporte", Encoding.GetEncoding("windows-1252").GetBytes(sb.ToString), TipoArchivo.Reporte)
                    Case Else
                End Select

                ' Offered however many records parsed, and opens ReporteDir, which Guardar may
                ' have replaced with the configured route.
                If (Me.Invoke(New Func(Of DialogResult)(Function() MessageBox.Show("Operación realizada, ¿Mostrar en carpeta?",
                                   "¡Notificación!",
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button1,
                                   MessageBoxOptions.DefaultDesktopOnly))) = Windows.Forms.DialogResult.Yes) Then
                    Process.Start("explorer.exe", ReporteDir.Replace("\"c, IO.Path.DirectorySeparatorChar))
                End If
            End With

        Catch ex As Exception
            MostrarMensaje(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The report only advances the bar; the counter label is cleared because its saved/selected
    ''' format belongs to downloads.
    ''' </summary>
    Private Sub bgwReporte_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwReporte.ProgressChanged
        pbStatus.Value += e.ProgressPercentage
        lblProgress.Text = String.Empty
    End Sub

    ''' <summary>
    ''' On success, shows the elapsed milliseconds from sw, then re-enables the grid and filters and
    ''' resets the bar.
    ''' </summary>
    Private Sub bgwReporte_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwReporte.RunWorkerCompleted
        If (e.Cancelled) Then
            lblStatus.Text = "Reporte cancelado."
        Else
            lblStatus.Text = String.Format("Reporte terminado [{0} ms].", sw.ElapsedMilliseconds)
        End If
        gridRegistros.Enabled = True
        pnlFiltrado.Enabled = True
        pbStatus.Value = 0
        ssbtnCancelar.Enabled = False
    End Sub

#End Region

    ''' <summary>
    ''' Copies the login credentials into the Desk credential object used by the branch and template
    ''' services. It then binds the branch list to cmbSucursal (display Nombre, value Cuenta),
    ''' selects the logged-in account and sets EsSucursal from that account's matrix flag. Service
    ''' errors are shown as messages.
    ''' </summary>
    Private Sub CargarSucursales()
        Try

            With oCredencialesDesk
                .Usuario = oCredencialesCR.Usuario
                .Cuenta = oCredencialesCR.Cuenta
                .Password = oCredencialesCR.Password
            End With

            Dim RespuestaSucursales As srvDesk.RespuestaInformacionSucursalDesk = oSrvDesk.ObtenerTodasLasSucursales(oCredencialesDesk)
            If RespuestaSucursales.OperacionExitosa Then
                cmbSucursal.DataSource = RespuestaSucursales.Sucursales
                cmbSucursal.DisplayMember = "Nombre"
                cmbSucursal.ValueMember = "Cuenta"
                cmbSucursal.SelectedValue = oCredencialesDesk.Cuenta

                ' Matches each branch Cuenta, upper-cased, against the login account as entered.
                ' If no entry matches, FirstOrDefault yields Nothing, the property access throws,
                ' and the catch shows the message with EsSucursal left False.
                If (RespuestaSucursales.Sucursales.Where(Function(x) x.Cuenta.ToUpper = oCredencialesDesk.Cuenta).FirstOrDefault.EsSucursalMatriz) Then
                    EsSucursal = False
                Else
                    EsSucursal = True
                End If
            Else
                MostrarMensaje(RespuestaSucursales.ErrorGeneral)
            End If


        Catch ex As Exception
            MostrarMensaje(ex.Message)
        End Try
    End Sub

#Region "Grid de Registros"
    ''' <summary>
    ''' Moves to the UI thread when called from the worker, then widens the filter to whole days:
    ''' the start becomes 00:00:00 and the end 23:59:59 of their selected dates, so a same-day range
    ''' covers that full day.
    ''' </summary>
    Private Sub AjusteHora()
        If (InvokeRequired) Then
            Dim d As New MainDelegado(AddressOf AjusteHora)
            Invoke(d)
        Else
            ccInicio.Value = New Date(ccInicio.Value.Year, ccInicio.Value.Month, ccInicio.Value.Day, 0, 0, 0)
            ccFin.Value = New Date(ccFin.Value.Year, ccFin.Value.Month, ccFin.Value.Day, 23, 59, 59)
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the grid to the full accumulated list after each page, restores the scroll position,
    ''' and adds a selector checkbox column at position 0 to each table that lacks one.
    ''' ObtenerUUIDsSeleccionados relies on that column's "CheckBox" key.
    ''' </summary>
    Private Sub BindGrid()
        Try
            If (InvokeRequired) Then
                Dim d As New MainDelegado(AddressOf BindGrid)
                Invoke(d)
            Else
                With gridRegistros
                    .SetDataBinding(listaResultado, String.Empty)
                    ' The structure is rebuilt from the bound list on each call, which is why the
                    ' checkbox column is added only when missing instead of being assumed present.
                    .RetrieveStructure()
                    .AutoSizeColumns()

                End With

                gridRegistros.VerticalScrollPosition = posVertical

                For i As Integer = 0 To gridRegistros.Tables.Count - 1
                    If (gridRegistros.Tables(i).Columns.Contains("CheckBox") = False) Then
                        Dim gridCheckBox As New Janus.Windows.GridEX.GridEXColumn
                        With gridCheckBox
                            .Caption = "CheckBox"
                            .Key = "CheckBox"
                            .UseHeaderSelector = True
                            .ActAsSelector = True
                            .AllowSize = False
                            .DataTypeCode = TypeCode.Boolean
                            .EditType = Janus.Windows.GridEX.EditType.CheckBox
                            .Width = 25
                        End With
                        gridRegistros.Tables(i).Columns.Add(gridCheckBox)

                        For Each column As Janus.Windows.GridEX.GridEXColumn In gridRegistros.Tables(i).Columns
                            If (column.Key = "CheckBox") Then
                                column.Position = 0
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches one page starting at filaInicial for the chosen version, appends it to
    ''' listaResultado, rebinds, then calls itself for the next page while paginaActual does not
    ''' exceed totalPaginas. With paginaActual at 1 and 45 records, totalPaginas is Ceiling(45 / 20)
    ''' = 3 and requests start at rows 1, 21 and 41; after the third, paginaActual is 4 and
    ''' recursion stops.
    ''' </summary>
    Private Sub AlimentarGrid(filaInicial As Integer, Optional version As String = "4.0")
        Try
            AjusteHora()

            ' The listing uses the branch chosen in the combo as the account, so this overwrites
            ' the login Cuenta for every later call made with oCredencialesCR.
            oCredencialesCR.Cuenta = cmbSucursal.SelectedValue

            Select Case version
                Case "3.3"
                    oRespuestaReporte = oSrvCR.ObtenerComprobantes(oCredencialesCR, ccInicio.Value, ccFin.Value, filaInicial)
                Case "4.0"
                    oRespuestaReporte = oSrvCR.ObtenerComprobantes40(oCredencialesCR, ccInicio.Value, ccFin.Value, filaInicial)
                Case Else
            End Select

            ' The counters advance before the response is checked, so a failed page still moves
            ' filaActual and paginaActual.
            filaActual += 20
            paginaActual += 1

            If (oRespuestaReporte.OperacionExitosa) Then
                totalRegistros = oRespuestaReporte.TotalComprobantesPeriodo
                ' In VB, / between integers yields a Double, so Ceiling rounds partial pages up;
                ' for example, 41 records give 3 pages.
                totalPaginas = Math.Ceiling(totalRegistros / 20)

                listaResultado.AddRange(oRespuestaReporte.ListaComprobantes)

                BindGrid()

                If (paginaActual <= totalPaginas) Then
                    ' The recursion passes the field VersionSel, not the version parameter; the
                    ' two match when the run starts from bgwRegistros_DoWork.
                    AlimentarGrid(filaActual, VersionSel)
                End If
            Else
                ' On a failed response, the message is shown, the grid is rebound with the pages
                ' already collected, and no further pages are requested.
                MostrarMensaje(oRespuestaReporte.ErrorGeneral)
                BindGrid()
            End If
        Catch ex As Exception
            MostrarMensaje(ex.Message)
        End Try
    End Sub

#End Region

#Region "Metodos Auxiliares"
    ''' <summary>
    ''' Descarga y guarda el archivo en el Sistema de Archivos
    ''' </summary>
    ''' <param name="nombreArchivo"></param>
    ''' <param name="infoArchivo"></param>
    ''' <param name="tipoArchivo"></param>
    ''' <returns></returns>

    Private Function Guardar(nombreArchivo As String, infoArchivo As Byte(), tipoArchivo As TipoArchivo, Optional EsCFDICancelado As Boolean = False, Optional DatosAddenda As Byte() = Nothing) As Boolean
        ' Picks the folder for the file type, letting a non-empty configured route replace the
        ' folder field for the rest of the session, creates the folder if needed, builds the path
        ' and writes the bytes. Any exception shows a message and returns False.
        Dim datosAdicionales As Byte() = {}
        Try
            Dim RutaArchivo As String = String.Empty

            Select Case tipoArchivo
                Case TipoArchivo.PDF

                    If (String.IsNullOrEmpty(LeerEntradaConfig("RutaPDF")) = False) Then
                        PDFDir = LeerEntradaConfig("RutaPDF")
                    End If

                    If (Directory.Exists(PDFDir) = False) Then
                        Directory.CreateDirectory(PDFDir)
                    End If

                    ' The name is derived from the XML before infoArchivo is replaced by PDF bytes
                    ' below, because the parse needs the original XML.
                    nombreArchivo = GenerarNombreArchivoDesdeXML(infoArchivo, nombreArchivo)

                    ' The template and logo are fetched at most once per PDF run, for the selected
                    ' branch; the combo is read through Invoke because this code runs on the
                    ' download worker.
                    If (oRespuestaSucursalInfo Is Nothing) Then
                        oRespuestaSucursalInfo = oSrvDesk.ObtenerPlantillaPDFYLogoPorSucursal(oCredencialesDesk, Me.Invoke(New Func(Of Object)(Function() cmbSucursal.SelectedValue)))
                    End If

                    'Generando Nuevas Plantillas Versión 3.3
                    Dim c As Comprobante33 = Comprobante33.LoadFromBytes(infoArchivo, DatosAddenda)
                    ' When the 3.3 comprobante loads, the bytes to write become the generated PDF,
                    ' built from the cancelled flag, the branch template and the logo.
                    If c IsNot Nothing Then
                        infoArchivo = GenerarPDF(c, EsCFDICancelado, oRespuestaSucursalInfo.PlantillaPDF, oRespuestaSucursalInfo.Logo)
                    End If

                    ' The file name is appended directly to the folder, so a configured route
                    ' needs its trailing separator for the file to land inside that folder.
                    RutaArchivo = String.Format("{0}{1}.pdf", PDFDir, nombreArchivo)
                Case TipoArchivo.XML
                    If (String.IsNullOrEmpty(LeerEntradaConfig("RutaXML")) = False) Then
                        XMLDir = LeerEntradaConfig("RutaXML")
                    End If

                    If (Directory.Exists(XMLDir) = False) Then
                        Directory.CreateDirectory(XMLDir)
                    End If

                    nombreArchivo = GenerarNombreArchivoDesdeXML(infoArchivo, nombreArchivo)
                    RutaArchivo = String.Format("{0}{1}.xml", XMLDir, nombreArchivo)
                Case TipoArchivo.AcuseEnvio
                    If (String.IsNullOrEmpty(LeerEntradaConfig("RutaAcuseEnvio")) = False) Then
                        AcuseDir = LeerEntradaConfig("RutaAcuseEnvio")
                    End If

                    If (Directory.Exists(AcuseDir) = False) Then
                        Directory.CreateDirectory(AcuseDir)
                    End If

                    ' Acknowledgments are named from the UUID with no XML parsing: ACUSE_ENVIO_
                    ' followed by the UUID and .xml.
                    RutaArchivo = String.Format("{0}{1}{2}.xml", AcuseDir, "ACUSE_ENVIO_", nombreArchivo)
                Case TipoArchivo.AcuseCancelacion
                    If (String.IsNullOrEmpty(LeerEntradaConfig("RutaAcuseCancelacion")) = False) Then
                        CancelacionDir = LeerEntradaConfig("RutaAcuseCancelacion")
                    End If

                    If (Directory.Exists(CancelacionDir) = False) Then
                        Directory.CreateDirectory(CancelacionDir)
                    End If

                    RutaArchivo = String.Format("{0}{1}{2}.xml", CancelacionDir, "ACUSE_CAN_", nombreArchivo)

                Case TipoArchivo.Reporte
                    If (String.IsNullOrEmpty(LeerEntradaConfig("RutaReporte")) = False) Then
                        ReporteDir = LeerEntradaConfig("RutaReporte")
                    End If

                    If (Directory.Exists(ReporteDir) = False) Then
                        Directory.CreateDirectory(ReporteDir)
                    End If

                    ' The ddMMyyyyHHmmss format adds 14 digits with no separators after
                    ' "Reporte_".
                    RutaArchivo = String.Format("{0}{1}_{2:ddMMyyyyHHmmss}.csv", ReporteDir, nombreArchivo, Date.Now)
            End Select

            ' Any failure before or during the write, such as folder creation, XML parsing, the
            ' template call or PDF generation, lands in the catch, which returns False so the
            ' caller reports no progress.
            File.WriteAllBytes(RutaArchivo, infoArchivo)

            Return True
        Catch ex As Exception
            MostrarMensaje("No fue posible guardar el archivo. Error: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same flow as the byte overload of Guardar; the only difference is the PDF branch, which
    ''' parses a Comprobante40 and renders it with GenerarPDF40.
    ''' </summary>
    Private Function Guardar40(nombreArchivo As String, infoArchivo() As Byte, tipoArchivo As TipoArchivo, Optional EsCFDICancelado As Boolean = False, Optional DatosAddenda As Byte() = Nothing) As Boolean
        Dim datosAdicionales As Byte() = {}
        Try
            Dim RutaArchivo As String = String.Empty

            Select Case tipoArchivo
                Case TipoArchivo.PDF

                    If (String.IsNullOrEmpty(LeerEntradaConfig("RutaPDF")) = False) Then
                        PDFDir = LeerEntradaConfig("RutaPDF")
                    End If

                    If (Directory.Exists(PDFDir) = False) Then
                        Directory.CreateDirectory(PDFDir)
                    End If

                    nombreArchivo = GenerarNombreArchivoDesdeXML(infoArchivo, nombreArchivo)

                    If (oRespuestaSucursalInfo Is Nothing) Then
                        oRespuestaSucursalInfo = oSrvDesk.ObtenerPlantillaPDFYLogoPorSucursal(oCredencialesDesk, Me.Invoke(New Func(Of Object)(Function() cmbSucursal.SelectedValue)))
                    End If

                    ' The 4.0 parse keeps the addenda bytes so GenerarPDF40 receives them with the
                    ' comprobante.
                    Dim c40 As Comprobante40 = Comprobante40.LoadFromBytes(infoArchivo, DatosAddenda)
                    If c40 IsNot Nothing Then
                        infoArchivo = GenerarPDF40(c40, EsCFDICancelado, oRespuestaSucursalInfo.PlantillaPDF, oRespuestaSucursalInfo.Logo)
                    End If

                    RutaArchivo = String.Format("{0}{1}.pdf", PDFDir, nombreArchivo)
                Case TipoArchivo.XML
                    If (String.IsNullOrEmpty(LeerEntradaConfig("RutaXML")) = False) Then
                        XMLDir = LeerEntradaConfig("RutaXML")
                    End If

                    If (Directory.Exists(XMLDir) = False) Then
                        Directory.CreateDirectory(XMLDir)
                    End If

                    nombreArchivo = GenerarNombreArchivoDesdeXML(infoArchivo, nombreArchivo)
                    RutaArchivo = String.Format("{0}{1}.xml", XMLDir, nombreArchivo)
                Case TipoArchivo.AcuseEnvio
                    If (String.IsNullOrEmpty(LeerEntradaConfig("RutaAcuseEnvio")) = False) Then
                        AcuseDir = LeerEntradaConfig("RutaAcuseEnvio")
                    End If

                    If (Directory.Exists(AcuseDir) = False) Then
                        Directory.CreateDirectory(AcuseDir)
                    End If

                    RutaArchivo = String.Format("{0}{1}{2}.xml", AcuseDir, "ACUSE_ENVIO_", nombreArchivo)
                Case TipoArchivo.AcuseCancelacion
                    If (String.IsNullOrEmpty(LeerEntradaConfig("RutaAcuseCancelacion")) = False) Then
                        CancelacionDir = LeerEntradaConfig("RutaAcuseCancelacion")
                    End If

                    If (Directory.Exists(CancelacionDir) = False) Then
                        Directory.CreateDirectory(CancelacionDir)
                    End If

                    RutaArchivo = String.Format("{0}{1}{2}.xml", CancelacionDir, "ACUSE_CAN_", nombreArchivo)

                Case TipoArchivo.Reporte
                    If (String.IsNullOrEmpty(LeerEntradaConfig("RutaReporte")) = False) Then
                        ReporteDir = LeerEntradaConfig("RutaReporte")
                    End If

                    If (Directory.Exists(ReporteDir) = False) Then
                        Directory.CreateDirectory(ReporteDir)
                    End If

                    RutaArchivo = String.Format("{0}{1}_{2:ddMMyyyyHHmmss}.csv", ReporteDir, nombreArchivo, Date.Now)
            End Select

            File.WriteAllBytes(RutaArchivo, infoArchivo)
            Return True
        Catch ex As Exception
            MostrarMensaje("No fue posible guardar el archivo. Error: " & ex.Message)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Entry point for the download worker: converts the XML and addenda strings to UTF-8 bytes and
    ''' dispatches by version to Guardar (3.3) or Guardar40 (4.0). Any other version reaches End
    ''' Function without a Return and yields the default False.
    ''' </summary>
    Private Function Guardar(nombreArchivo As String, infoArchivo As String, tipoArchivo As TipoArchivo, Optional EsCFDICancelado As Boolean = False, Optional addendaxml As String = "", Optional version As String = "") As Boolean
        Try
            Select Case version
                Case "3.3"
                    Return Guardar(nombreArchivo, System.Text.Encoding.UTF8.GetBytes(infoArchivo), tipoArchivo, EsCFDICancelado, System.Text.Encoding.UTF8.GetBytes(addendaxml))
                Case "4.0"
                    Return Guardar40(nombreArchivo, System.Text.Encoding.UTF8.GetBytes(infoArchivo), tipoArchivo, EsCFDICancelado, System.Text.Encoding.UTF8.GetBytes(addendaxml))
                Case Else
            End Select

        Catch ex As Exception
            MostrarMensaje("No fue posible guardar el archivo. Error: " & ex.Message)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Builds the work list from grid rows whose "CheckBox" cell is true, taking the UUID and
    ''' whether Estado reads exactly "Vigente". It reads grid rows, so the workers call it through
    ''' Invoke.
    ''' </summary>
    Private Function ObtenerUUIDsSeleccionados() As List(Of Registro)
        Dim registros As New List(Of Registro)
        For Each row In gridRegistros.GetRows
            If (CBool(row.Cells("CheckBox").Value)) Then
                registros.Add(New Registro With {.UUID = row.Cells("UUID").Text, .Estatus = If(row.Cells("Estado").Text.Equals("Vigente"), True, False)})
            End If
        Next
        Return registros
    End Function

    ''' <summary>
    ''' Parses the bytes into an XmlDocument with XmlResolver set to Nothing, so no external DTDs or
    ''' entities are fetched, and returns the name ObtenerNombreArchivo builds from the document and
    ''' UUID. Invalid XML throws to the caller's catch.
    ''' </summary>
    Private Function GenerarNombreArchivoDesdeXML(infoArchivo() As Byte, UUID As String) As String
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing

        Using ms As New MemoryStream(infoArchivo)
            doc.Load(ms)
        End Using

        Return ObtenerNombreArchivo(doc, UUID)
    End Function

    ''' <summary>
    ''' Creates the five default output folders at startup; errors are shown as messages and do not
    ''' stop startup.
    ''' </summary>
    Private Sub InitFolders()
        Try
            If (Directory.Exists(PDFDir) = False) Then
                Directory.CreateDirectory(PDFDir)
            End If

            If (Directory.Exists(XMLDir) = False) Then
                Directory.CreateDirectory(XMLDir)
            End If

            If (Directory.Exists(AcuseDir) = False) Then
                Directory.CreateDirectory(AcuseDir)
            End If

            If (Directory.Exists(CancelacionDir) = False) Then
                Directory.CreateDirectory(CancelacionDir)
            End If

            If (Directory.Exists(ReporteDir) = False) Then
                Directory.CreateDirectory(ReporteDir)
            End If
        Catch ex As Exception
            MostrarMensaje(ex.Message)
        End Try
    End Sub

#End Region

#Region "Menu Principal"

    ''' <summary>
    ''' Opens the settings dialog; Guardar and Guardar40 read the routes saved there through
    ''' LeerEntradaConfig on every save.
    ''' </summary>
    Private Sub tsmiConfigurarRuta_Click(sender As Object, e As EventArgs) Handles tsmiConfigurarRuta.Click
        Using oForm = New frmConfig
            oForm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Collects the checked rows on the UI thread and passes them as the worker argument. Maximum
    ''' is the count plus 5 to cover the initial ReportProgress(5).
    ''' </summary>
    Private Sub tsmiReporteConceptosFacturados_Click(sender As Object, e As EventArgs) Handles tsmiReporteConceptosFacturados.Click

        If Not bgwReporte.IsBusy Then
            lblStatus.Text = "Generando reporte."
            gridRegistros.Enabled = False
            pnlFiltrado.Enabled = False
            ssbtnCancelar.Enabled = True
            Dim registros As List(Of Registro) = ObtenerUUIDsSeleccionados()
            pbStatus.Maximum = registros.Count + 5
            bgwReporte.RunWorkerAsync(registros)
        End If
    End Sub

    ''' <summary>
    ''' The download buttons and the report menu follow whether the last listing returned any rows.
    ''' </summary>
    Private Sub HabilitarBotones(valor As Boolean)
        btnXML.Enabled = valor
        btnPDF.Enabled = valor
        btnAcuseEnvio.Enabled = valor
        btnAcuseCancelacion.Enabled = valor
        tsmReportes.Enabled = valor
    End Sub

#End Region

    ''' <summary>
    ''' One checked grid row: the UUID to request and Estatus, which is True only when the row's
    ''' Estado is "Vigente".
    ''' </summary>
    Private Class Registro
        Public Property Estatus As Boolean
        Public Property UUID As String
    End Class

End Class
