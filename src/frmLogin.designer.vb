<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.txtRFC = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblRFC = New System.Windows.Forms.Label()
        Me.txtCuenta = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblCuenta = New System.Windows.Forms.Label()
        Me.btnLogin = New Janus.Windows.EditControls.UIButton()
        Me.txtPassword = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblContrasena = New System.Windows.Forms.Label()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.pbIcono = New System.Windows.Forms.PictureBox()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.pbTextoLogo = New System.Windows.Forms.PictureBox()
        CType(Me.pbIcono, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbTextoLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtRFC
        '
        Me.txtRFC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRFC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtRFC.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txtRFC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.txtRFC.Location = New System.Drawing.Point(196, 128)
        Me.txtRFC.MaxLength = 13
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.Size = New System.Drawing.Size(144, 26)
        Me.txtRFC.TabIndex = 121
        '
        'lblRFC
        '
        Me.lblRFC.AutoSize = True
        Me.lblRFC.BackColor = System.Drawing.Color.Transparent
        Me.lblRFC.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblRFC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.lblRFC.Location = New System.Drawing.Point(100, 134)
        Me.lblRFC.Name = "lblRFC"
        Me.lblRFC.Size = New System.Drawing.Size(35, 20)
        Me.lblRFC.TabIndex = 122
        Me.lblRFC.Text = "RFC"
        '
        'txtCuenta
        '
        Me.txtCuenta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCuenta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtCuenta.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txtCuenta.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.txtCuenta.Location = New System.Drawing.Point(196, 168)
        Me.txtCuenta.MaxLength = 50
        Me.txtCuenta.Name = "txtCuenta"
        Me.txtCuenta.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtCuenta.Size = New System.Drawing.Size(144, 26)
        Me.txtCuenta.TabIndex = 123
        '
        'lblCuenta
        '
        Me.lblCuenta.AutoSize = True
        Me.lblCuenta.BackColor = System.Drawing.Color.Transparent
        Me.lblCuenta.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblCuenta.ForeColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.lblCuenta.Location = New System.Drawing.Point(100, 174)
        Me.lblCuenta.Name = "lblCuenta"
        Me.lblCuenta.Size = New System.Drawing.Size(57, 20)
        Me.lblCuenta.TabIndex = 124
        Me.lblCuenta.Text = "Cuenta"
        '
        'btnLogin
        '
        Me.btnLogin.ActiveFormatStyle.ForeColor = System.Drawing.Color.White
        Me.btnLogin.ActiveFormatStyle.ForeColorAlphaMode = Janus.Windows.UI.AlphaMode.Opaque
        Me.btnLogin.Appearance = Janus.Windows.UI.Appearance.Office3D
        Me.btnLogin.BackColor = System.Drawing.Color.Transparent
        Me.btnLogin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnLogin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLogin.Font = New System.Drawing.Font("Segoe UI Black", 12.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.btnLogin.ImageSize = New System.Drawing.Size(32, 32)
        Me.btnLogin.Location = New System.Drawing.Point(156, 256)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(136, 36)
        Me.btnLogin.StateStyles.DisabledFormatStyle.BackColor = System.Drawing.Color.White
        Me.btnLogin.StateStyles.DisabledFormatStyle.BackColorAlphaMode = Janus.Windows.UI.AlphaMode.Transparent
        Me.btnLogin.StateStyles.DisabledFormatStyle.ForeColor = System.Drawing.Color.White
        Me.btnLogin.StateStyles.DisabledFormatStyle.ForeColorAlphaMode = Janus.Windows.UI.AlphaMode.Opaque
        Me.btnLogin.StateStyles.FormatStyle.BackColorAlphaMode = Janus.Windows.UI.AlphaMode.Transparent
        Me.btnLogin.StateStyles.FormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.ForwardDiagonal
        Me.btnLogin.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.White
        Me.btnLogin.StateStyles.FormatStyle.ForeColorAlphaMode = Janus.Windows.UI.AlphaMode.Opaque
        Me.btnLogin.StateStyles.HotFormatStyle.BackColorAlphaMode = Janus.Windows.UI.AlphaMode.Transparent
        Me.btnLogin.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.White
        Me.btnLogin.StateStyles.HotFormatStyle.ForeColorAlphaMode = Janus.Windows.UI.AlphaMode.Opaque
        Me.btnLogin.StateStyles.PressedFormatStyle.BackColorAlphaMode = Janus.Windows.UI.AlphaMode.Transparent
        Me.btnLogin.StateStyles.PressedFormatStyle.ForeColor = System.Drawing.Color.White
        Me.btnLogin.StateStyles.PressedFormatStyle.ForeColorAlphaMode = Janus.Windows.UI.AlphaMode.Opaque
        Me.btnLogin.StateStyles.SelectedFormatStyle.BackColorAlphaMode = Janus.Windows.UI.AlphaMode.Transparent
        Me.btnLogin.StateStyles.SelectedFormatStyle.ForeColor = System.Drawing.Color.White
        Me.btnLogin.StateStyles.SelectedFormatStyle.ForeColorAlphaMode = Janus.Windows.UI.AlphaMode.Opaque
        Me.btnLogin.TabIndex = 125
        Me.btnLogin.Text = "Acceder"
        Me.btnLogin.UseThemes = False
        '
        'txtPassword
        '
        Me.txtPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtPassword.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txtPassword.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.txtPassword.Location = New System.Drawing.Point(196, 208)
        Me.txtPassword.MaxLength = 50
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(144, 26)
        Me.txtPassword.TabIndex = 126
        '
        'lblContrasena
        '
        Me.lblContrasena.AutoSize = True
        Me.lblContrasena.BackColor = System.Drawing.Color.Transparent
        Me.lblContrasena.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblContrasena.ForeColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.lblContrasena.Location = New System.Drawing.Point(100, 214)
        Me.lblContrasena.Name = "lblContrasena"
        Me.lblContrasena.Size = New System.Drawing.Size(86, 20)
        Me.lblContrasena.TabIndex = 127
        Me.lblContrasena.Text = "Contraseña"
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitulo.Font = New System.Drawing.Font("Segoe UI", 15.75!, CType(((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) _
            Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(143, Byte), Integer))
        Me.lblTitulo.Location = New System.Drawing.Point(128, 88)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(124, 30)
        Me.lblTitulo.TabIndex = 130
        Me.lblTitulo.Text = "Bienvenido"
        '
        'pbIcono
        '
        Me.pbIcono.BackColor = System.Drawing.Color.Transparent
        Me.pbIcono.Location = New System.Drawing.Point(100, 88)
        Me.pbIcono.Name = "pbIcono"
        Me.pbIcono.Size = New System.Drawing.Size(26, 26)
        Me.pbIcono.TabIndex = 131
        Me.pbIcono.TabStop = False
        '
        'pbLogo
        '
        Me.pbLogo.BackColor = System.Drawing.Color.Transparent
        Me.pbLogo.Location = New System.Drawing.Point(260, 28)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(170, 60)
        Me.pbLogo.TabIndex = 129
        Me.pbLogo.TabStop = False
        '
        'pbTextoLogo
        '
        Me.pbTextoLogo.BackColor = System.Drawing.Color.Transparent
        Me.pbTextoLogo.Location = New System.Drawing.Point(44, 28)
        Me.pbTextoLogo.Name = "pbTextoLogo"
        Me.pbTextoLogo.Size = New System.Drawing.Size(160, 50)
        Me.pbTextoLogo.TabIndex = 128
        Me.pbTextoLogo.TabStop = False
        '
        'frmLogin
        '
        Me.AcceptButton = Me.btnLogin
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.GhostWhite
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(439, 321)
        Me.Controls.Add(Me.pbIcono)
        Me.Controls.Add(Me.lblTitulo)
        Me.Controls.Add(Me.pbLogo)
        Me.Controls.Add(Me.pbTextoLogo)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblContrasena)
        Me.Controls.Add(Me.btnLogin)
        Me.Controls.Add(Me.txtCuenta)
        Me.Controls.Add(Me.lblCuenta)
        Me.Controls.Add(Me.txtRFC)
        Me.Controls.Add(Me.lblRFC)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inicio de sesión"
        CType(Me.pbIcono, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbTextoLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtRFC As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblRFC As System.Windows.Forms.Label
    Friend WithEvents txtCuenta As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblCuenta As System.Windows.Forms.Label
    Friend WithEvents btnLogin As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtPassword As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblContrasena As System.Windows.Forms.Label
    Friend WithEvents pbIcono As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Friend WithEvents pbTextoLogo As System.Windows.Forms.PictureBox
End Class
