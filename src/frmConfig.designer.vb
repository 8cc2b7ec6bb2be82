<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfig
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfig))
        Me.lblExcel = New System.Windows.Forms.Label()
        Me.lblPdf = New System.Windows.Forms.Label()
        Me.lblAcuseEnvio = New System.Windows.Forms.Label()
        Me.lblAcuseCancelacion = New System.Windows.Forms.Label()
        Me.lblReporte = New System.Windows.Forms.Label()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.pbIcono = New System.Windows.Forms.PictureBox()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.pbTextoLogo = New System.Windows.Forms.PictureBox()
        Me.txtReporte = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtAcuseCancelacion = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtAcuseEnvio = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnSave = New Janus.Windows.EditControls.UIButton()
        Me.txtPdf = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtXML = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.msConfig = New System.Windows.Forms.MenuStrip()
        Me.ConfiguraciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValoresPorDefectoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.pbIcono, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbTextoLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.msConfig.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblExcel
        '
        Me.lblExcel.AutoSize = True
        Me.lblExcel.BackColor = System.Drawing.Color.Transparent
        Me.lblExcel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExcel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.lblExcel.Location = New System.Drawing.Point(44, 132)
        Me.lblExcel.Name = "lblExcel"
        Me.lblExcel.Size = New System.Drawing.Size(242, 17)
        Me.lblExcel.TabIndex = 4
        Me.lblExcel.Text = "Guardar los archivos XML en la carpeta:"
        '
        'lblPdf
        '
        Me.lblPdf.AutoSize = True
        Me.lblPdf.BackColor = System.Drawing.Color.Transparent
        Me.lblPdf.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPdf.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.lblPdf.Location = New System.Drawing.Point(44, 184)
        Me.lblPdf.Name = "lblPdf"
        Me.lblPdf.Size = New System.Drawing.Size(238, 17)
        Me.lblPdf.TabIndex = 6
        Me.lblPdf.Text = "Guardar los archivos PDF en la carpeta:"
        '
        'lblAcuseEnvio
        '
        Me.lblAcuseEnvio.AutoSize = True
        Me.lblAcuseEnvio.BackColor = System.Drawing.Color.Transparent
        Me.lblAcuseEnvio.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcuseEnvio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.lblAcuseEnvio.Location = New System.Drawing.Point(44, 236)
        Me.lblAcuseEnvio.Name = "lblAcuseEnvio"
        Me.lblAcuseEnvio.Size = New System.Drawing.Size(335, 17)
        Me.lblAcuseEnvio.TabIndex = 12
        Me.lblAcuseEnvio.Text = "Guardar los archivos acuse de envío (xml) en la carpeta:"
        '
        'lblAcuseCancelacion
        '
        Me.lblAcuseCancelacion.AutoSize = True
        Me.lblAcuseCancelacion.BackColor = System.Drawing.Color.Transparent
        Me.lblAcuseCancelacion.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcuseCancelacion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.lblAcuseCancelacion.Location = New System.Drawing.Point(44, 288)
        Me.lblAcuseCancelacion.Name = "lblAcuseCancelacion"
        Me.lblAcuseCancelacion.Size = New System.Drawing.Size(371, 17)
        Me.lblAcuseCancelacion.TabIndex = 14
        Me.lblAcuseCancelacion.Text = "Guardar los archivos acuse de cancelación (xml) en la carpeta:"
        '
        'lblReporte
        '
        Me.lblReporte.AutoSize = True
        Me.lblReporte.BackColor = System.Drawing.Color.Transparent
        Me.lblReporte.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReporte.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.lblReporte.Location = New System.Drawing.Point(44, 340)
        Me.lblReporte.Name = "lblReporte"
        Me.lblReporte.Size = New System.Drawing.Size(214, 17)
        Me.lblReporte.TabIndex = 16
        Me.lblReporte.Text = "Guardar los reportes en la carpeta:"
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitulo.Font = New System.Drawing.Font("Segoe UI", 14.25!, CType(((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) _
                Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(143, Byte), Integer))
        Me.lblTitulo.Location = New System.Drawing.Point(68, 101)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(137, 25)
        Me.lblTitulo.TabIndex = 21
        Me.lblTitulo.Text = "Configuración"
        '
        'pbIcono
        '
        Me.pbIcono.BackColor = System.Drawing.Color.Transparent
        Me.pbIcono.Location = New System.Drawing.Point(44, 100)
        Me.pbIcono.Name = "pbIcono"
        Me.pbIcono.Size = New System.Drawing.Size(26, 26)
        Me.pbIcono.TabIndex = 22
        Me.pbIcono.TabStop = False
        '
        'pbLogo
        '
        Me.pbLogo.BackColor = System.Drawing.Color.Transparent
        Me.pbLogo.Location = New System.Drawing.Point(292, 32)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(170, 50)
        Me.pbLogo.TabIndex = 20
        Me.pbLogo.TabStop = False
        '
        'pbTextoLogo
        '
        Me.pbTextoLogo.BackColor = System.Drawing.Color.Transparent
        Me.pbTextoLogo.Location = New System.Drawing.Point(44, 32)
        Me.pbTextoLogo.Name = "pbTextoLogo"
        Me.pbTextoLogo.Size = New System.Drawing.Size(160, 50)
        Me.pbTextoLogo.TabIndex = 19
        Me.pbTextoLogo.TabStop = False
        '
        'txtReporte
        '
        Me.txtReporte.ButtonImage = CType(resources.GetObject("txtReporte.ButtonImage"), System.Drawing.Image)
        Me.txtReporte.ButtonImageSize = New System.Drawing.Size(16, 16)
        Me.txtReporte.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Image
        Me.txtReporte.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtReporte.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReporte.ForeColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.txtReporte.Location = New System.Drawing.Point(44, 360)
        Me.txtReporte.MaxLength = 255
        Me.txtReporte.Name = "txtReporte"
        Me.txtReporte.ReadOnly = True
        Me.txtReporte.Size = New System.Drawing.Size(416, 25)
        Me.txtReporte.TabIndex = 15
        '
        'txtAcuseCancelacion
        '
        Me.txtAcuseCancelacion.ButtonImage = CType(resources.GetObject("txtAcuseCancelacion.ButtonImage"), System.Drawing.Image)
        Me.txtAcuseCancelacion.ButtonImageSize = New System.Drawing.Size(16, 16)
        Me.txtAcuseCancelacion.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Image
        Me.txtAcuseCancelacion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtAcuseCancelacion.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAcuseCancelacion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.txtAcuseCancelacion.Location = New System.Drawing.Point(44, 308)
        Me.txtAcuseCancelacion.MaxLength = 255
        Me.txtAcuseCancelacion.Name = "txtAcuseCancelacion"
        Me.txtAcuseCancelacion.ReadOnly = True
        Me.txtAcuseCancelacion.Size = New System.Drawing.Size(416, 25)
        Me.txtAcuseCancelacion.TabIndex = 13
        '
        'txtAcuseEnvio
        '
        Me.txtAcuseEnvio.ButtonImage = CType(resources.GetObject("txtAcuseEnvio.ButtonImage"), System.Drawing.Image)
        Me.txtAcuseEnvio.ButtonImageSize = New System.Drawing.Size(16, 16)
        Me.txtAcuseEnvio.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Image
        Me.txtAcuseEnvio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtAcuseEnvio.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAcuseEnvio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.txtAcuseEnvio.Location = New System.Drawing.Point(44, 256)
        Me.txtAcuseEnvio.MaxLength = 255
        Me.txtAcuseEnvio.Name = "txtAcuseEnvio"
        Me.txtAcuseEnvio.ReadOnly = True
        Me.txtAcuseEnvio.Size = New System.Drawing.Size(416, 25)
        Me.txtAcuseEnvio.TabIndex = 11
        '
        'btnSave
        '
        Me.btnSave.ActiveFormatStyle.BackgroundImageDrawMode = Janus.Windows.UI.BackgroundImageDrawMode.Tile
        Me.btnSave.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.btnSave.BackColor = System.Drawing.Color.Transparent
        Me.btnSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSave.FlatBorderColor = System.Drawing.Color.Transparent
        Me.btnSave.Font = New System.Drawing.Font("Segoe UI Black", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ImageSize = New System.Drawing.Size(32, 32)
        Me.btnSave.Location = New System.Drawing.Point(196, 408)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(136, 36)
        Me.btnSave.StateStyles.DisabledFormatStyle.BackColor = System.Drawing.Color.White
        Me.btnSave.StateStyles.DisabledFormatStyle.BackColorAlphaMode = Janus.Windows.UI.AlphaMode.Opaque
        Me.btnSave.StateStyles.DisabledFormatStyle.ForeColor = System.Drawing.Color.White
        Me.btnSave.StateStyles.DisabledFormatStyle.ForeColorAlphaMode = Janus.Windows.UI.AlphaMode.Opaque
        Me.btnSave.StateStyles.FormatStyle.BackColorAlphaMode = Janus.Windows.UI.AlphaMode.Opaque
        Me.btnSave.StateStyles.FormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.None
        Me.btnSave.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.White
        Me.btnSave.StateStyles.FormatStyle.ForeColorAlphaMode = Janus.Windows.UI.AlphaMode.Semitransparent
        Me.btnSave.StateStyles.HotFormatStyle.BackColorAlphaMode = Janus.Windows.UI.AlphaMode.Opaque
        Me.btnSave.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.White
        Me.btnSave.StateStyles.HotFormatStyle.ForeColorAlphaMode = Janus.Windows.UI.AlphaMode.Semitransparent
        Me.btnSave.StateStyles.PressedFormatStyle.BackColorAlphaMode = Janus.Windows.UI.AlphaMode.Opaque
        Me.btnSave.StateStyles.PressedFormatStyle.ForeColor = System.Drawing.Color.White
        Me.btnSave.StateStyles.PressedFormatStyle.ForeColorAlphaMode = Janus.Windows.UI.AlphaMode.Semitransparent
        Me.btnSave.StateStyles.SelectedFormatStyle.BackColorAlphaMode = Janus.Windows.UI.AlphaMode.Opaque
        Me.btnSave.StateStyles.SelectedFormatStyle.ForeColor = System.Drawing.Color.White
        Me.btnSave.StateStyles.SelectedFormatStyle.ForeColorAlphaMode = Janus.Windows.UI.AlphaMode.Semitransparent
        Me.btnSave.TabIndex = 9
        Me.btnSave.Tag = ""
        Me.btnSave.Text = "Guardar"
        Me.btnSave.UseThemes = False
        '
        'txtPdf
        '
        Me.txtPdf.ButtonImage = CType(resources.GetObject("txtPdf.ButtonImage"), System.Drawing.Image)
        Me.txtPdf.ButtonImageSize = New System.Drawing.Size(16, 16)
        Me.txtPdf.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Image
        Me.txtPdf.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtPdf.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPdf.ForeColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.txtPdf.Location = New System.Drawing.Point(44, 204)
        Me.txtPdf.MaxLength = 255
        Me.txtPdf.Name = "txtPdf"
        Me.txtPdf.ReadOnly = True
        Me.txtPdf.Size = New System.Drawing.Size(416, 25)
        Me.txtPdf.TabIndex = 7
        '
        'txtXML
        '
        Me.txtXML.ButtonImage = CType(resources.GetObject("txtXML.ButtonImage"), System.Drawing.Image)
        Me.txtXML.ButtonImageSize = New System.Drawing.Size(16, 16)
        Me.txtXML.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Image
        Me.txtXML.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtXML.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtXML.ForeColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.txtXML.Location = New System.Drawing.Point(44, 152)
        Me.txtXML.MaxLength = 255
        Me.txtXML.Name = "txtXML"
        Me.txtXML.ReadOnly = True
        Me.txtXML.Size = New System.Drawing.Size(416, 25)
        Me.txtXML.TabIndex = 6
        '
        'msConfig
        '
        Me.msConfig.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfiguraciónToolStripMenuItem})
        Me.msConfig.Location = New System.Drawing.Point(0, 0)
        Me.msConfig.Name = "msConfig"
        Me.msConfig.Size = New System.Drawing.Size(494, 24)
        Me.msConfig.TabIndex = 23
        Me.msConfig.Text = "MenuStrip1"
        '
        'ConfiguraciónToolStripMenuItem
        '
        Me.ConfiguraciónToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ValoresPorDefectoToolStripMenuItem})
        Me.ConfiguraciónToolStripMenuItem.Name = "ConfiguraciónToolStripMenuItem"
        Me.ConfiguraciónToolStripMenuItem.Size = New System.Drawing.Size(95, 20)
        Me.ConfiguraciónToolStripMenuItem.Text = "Configuración"
        '
        'ValoresPorDefectoToolStripMenuItem
        '
        Me.ValoresPorDefectoToolStripMenuItem.Name = "ValoresPorDefectoToolStripMenuItem"
        Me.ValoresPorDefectoToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ValoresPorDefectoToolStripMenuItem.Text = "Valores por defecto"
        '
        'frmConfig
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.GhostWhite
        Me.ClientSize = New System.Drawing.Size(494, 466)
        Me.Controls.Add(Me.pbIcono)
        Me.Controls.Add(Me.lblTitulo)
        Me.Controls.Add(Me.pbLogo)
        Me.Controls.Add(Me.pbTextoLogo)
        Me.Controls.Add(Me.lblReporte)
        Me.Controls.Add(Me.txtReporte)
        Me.Controls.Add(Me.lblAcuseCancelacion)
        Me.Controls.Add(Me.txtAcuseCancelacion)
        Me.Controls.Add(Me.lblAcuseEnvio)
        Me.Controls.Add(Me.txtAcuseEnvio)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtPdf)
        Me.Controls.Add(Me.lblPdf)
        Me.Controls.Add(Me.txtXML)
        Me.Controls.Add(Me.lblExcel)
        Me.Controls.Add(Me.msConfig)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.msConfig
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configuración"
        CType(Me.pbIcono, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbTextoLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.msConfig.ResumeLayout(False)
        Me.msConfig.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtXML As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblExcel As System.Windows.Forms.Label
    Friend WithEvents txtPdf As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblPdf As System.Windows.Forms.Label
    Friend WithEvents txtAcuseEnvio As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblAcuseEnvio As System.Windows.Forms.Label
    Friend WithEvents lblAcuseCancelacion As System.Windows.Forms.Label
    Friend WithEvents txtAcuseCancelacion As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblReporte As System.Windows.Forms.Label
    Friend WithEvents txtReporte As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents pbTextoLogo As System.Windows.Forms.PictureBox
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Private WithEvents btnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents pbIcono As System.Windows.Forms.PictureBox
    Friend WithEvents msConfig As System.Windows.Forms.MenuStrip
    Friend WithEvents ConfiguraciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValoresPorDefectoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
