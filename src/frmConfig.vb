''' <summary>
''' Lets the user choose and save the folders for five kinds of output: XML, PDF, send
''' acknowledgements, cancellation acknowledgements and reports. On load, the form applies one of
''' four branding sets chosen by the Marca value. It then fills the five text boxes from
''' configuration entries through LeerEntradaConfig. Each text box's button opens a folder dialog
''' that rewrites only that box. Save writes all five boxes back with AgregarEntradaConfig, under
''' the same key names used by Load. The reset menu item empties those keys and restarts the
''' application, so the next Load reads empty paths.
''' </summary>
Public Class frmConfig
    '************************************************************************************************
    '*  Name    :   Evento Load                                                                    **
    '*  Date    :   29-Oct-2017                                                                      *
    '*  Comments:   Aplicamos la imagen de la marca y leemos desde la configuración las rutas       *
    '*              de guardado                                                                      *
    '*************************************************************************************************
    Private Sub frmConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Marca selects one of four branding sets. Any other value matches no Case, so the
        ' designer's icon, images and colours stay unchanged, and only the saved paths below are
        ' loaded.
        Select Case Marca

            Case "FL"

                ' This branch swaps the images only. It leaves the form icon and the title label
                ' styling as designed.
                Me.BackgroundImage = My.Resources.backgroundConfigFL
                pbTextoLogo.Image = My.Resources.textoLogoFL
                pbLogo.Image = My.Resources.LogoFL
                pbIcono.Image = My.Resources.icoConfig
                btnSave.BackgroundImage = My.Resources.fondoBotonFL

            Case "FD"

                Me.Icon = My.Resources.icoConfigFD_ICO
                Me.BackgroundImage = My.Resources.backgroundConfigLoginFD
                pbTextoLogo.Image = My.Resources.textoLogoFD
                pbLogo.Image = My.Resources.LogoFD
                pbIcono.Image = My.Resources.icoConfigFD
                btnSave.BackgroundImage = My.Resources.fondoBotonFD
                lblTitulo.ForeColor = Color.FromArgb(0, 36, 76)
                ' Building a new Font from the existing one keeps its family and size and changes
                ' only the style to bold.
                lblTitulo.Font = New Font(lblTitulo.Font, FontStyle.Bold)

            Case "FY"

                Me.Icon = My.Resources.icoConfigFY_ICO
                Me.BackgroundImage = My.Resources.backgroundConfigFY
                pbTextoLogo.Image = My.Resources.textoLogoFY
                pbLogo.Image = My.Resources.LogoFY
                pbIcono.Image = My.Resources.icoConfigFY
                btnSave.BackgroundImage = My.Resources.fondoBotonFY
                ' The text colour is set for the normal, hover and pressed states, so the button
                ' text stays black in all three.
                btnSave.StateStyles.FormatStyle.ForeColor = Color.Black
                btnSave.StateStyles.HotFormatStyle.ForeColor = Color.Black
                btnSave.StateStyles.PressedFormatStyle.ForeColor = Color.Black

                ' Me.Controls holds only the form's direct children. Controls nested inside
                ' containers keep their own colour.
                For Each ctrl As Control In Me.Controls
                    ctrl.ForeColor = Color.Black
                Next

            Case "FI"

                Me.Icon = My.Resources.icoConfigFI_ICO
                Me.BackgroundImage = My.Resources.backgroundConfigLoginFI
                pbTextoLogo.Image = My.Resources.textoLogoFI
                pbLogo.Image = My.Resources.LogoFI
                pbIcono.Image = My.Resources.icoConfigFI
                btnSave.BackgroundImage = My.Resources.fondoBotonFI

                For Each ctrl As Control In Me.Controls
                    ctrl.ForeColor = Color.FromArgb(96, 96, 96)
                Next

                ' This runs after the loop, which also greyed the title. Moving these two lines
                ' above the loop would leave the title grey instead of bold red.
                lblTitulo.Font = New Font(lblTitulo.Font, FontStyle.Bold)
                lblTitulo.ForeColor = Color.FromArgb(218, 1, 0)

        End Select
        ' The five reads run in order inside one Try. If one throws, the boxes after it keep their
        ' designer text, and only the error message is shown.
        Try
            'Rutas de guardado archivo XML
            txtXML.Text = LeerEntradaConfig("RutaXML")
            'Rutas de guardado archivo PDF
            txtPdf.Text = LeerEntradaConfig("RutaPDF")
            'Rutas de guardado archivo acuse envio
            txtAcuseEnvio.Text = LeerEntradaConfig("RutaAcuseEnvio")
            'Rutas de guardado archivo acuse cancelacion
            txtAcuseCancelacion.Text = LeerEntradaConfig("RutaAcuseCancelacion")
            'Rutas de guardado archivo reportes consulta
            txtReporte.Text = LeerEntradaConfig("RutaReporte")

        Catch ex As Exception
            MostrarMensaje(ex.Message)
        End Try
    End Sub

    '**************************************************************************
    '*  Name    :   txtXml_ButtonClick                                         *
    '*  Date    :   23-Oct-2017                                                  *
    '*  Comments:   Al presionar el boton del texbox XML se  activa el         *
    '*              evento button click                                        *
    '***********************************************************************
    Private Sub txtXml_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtXML.ButtonClick
        Try
            ' Using disposes the dialog on every exit, including when the user cancels it.
            Using folder As New FolderBrowserDialog
                With folder
                    ' Browsing starts at the computer level so any drive can be chosen. The
                    ' new-folder button lets the user create the target folder from inside the
                    ' dialog.
                    .RootFolder = System.Environment.SpecialFolder.MyComputer
                    .ShowNewFolderButton = True
                    If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        ' The text changes only on OK, so cancelling keeps the previous path. A
                        ' backslash is appended, so the stored value ends with a separator.
                        Me.txtXML.Text = .SelectedPath & "\"
                    End If
                End With
            End Using
        Catch ex As Exception
            ' An error while opening the dialog is reported in a message instead of leaving the
            ' handler.
            MostrarMensaje(ex.Message)
        End Try
    End Sub

    '**************************************************************************
    '*  Name    :   txtPDF_ButtonClic                                          *
    '*  Date    :   23-Oct-2017                                                  *
    '*  Comments:   Al presionar el boton de seleccionar carpeta activa el    * 
    '*              evento button click                                        *
    '***********************************************************************
    Private Sub txtPDF_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtPdf.ButtonClick
        ' These are the same folder-picking steps as the XML box, with the result written to the
        ' PDF box.
        Using folder As New FolderBrowserDialog
            With folder
                .RootFolder = System.Environment.SpecialFolder.MyComputer
                .ShowNewFolderButton = True
                If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Me.txtPdf.Text = .SelectedPath & "\"
                End If
            End With
        End Using
    End Sub

    '**************************************************************************
    '*  Name    :   txtAcuseEnvio_ButtonClick                                  *
    '*  Date    :   23-Oct-2017                                                  *
    '*  Comments:   Al presionar el boton de seleccionar la carpeta activa    * 
    '*              el evento Buttonclick                                      *
    '***********************************************************************
    Private Sub txtAcuseEnvio_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtAcuseEnvio.ButtonClick
        ' These are the same folder-picking steps, with the result written to the
        ' send-acknowledgement box.
        Using folder As New FolderBrowserDialog
            With folder
                .RootFolder = System.Environment.SpecialFolder.MyComputer
                .ShowNewFolderButton = True
                If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Me.txtAcuseEnvio.Text = .SelectedPath & "\"
                End If
            End With
        End Using
    End Sub

    '************************************************************************************
    '*  Name    :   txtAcuseCanacelacion_ButtonClick                                      *
    '*  Date    :   23-Oct-2017                                                           *
    '*  Comments:   Al presionar el boton de seleccion de carpeta se activa el evento     *
    '*               Buttonclick                                                          *
    '*************************************************************************************
    Private Sub txtAcuseCancelacion_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtAcuseCancelacion.ButtonClick
        ' These are the same folder-picking steps, with the result written to the
        ' cancellation-acknowledgement box.
        Using folder As New FolderBrowserDialog
            With folder
                .RootFolder = System.Environment.SpecialFolder.MyComputer
                .ShowNewFolderButton = True
                If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Me.txtAcuseCancelacion.Text = .SelectedPath & "\"
                End If
            End With
        End Using
    End Sub

    '***********************************************************************************
    '*  Name    :   txtReporte_ButtonClick                                               *
    '*  Date    :   23-Oct-2017                                                          *
    '*  Comments:   Al presionar el boton de seleccionar la carpet se activa el evento   *
    '*               Buttonclick                                                         *
    '**********************************************************************************
    Private Sub txtReporte_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtReporte.ButtonClick
        ' These are the same folder-picking steps, with the result written to the report box.
        Using folder As New FolderBrowserDialog
            With folder
                .RootFolder = System.Environment.SpecialFolder.MyComputer
                .ShowNewFolderButton = True
                If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Me.txtReporte.Text = .SelectedPath & "\"
                End If
            End With
        End Using
    End Sub

    '************************************************************************************
    '*  Name    :   btnsave_click                                                     *
    '*  Date    :   23-Oct-2017                                                           *
    '*  Comments:   Evento para guardar en el  archivo para consrvar las entradas         *
    '*              de las rutas de seleccion                                             *
    '*************************************************************************************
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The boxes are saved exactly as shown, typed text included, with no check that the
        ' folders exist. The keys must match the names read in Load, or the saved paths will not
        ' come back on the next start.
        Try
            ' Each write is separate. If one throws, the keys before it are already updated, the
            ' keys after it keep their old values, and the success message is skipped.
            AgregarEntradaConfig("RutaXML", txtXML.Text)
            AgregarEntradaConfig("RutaPDF", txtPdf.Text)
            AgregarEntradaConfig("RutaAcuseEnvio", txtAcuseEnvio.Text)
            AgregarEntradaConfig("RutaAcuseCancelacion", txtAcuseCancelacion.Text)
            AgregarEntradaConfig("RutaReporte", txtReporte.Text)
            ' This message is reached only after all five writes have returned without an
            ' exception.
            MostrarMensaje("Configuración guardada correctamente.")
        Catch ex As Exception
            MostrarMensaje(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Resets all five path entries to empty strings and restarts the application, so the form and
    ''' the rest of the program start again from the emptied configuration.
    ''' </summary>
    Private Sub ValoresPorDefectoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValoresPorDefectoToolStripMenuItem.Click
        Try
            ' This writes the same five keys as Save, in the same order. A failure partway leaves
            ' the earlier keys empty and the later ones unchanged.
            AgregarEntradaConfig("RutaXML", String.Empty)
            AgregarEntradaConfig("RutaPDF", String.Empty)
            AgregarEntradaConfig("RutaAcuseEnvio", String.Empty)
            AgregarEntradaConfig("RutaAcuseCancelacion", String.Empty)
            AgregarEntradaConfig("RutaReporte", String.Empty)
            MostrarMensaje("Configuración restablecida por defecto, se reiniciará la aplicación.")
            ' Setting DialogResult closes the form when it was shown as a dialog and reports OK to
            ' the code that opened it.
            DialogResult = Windows.Forms.DialogResult.OK
            ' The restart is reached only when every write and the message have completed. Any
            ' exception jumps to the Catch, and the current instance keeps running.
            Application.Restart()

        Catch ex As Exception
            MostrarMensaje(ex.Message)
        End Try
    End Sub
End Class
