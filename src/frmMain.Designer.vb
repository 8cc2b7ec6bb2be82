<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.pnlFiltrado = New System.Windows.Forms.Panel()
        Me.btnPDF = New System.Windows.Forms.Button()
        Me.btnAcuseCancelacion = New System.Windows.Forms.Button()
        Me.btnAcuseEnvio = New System.Windows.Forms.Button()
        Me.btnXML = New System.Windows.Forms.Button()
        Me.gbFiltroFecha = New System.Windows.Forms.GroupBox()
        Me.cmbVersion = New Janus.Windows.EditControls.UIComboBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.ccFin = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.ccInicio = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.cmbSucursal = New Janus.Windows.EditControls.UIComboBox()
        Me.lblSucursal = New System.Windows.Forms.Label()
        Me.lblFin = New System.Windows.Forms.Label()
        Me.lblInicio = New System.Windows.Forms.Label()
        Me.msMain = New System.Windows.Forms.MenuStrip()
        Me.tsmReportes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiReporteConceptosFacturados = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmConfiguracion = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiConfigurarRuta = New System.Windows.Forms.ToolStripMenuItem()
        Me.gridRegistros = New Janus.Windows.GridEX.GridEX()
        Me.bgwRegistros = New System.ComponentModel.BackgroundWorker()
        Me.ssMain = New System.Windows.Forms.StatusStrip()
        Me.lblTotalRegistros = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblSpace = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblProgress = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pbStatus = New System.Windows.Forms.ToolStripProgressBar()
        Me.ssbtnCancelar = New System.Windows.Forms.ToolStripSplitButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwDescarga = New System.ComponentModel.BackgroundWorker()
        Me.bgwReporte = New System.ComponentModel.BackgroundWorker()
        Me.pnlFiltrado.SuspendLayout()
        Me.gbFiltroFecha.SuspendLayout()
        Me.msMain.SuspendLayout()
        CType(Me.gridRegistros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFiltrado
        '
        Me.pnlFiltrado.BackColor = System.Drawing.Color.Transparent
        Me.pnlFiltrado.Controls.Add(Me.btnPDF)
        Me.pnlFiltrado.Controls.Add(Me.btnAcuseCancelacion)
        Me.pnlFiltrado.Controls.Add(Me.btnAcuseEnvio)
        Me.pnlFiltrado.Controls.Add(Me.btnXML)
        Me.pnlFiltrado.Controls.Add(Me.gbFiltroFecha)
        Me.pnlFiltrado.Controls.Add(Me.msMain)
        Me.pnlFiltrado.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFiltrado.Location = New System.Drawing.Point(0, 0)
        Me.pnlFiltrado.Name = "pnlFiltrado"
        Me.pnlFiltrado.Size = New System.Drawing.Size(734, 147)
        Me.pnlFiltrado.TabIndex = 0
        '
        'btnPDF
        '
        Me.btnPDF.BackgroundImage = CType(resources.GetObject("btnPDF.BackgroundImage"), System.Drawing.Image)
        Me.btnPDF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPDF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPDF.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnPDF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(93, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.btnPDF.Image = CType(resources.GetObject("btnPDF.Image"), System.Drawing.Image)
        Me.btnPDF.Location = New System.Drawing.Point(392, 57)
        Me.btnPDF.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.btnPDF.Name = "btnPDF"
        Me.btnPDF.Size = New System.Drawing.Size(80, 64)
        Me.btnPDF.TabIndex = 109
        Me.btnPDF.Tag = ""
        Me.btnPDF.Text = "PDF"
        Me.btnPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPDF.UseCompatibleTextRendering = True
        '
        'btnAcuseCancelacion
        '
        Me.btnAcuseCancelacion.BackColor = System.Drawing.Color.Transparent
        Me.btnAcuseCancelacion.BackgroundImage = CType(resources.GetObject("btnAcuseCancelacion.BackgroundImage"), System.Drawing.Image)
        Me.btnAcuseCancelacion.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAcuseCancelacion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAcuseCancelacion.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnAcuseCancelacion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(93, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.btnAcuseCancelacion.Image = CType(resources.GetObject("btnAcuseCancelacion.Image"), System.Drawing.Image)
        Me.btnAcuseCancelacion.Location = New System.Drawing.Point(644, 57)
        Me.btnAcuseCancelacion.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.btnAcuseCancelacion.Name = "btnAcuseCancelacion"
        Me.btnAcuseCancelacion.Size = New System.Drawing.Size(80, 64)
        Me.btnAcuseCancelacion.TabIndex = 112
        Me.btnAcuseCancelacion.Tag = ""
        Me.btnAcuseCancelacion.Text = "Acuse Cancelación"
        Me.btnAcuseCancelacion.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnAcuseCancelacion.UseVisualStyleBackColor = False
        '
        'btnAcuseEnvio
        '
        Me.btnAcuseEnvio.BackColor = System.Drawing.Color.Transparent
        Me.btnAcuseEnvio.BackgroundImage = CType(resources.GetObject("btnAcuseEnvio.BackgroundImage"), System.Drawing.Image)
        Me.btnAcuseEnvio.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAcuseEnvio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAcuseEnvio.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnAcuseEnvio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(93, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.btnAcuseEnvio.Image = CType(resources.GetObject("btnAcuseEnvio.Image"), System.Drawing.Image)
        Me.btnAcuseEnvio.Location = New System.Drawing.Point(560, 57)
        Me.btnAcuseEnvio.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.btnAcuseEnvio.Name = "btnAcuseEnvio"
        Me.btnAcuseEnvio.Size = New System.Drawing.Size(80, 64)
        Me.btnAcuseEnvio.TabIndex = 111
        Me.btnAcuseEnvio.Tag = ""
        Me.btnAcuseEnvio.Text = "Acuse Envío"
        Me.btnAcuseEnvio.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnAcuseEnvio.UseVisualStyleBackColor = False
        '
        'btnXML
        '
        Me.btnXML.BackColor = System.Drawing.Color.Transparent
        Me.btnXML.BackgroundImage = CType(resources.GetObject("btnXML.BackgroundImage"), System.Drawing.Image)
        Me.btnXML.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnXML.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnXML.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnXML.ForeColor = System.Drawing.Color.FromArgb(CType(CType(93, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.btnXML.Image = CType(resources.GetObject("btnXML.Image"), System.Drawing.Image)
        Me.btnXML.Location = New System.Drawing.Point(476, 57)
        Me.btnXML.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.btnXML.Name = "btnXML"
        Me.btnXML.Size = New System.Drawing.Size(80, 64)
        Me.btnXML.TabIndex = 110
        Me.btnXML.Tag = ""
        Me.btnXML.Text = "XML"
        Me.btnXML.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnXML.UseVisualStyleBackColor = False
        '
        'gbFiltroFecha
        '
        Me.gbFiltroFecha.Controls.Add(Me.cmbVersion)
        Me.gbFiltroFecha.Controls.Add(Me.lblVersion)
        Me.gbFiltroFecha.Controls.Add(Me.ccFin)
        Me.gbFiltroFecha.Controls.Add(Me.ccInicio)
        Me.gbFiltroFecha.Controls.Add(Me.cmbSucursal)
        Me.gbFiltroFecha.Controls.Add(Me.lblSucursal)
        Me.gbFiltroFecha.Controls.Add(Me.lblFin)
        Me.gbFiltroFecha.Controls.Add(Me.lblInicio)
        Me.gbFiltroFecha.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.gbFiltroFecha.ForeColor = System.Drawing.Color.Yellow
        Me.gbFiltroFecha.Location = New System.Drawing.Point(8, 27)
        Me.gbFiltroFecha.Name = "gbFiltroFecha"
        Me.gbFiltroFecha.Size = New System.Drawing.Size(379, 108)
        Me.gbFiltroFecha.TabIndex = 2
        Me.gbFiltroFecha.TabStop = False
        Me.gbFiltroFecha.Text = "Filtro"
        '
        'cmbVersion
        '
        Me.cmbVersion.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.cmbVersion.ForeColor = System.Drawing.Color.Black
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.IsSeparator = False
        UIComboBoxItem1.Text = "3.3"
        UIComboBoxItem1.Value = "3.3"
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.IsSeparator = False
        UIComboBoxItem2.Text = "4.0"
        UIComboBoxItem2.Value = "4.0"
        Me.cmbVersion.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2})
        Me.cmbVersion.Location = New System.Drawing.Point(8, 35)
        Me.cmbVersion.Name = "cmbVersion"
        Me.cmbVersion.Size = New System.Drawing.Size(96, 26)
        Me.cmbVersion.TabIndex = 115
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.CausesValidation = False
        Me.lblVersion.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.White
        Me.lblVersion.Location = New System.Drawing.Point(7, 13)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(55, 19)
        Me.lblVersion.TabIndex = 114
        Me.lblVersion.Text = "Version"
        '
        'ccFin
        '
        Me.ccFin.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ccFin.ForeColor = System.Drawing.Color.Black
        Me.ccFin.Location = New System.Drawing.Point(112, 77)
        Me.ccFin.Name = "ccFin"
        Me.ccFin.Size = New System.Drawing.Size(96, 26)
        Me.ccFin.TabIndex = 9
        Me.ccFin.Value = New Date(2018, 6, 7, 0, 0, 0, 0)
        '
        'ccInicio
        '
        Me.ccInicio.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ccInicio.ForeColor = System.Drawing.Color.Black
        Me.ccInicio.Location = New System.Drawing.Point(8, 77)
        Me.ccInicio.Name = "ccInicio"
        Me.ccInicio.Size = New System.Drawing.Size(96, 26)
        Me.ccInicio.TabIndex = 8
        Me.ccInicio.Value = New Date(2018, 6, 7, 0, 0, 0, 0)
        '
        'cmbSucursal
        '
        Me.cmbSucursal.Enabled = False
        Me.cmbSucursal.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.cmbSucursal.ForeColor = System.Drawing.Color.Black
        Me.cmbSucursal.Location = New System.Drawing.Point(216, 77)
        Me.cmbSucursal.Name = "cmbSucursal"
        Me.cmbSucursal.Size = New System.Drawing.Size(152, 26)
        Me.cmbSucursal.TabIndex = 7
        '
        'lblSucursal
        '
        Me.lblSucursal.AutoSize = True
        Me.lblSucursal.BackColor = System.Drawing.Color.Transparent
        Me.lblSucursal.CausesValidation = False
        Me.lblSucursal.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblSucursal.ForeColor = System.Drawing.Color.White
        Me.lblSucursal.Location = New System.Drawing.Point(216, 57)
        Me.lblSucursal.Name = "lblSucursal"
        Me.lblSucursal.Size = New System.Drawing.Size(59, 19)
        Me.lblSucursal.TabIndex = 6
        Me.lblSucursal.Text = "Sucursal"
        '
        'lblFin
        '
        Me.lblFin.AutoSize = True
        Me.lblFin.BackColor = System.Drawing.Color.Transparent
        Me.lblFin.CausesValidation = False
        Me.lblFin.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblFin.ForeColor = System.Drawing.Color.White
        Me.lblFin.Location = New System.Drawing.Point(112, 57)
        Me.lblFin.Name = "lblFin"
        Me.lblFin.Size = New System.Drawing.Size(27, 19)
        Me.lblFin.TabIndex = 2
        Me.lblFin.Text = "Fin"
        '
        'lblInicio
        '
        Me.lblInicio.AutoSize = True
        Me.lblInicio.BackColor = System.Drawing.Color.Transparent
        Me.lblInicio.CausesValidation = False
        Me.lblInicio.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblInicio.ForeColor = System.Drawing.Color.White
        Me.lblInicio.Location = New System.Drawing.Point(8, 57)
        Me.lblInicio.Name = "lblInicio"
        Me.lblInicio.Size = New System.Drawing.Size(41, 19)
        Me.lblInicio.TabIndex = 0
        Me.lblInicio.Text = "Inicio"
        '
        'msMain
        '
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmReportes, Me.tsmConfiguracion})
        Me.msMain.Location = New System.Drawing.Point(0, 0)
        Me.msMain.Name = "msMain"
        Me.msMain.Size = New System.Drawing.Size(734, 24)
        Me.msMain.TabIndex = 113
        Me.msMain.Text = "MenuStrip1"
        '
        'tsmReportes
        '
        Me.tsmReportes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiReporteConceptosFacturados})
        Me.tsmReportes.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tsmReportes.Image = CType(resources.GetObject("tsmReportes.Image"), System.Drawing.Image)
        Me.tsmReportes.Name = "tsmReportes"
        Me.tsmReportes.Size = New System.Drawing.Size(86, 20)
        Me.tsmReportes.Text = "&Reportes"
        '
        'tsmiReporteConceptosFacturados
        '
        Me.tsmiReporteConceptosFacturados.Image = CType(resources.GetObject("tsmiReporteConceptosFacturados.Image"), System.Drawing.Image)
        Me.tsmiReporteConceptosFacturados.Name = "tsmiReporteConceptosFacturados"
        Me.tsmiReporteConceptosFacturados.Size = New System.Drawing.Size(259, 22)
        Me.tsmiReporteConceptosFacturados.Text = "&Reporte de conceptos facturados"
        '
        'tsmConfiguracion
        '
        Me.tsmConfiguracion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiConfigurarRuta})
        Me.tsmConfiguracion.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tsmConfiguracion.ForeColor = System.Drawing.Color.Black
        Me.tsmConfiguracion.Image = My.Resources.Resources.icoConfig
        Me.tsmConfiguracion.Name = "tsmConfiguracion"
        Me.tsmConfiguracion.Size = New System.Drawing.Size(112, 20)
        Me.tsmConfiguracion.Text = "&Configuración"
        '
        'tsmiConfigurarRuta
        '
        Me.tsmiConfigurarRuta.Image = My.Resources.Resources.icoConfig
        Me.tsmiConfigurarRuta.Name = "tsmiConfigurarRuta"
        Me.tsmiConfigurarRuta.Size = New System.Drawing.Size(225, 22)
        Me.tsmiConfigurarRuta.Text = "&Configurar ruta de archivos"
        '
        'gridRegistros
        '
        Me.gridRegistros.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.gridRegistros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridRegistros.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.gridRegistros.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridRegistros.Location = New System.Drawing.Point(0, 147)
        Me.gridRegistros.Name = "gridRegistros"
        Me.gridRegistros.ScrollBarWidth = 15
        Me.gridRegistros.Size = New System.Drawing.Size(734, 342)
        Me.gridRegistros.TabIndex = 1
        Me.gridRegistros.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.Objects
        '
        'bgwRegistros
        '
        Me.bgwRegistros.WorkerSupportsCancellation = True
        '
        'ssMain
        '
        Me.ssMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblTotalRegistros, Me.lblSpace, Me.lblStatus, Me.lblProgress, Me.pbStatus, Me.ssbtnCancelar})
        Me.ssMain.Location = New System.Drawing.Point(0, 489)
        Me.ssMain.Name = "ssMain"
        Me.ssMain.Size = New System.Drawing.Size(734, 22)
        Me.ssMain.TabIndex = 2
        Me.ssMain.Text = "StatusStrip1"
        '
        'lblTotalRegistros
        '
        Me.lblTotalRegistros.Name = "lblTotalRegistros"
        Me.lblTotalRegistros.Size = New System.Drawing.Size(67, 17)
        Me.lblTotalRegistros.Text = "Registros: 0"
        '
        'lblSpace
        '
        Me.lblSpace.Name = "lblSpace"
        Me.lblSpace.Size = New System.Drawing.Size(483, 17)
        Me.lblSpace.Spring = True
        Me.lblSpace.Text = " "
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(35, 17)
        Me.lblStatus.Text = "Listo."
        '
        'lblProgress
        '
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(0, 17)
        '
        'pbStatus
        '
        Me.pbStatus.Name = "pbStatus"
        Me.pbStatus.Size = New System.Drawing.Size(100, 16)
        '
        'ssbtnCancelar
        '
        Me.ssbtnCancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ssbtnCancelar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCancelar})
        Me.ssbtnCancelar.Enabled = False
        Me.ssbtnCancelar.Image = CType(resources.GetObject("ssbtnCancelar.Image"), System.Drawing.Image)
        Me.ssbtnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ssbtnCancelar.Name = "ssbtnCancelar"
        Me.ssbtnCancelar.Size = New System.Drawing.Size(32, 20)
        Me.ssbtnCancelar.Text = "ToolStripSplitButton1"
        '
        'btnCancelar
        '
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(120, 22)
        Me.btnCancelar.Text = "Cancelar"
        '
        'bgwDescarga
        '
        Me.bgwDescarga.WorkerReportsProgress = True
        Me.bgwDescarga.WorkerSupportsCancellation = True
        '
        'bgwReporte
        '
        Me.bgwReporte.WorkerReportsProgress = True
        Me.bgwReporte.WorkerSupportsCancellation = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 511)
        Me.Controls.Add(Me.gridRegistros)
        Me.Controls.Add(Me.ssMain)
        Me.Controls.Add(Me.pnlFiltrado)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.msMain
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(750, 550)
        Me.MinimumSize = New System.Drawing.Size(750, 550)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Descarga Desk"
        Me.pnlFiltrado.ResumeLayout(False)
        Me.pnlFiltrado.PerformLayout()
        Me.gbFiltroFecha.ResumeLayout(False)
        Me.gbFiltroFecha.PerformLayout()
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        CType(Me.gridRegistros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssMain.ResumeLayout(False)
        Me.ssMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlFiltrado As System.Windows.Forms.Panel
    Friend WithEvents gridRegistros As Janus.Windows.GridEX.GridEX
    Friend WithEvents gbFiltroFecha As System.Windows.Forms.GroupBox
    Friend WithEvents lblFin As System.Windows.Forms.Label
    Friend WithEvents lblInicio As System.Windows.Forms.Label
    Friend WithEvents cmbSucursal As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblSucursal As System.Windows.Forms.Label
    Friend WithEvents ccFin As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents ccInicio As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents bgwRegistros As System.ComponentModel.BackgroundWorker
    Friend WithEvents ssMain As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblSpace As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pbStatus As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents bgwDescarga As System.ComponentModel.BackgroundWorker
    Friend WithEvents ssbtnCancelar As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblTotalRegistros As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnAcuseCancelacion As New System.Windows.Forms.Button
    Friend WithEvents btnAcuseEnvio As New System.Windows.Forms.Button
    Friend WithEvents btnXML As New System.Windows.Forms.Button
    Friend WithEvents lblProgress As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnPDF As New System.Windows.Forms.Button
    Friend WithEvents msMain As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmConfiguracion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiConfigurarRuta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmReportes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiReporteConceptosFacturados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwReporte As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents cmbVersion As Janus.Windows.EditControls.UIComboBox

End Class
