' Login dialog that restyles itself for the value of Utilities.Marca when it loads. When the
' button is clicked, it checks three text fields, sends the credentials to the remote service's
' ObtenerNumerosCreditos, and closes with DialogResult.OK only when the service reports success.
' Any validation, service or channel error is caught in the same handler and shown through
' Utilities.MostrarMensaje, and the dialog stays open for another try.
Imports CALNOFEN.DescargaDesk.srvCR

Public Class frmLogin
    ''' <summary>
    ''' Filled on each click before the service call, so after the dialog closes with OK the caller
    ''' can read the credentials that were accepted; after a failed attempt it still holds that
    ''' attempt's values.
    ''' </summary>
    Public Property oCredenciales As New srvCR.Credenciales
    Dim oRespuesta As New RespuestaValidacionRFCCR
    Private Sub frmLogin_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Each case swaps in its own resource images; any other value keeps the designer defaults,
        ' and the "FL" case changes no icon or text colours.
        Select Case Utilities.Marca
            Case "FL"
                Me.BackgroundImage = My.Resources.backgroundLoginFL
                pbTextoLogo.Image = My.Resources.textoLogoFL
                pbLogo.Image = My.Resources.LogoFL
                pbIcono.Image = My.Resources.icoLogin
                btnLogin.BackgroundImage = My.Resources.fondoBotonFL
            Case "FD"
                Me.Icon = My.Resources.icoLoginFD_ICO
                Me.BackgroundImage = My.Resources.backgroundConfigLoginFD
                pbTextoLogo.Image = My.Resources.textoLogoFD
                pbLogo.Image = My.Resources.LogoFD
                pbIcono.Image = My.Resources.icoLoginFD
                btnLogin.BackgroundImage = My.Resources.fondoBotonFD

                ' Me.Controls holds only the form's direct children, so controls nested inside
                ' containers keep their colour; lblTitulo is recoloured after this loop because
                ' the loop would otherwise overwrite it.
                For Each txt In Me.Controls
                    DirectCast(txt, Control).ForeColor = Color.FromArgb(96, 96, 96)
                Next
                lblTitulo.ForeColor = Color.FromArgb(0, 36, 76)
                Dim fntLabel = lblTitulo.Font
                ' Font objects are immutable, so a new one is built that copies family, size, unit
                ' and charset and changes only the style to bold.
                Dim fnt As New Drawing.Font(fntLabel.FontFamily, fntLabel.Size, Drawing.FontStyle.Bold, fntLabel.Unit, fntLabel.GdiCharSet, fntLabel.GdiVerticalFont)
                lblTitulo.Font = fnt
            Case "FY"
                Me.Icon = My.Resources.icoLoginFY_ICO
                Me.BackgroundImage = My.Resources.backgroundLoginFY
                pbTextoLogo.Image = My.Resources.textoLogoFY
                pbLogo.Image = My.Resources.LogoFY
                pbIcono.Image = My.Resources.icoLoginFY
                btnLogin.BackgroundImage = My.Resources.fondoBotonFY
                ' The button's text colour is set for the normal, hot, pressed and active states,
                ' so it stays black however the user interacts with it.
                btnLogin.StateStyles.FormatStyle.ForeColor = Color.Black
                btnLogin.StateStyles.HotFormatStyle.ForeColor = Color.Black
                btnLogin.StateStyles.PressedFormatStyle.ForeColor = Color.Black
                btnLogin.ActiveFormatStyle.ForeColor = Color.Black

                For Each txt In Me.Controls
                    DirectCast(txt, Control).ForeColor = Color.FromArgb(151, 151, 151)
                Next
                lblTitulo.ForeColor = Color.Black
            Case "FI"
                Me.Icon = My.Resources.icoLoginFI_ICO
                Me.BackgroundImage = My.Resources.backgroundConfigLoginFI
                pbTextoLogo.Image = My.Resources.textoLogoFI
                pbLogo.Image = My.Resources.LogoFI
                pbIcono.Image = My.Resources.icoLoginFI
                btnLogin.BackgroundImage = My.Resources.fondoBotonFI

                For Each txt In Me.Controls
                    DirectCast(txt, Control).ForeColor = Color.FromArgb(96, 96, 96)
                Next
                Dim fntLabel = lblTitulo.Font
                Dim fnt As New Drawing.Font(fntLabel.FontFamily, fntLabel.Size, Drawing.FontStyle.Bold, fntLabel.Unit, fntLabel.GdiCharSet, fntLabel.GdiVerticalFont)
                lblTitulo.Font = fnt
                lblTitulo.ForeColor = Color.FromArgb(218, 1, 0)
        End Select
    End Sub

    Private Sub btnLogin_Click(sender As System.Object, e As System.EventArgs) Handles btnLogin.Click
        Try
            ' Checks run in order and throw to the outer Catch, so only the first empty field is
            ' reported.
            If String.IsNullOrEmpty(txtRFC.Text) Then
                Throw New Exception("RFC es requerido.")
            End If
            If String.IsNullOrEmpty(txtCuenta.Text) Then
                Throw New Exception("Cuenta es requerido.")
            End If
            If String.IsNullOrEmpty(txtPassword.Text) Then
                Throw New Exception("Contraseña es requerido.")
            End If

            ' A new client is created on each click and released in the Finally block, whether the
            ' call succeeds or throws.
            Dim oProxy As New srvCR.ConexionRemotaClient()
            Try
                Dim oRespuesta As srvCR.RespuestaNumeroCreditosCR = Nothing
                With oProxy
                    With oCredenciales
                        ' RFC and account are upper-cased and trimmed, so " abc1 " is sent as
                        ' "ABC1"; the password is only trimmed and keeps its case.
                        .Usuario = txtRFC.Text.ToUpper().Trim()
                        .Cuenta = txtCuenta.Text.ToUpper().Trim()
                        .Password = txtPassword.Text.Trim()
                    End With
                End With
                oRespuesta = oProxy.ObtenerNumerosCreditos(oCredenciales)
                If Not oRespuesta.OperacionExitosa Then
                    ' The message joins the general and detailed errors with " - ", for example
                    ' "E1 - E2".
                    Throw New Exception(oRespuesta.ErrorGeneral & " - " & oRespuesta.ErrorDetallado)
                End If
            Finally
                ' A faulted WCF channel cannot be closed gracefully, so it is aborted instead.
                If oProxy.State = System.ServiceModel.CommunicationState.Faulted Then
                    oProxy.Abort()
                Else
                    oProxy.Close()
                End If
            End Try
            ' Reached only when no exception was thrown, after the Finally block has released the
            ' client.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Utilities.MostrarMensaje(ex.Message)
        End Try
    End Sub
End Class
