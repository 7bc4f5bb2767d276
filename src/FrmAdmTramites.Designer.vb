<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAdmTramites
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAdmTramites))
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tbcPestanias = New System.Windows.Forms.TabControl()
        Me.tbpTramites = New System.Windows.Forms.TabPage()
        Me.pnlNoFacturados = New System.Windows.Forms.Panel()
        Me.picOENuevas = New System.Windows.Forms.PictureBox()
        Me.lblEstadoSinFact = New System.Windows.Forms.Label()
        Me.lklNoFacturado = New System.Windows.Forms.LinkLabel()
        Me.pnlFacturados = New System.Windows.Forms.Panel()
        Me.pbxPickeosPend = New System.Windows.Forms.PictureBox()
        Me.lklFacturados = New System.Windows.Forms.LinkLabel()
        Me.lblEstadoFacturado = New System.Windows.Forms.Label()
        Me.pnlCancelados = New System.Windows.Forms.Panel()
        Me.picOEParciales = New System.Windows.Forms.PictureBox()
        Me.lklCancelado = New System.Windows.Forms.LinkLabel()
        Me.lblEstadoCancelado = New System.Windows.Forms.Label()
        Me.spcTramites = New System.Windows.Forms.SplitContainer()
        Me.gbxTramites = New System.Windows.Forms.GroupBox()
        Me.dgvTramites = New System.Windows.Forms.DataGridView()
        Me.colTipoTramite = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrdNro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVehiculo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTotalPresupuestado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUusario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrdSucursal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEstado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsTramite = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnImprimirRotulo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnModificarTramite = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAnular = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCancelar = New System.Windows.Forms.ToolStripMenuItem()
        Me.tcpDetalleTramite = New System.Windows.Forms.TabControl()
        Me.tabDetalles = New System.Windows.Forms.TabPage()
        Me.dgvTramiteLineas = New System.Windows.Forms.DataGridView()
        Me.colFechaHora = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClientePres = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPresupuesto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTotalPres = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colConfirmado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUsuarioLinea = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsTramiteLinea = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnAgregarNovedad = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnNuevoPresupuestoCliente = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnBuscarPresupuestos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnModificarPresupuesto = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnConfirmarPresupuestoCliente = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnEnviarPorMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCargarOTBeneficiario = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbxOpcionesFiltros = New System.Windows.Forms.ComboBox()
        Me.chkVerOrdenAnulados = New System.Windows.Forms.CheckBox()
        Me.cbxSucursal = New System.Windows.Forms.ComboBox()
        Me.lblSucursal = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpHasta = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpDesde = New System.Windows.Forms.DateTimePicker()
        Me.tsTramite = New System.Windows.Forms.ToolStrip()
        Me.btnAgregar = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnTramiteNuevo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbcPestanias.SuspendLayout()
        Me.tbpTramites.SuspendLayout()
        Me.pnlNoFacturados.SuspendLayout()
        CType(Me.picOENuevas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFacturados.SuspendLayout()
        CType(Me.pbxPickeosPend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCancelados.SuspendLayout()
        CType(Me.picOEParciales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spcTramites, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcTramites.Panel1.SuspendLayout()
        Me.spcTramites.Panel2.SuspendLayout()
        Me.spcTramites.SuspendLayout()
        Me.gbxTramites.SuspendLayout()
        CType(Me.dgvTramites, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsTramite.SuspendLayout()
        Me.tcpDetalleTramite.SuspendLayout()
        Me.tabDetalles.SuspendLayout()
        CType(Me.dgvTramiteLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsTramiteLinea.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tsTramite.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcPestanias
        '
        Me.tbcPestanias.Controls.Add(Me.tbpTramites)
        Me.tbcPestanias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcPestanias.Location = New System.Drawing.Point(0, 0)
        Me.tbcPestanias.Name = "tbcPestanias"
        Me.tbcPestanias.SelectedIndex = 0
        Me.tbcPestanias.Size = New System.Drawing.Size(884, 561)
        Me.tbcPestanias.TabIndex = 0
        '
        'tbpTramites
        '
        Me.tbpTramites.Controls.Add(Me.pnlNoFacturados)
        Me.tbpTramites.Controls.Add(Me.pnlFacturados)
        Me.tbpTramites.Controls.Add(Me.pnlCancelados)
        Me.tbpTramites.Controls.Add(Me.spcTramites)
        Me.tbpTramites.Controls.Add(Me.GroupBox1)
        Me.tbpTramites.Location = New System.Drawing.Point(4, 22)
        Me.tbpTramites.Name = "tbpTramites"
        Me.tbpTramites.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpTramites.Size = New System.Drawing.Size(876, 535)
        Me.tbpTramites.TabIndex = 0
        Me.tbpTramites.Text = "Gestión de Trámites"
        Me.tbpTramites.UseVisualStyleBackColor = True
        '
        'pnlNoFacturados
        '
        Me.pnlNoFacturados.BackColor = System.Drawing.Color.Silver
        Me.pnlNoFacturados.Controls.Add(Me.picOENuevas)
        Me.pnlNoFacturados.Controls.Add(Me.lblEstadoSinFact)
        Me.pnlNoFacturados.Controls.Add(Me.lklNoFacturado)
        Me.pnlNoFacturados.Location = New System.Drawing.Point(24, 58)
        Me.pnlNoFacturados.Name = "pnlNoFacturados"
        Me.pnlNoFacturados.Size = New System.Drawing.Size(116, 25)
        Me.pnlNoFacturados.TabIndex = 67
        '
        'picOENuevas
        '
        Me.picOENuevas.Image = CType(resources.GetObject("picOENuevas.Image"), System.Drawing.Image)
        Me.picOENuevas.Location = New System.Drawing.Point(2, 2)
        Me.picOENuevas.Name = "picOENuevas"
        Me.picOENuevas.Size = New System.Drawing.Size(22, 21)
        Me.picOENuevas.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picOENuevas.TabIndex = 191
        Me.picOENuevas.TabStop = False
        '
        'lblEstadoSinFact
        '
        Me.lblEstadoSinFact.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEstadoSinFact.AutoSize = True
        Me.lblEstadoSinFact.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstadoSinFact.ForeColor = System.Drawing.Color.Black
        Me.lblEstadoSinFact.Location = New System.Drawing.Point(101, 6)
        Me.lblEstadoSinFact.Name = "lblEstadoSinFact"
        Me.lblEstadoSinFact.Size = New System.Drawing.Size(12, 13)
        Me.lblEstadoSinFact.TabIndex = 187
        Me.lblEstadoSinFact.Text = "|"
        '
        'lklNoFacturado
        '
        Me.lklNoFacturado.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lklNoFacturado.AutoSize = True
        Me.lklNoFacturado.BackColor = System.Drawing.Color.Transparent
        Me.lklNoFacturado.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklNoFacturado.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lklNoFacturado.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lklNoFacturado.LinkColor = System.Drawing.Color.DarkGoldenrod
        Me.lklNoFacturado.Location = New System.Drawing.Point(25, 6)
        Me.lklNoFacturado.Margin = New System.Windows.Forms.Padding(0)
        Me.lklNoFacturado.Name = "lklNoFacturado"
        Me.lklNoFacturado.Size = New System.Drawing.Size(75, 13)
        Me.lklNoFacturado.TabIndex = 183
        Me.lklNoFacturado.TabStop = True
        Me.lklNoFacturado.Text = "Sin Facturar"
        Me.lklNoFacturado.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lklNoFacturado.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'pnlFacturados
        '
        Me.pnlFacturados.BackColor = System.Drawing.Color.YellowGreen
        Me.pnlFacturados.Controls.Add(Me.pbxPickeosPend)
        Me.pnlFacturados.Controls.Add(Me.lklFacturados)
        Me.pnlFacturados.Controls.Add(Me.lblEstadoFacturado)
        Me.pnlFacturados.Location = New System.Drawing.Point(146, 58)
        Me.pnlFacturados.Name = "pnlFacturados"
        Me.pnlFacturados.Size = New System.Drawing.Size(109, 25)
        Me.pnlFacturados.TabIndex = 69
        '
        'pbxPickeosPend
        '
        Me.pbxPickeosPend.Image = CType(resources.GetObject("pbxPickeosPend.Image"), System.Drawing.Image)
        Me.pbxPickeosPend.Location = New System.Drawing.Point(0, 2)
        Me.pbxPickeosPend.Name = "pbxPickeosPend"
        Me.pbxPickeosPend.Size = New System.Drawing.Size(22, 21)
        Me.pbxPickeosPend.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxPickeosPend.TabIndex = 196
        Me.pbxPickeosPend.TabStop = False
        '
        'lklFacturados
        '
        Me.lklFacturados.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lklFacturados.AutoSize = True
        Me.lklFacturados.BackColor = System.Drawing.Color.Transparent
        Me.lklFacturados.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklFacturados.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lklFacturados.LinkColor = System.Drawing.Color.DarkGoldenrod
        Me.lklFacturados.Location = New System.Drawing.Point(25, 6)
        Me.lklFacturados.Margin = New System.Windows.Forms.Padding(0)
        Me.lklFacturados.Name = "lklFacturados"
        Me.lklFacturados.Size = New System.Drawing.Size(68, 13)
        Me.lklFacturados.TabIndex = 194
        Me.lklFacturados.TabStop = True
        Me.lklFacturados.Text = "Facturados"
        Me.lklFacturados.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lklFacturados.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'lblEstadoFacturado
        '
        Me.lblEstadoFacturado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEstadoFacturado.AutoSize = True
        Me.lblEstadoFacturado.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstadoFacturado.ForeColor = System.Drawing.Color.Black
        Me.lblEstadoFacturado.Location = New System.Drawing.Point(94, 6)
        Me.lblEstadoFacturado.Name = "lblEstadoFacturado"
        Me.lblEstadoFacturado.Size = New System.Drawing.Size(12, 13)
        Me.lblEstadoFacturado.TabIndex = 204
        Me.lblEstadoFacturado.Text = "|"
        '
        'pnlCancelados
        '
        Me.pnlCancelados.BackColor = System.Drawing.Color.DarkSalmon
        Me.pnlCancelados.Controls.Add(Me.picOEParciales)
        Me.pnlCancelados.Controls.Add(Me.lklCancelado)
        Me.pnlCancelados.Controls.Add(Me.lblEstadoCancelado)
        Me.pnlCancelados.Location = New System.Drawing.Point(261, 58)
        Me.pnlCancelados.Name = "pnlCancelados"
        Me.pnlCancelados.Size = New System.Drawing.Size(117, 25)
        Me.pnlCancelados.TabIndex = 68
        '
        'picOEParciales
        '
        Me.picOEParciales.Image = CType(resources.GetObject("picOEParciales.Image"), System.Drawing.Image)
        Me.picOEParciales.Location = New System.Drawing.Point(2, 2)
        Me.picOEParciales.Name = "picOEParciales"
        Me.picOEParciales.Size = New System.Drawing.Size(22, 21)
        Me.picOEParciales.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picOEParciales.TabIndex = 192
        Me.picOEParciales.TabStop = False
        '
        'lklCancelado
        '
        Me.lklCancelado.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lklCancelado.AutoSize = True
        Me.lklCancelado.BackColor = System.Drawing.Color.Transparent
        Me.lklCancelado.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lklCancelado.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lklCancelado.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lklCancelado.LinkColor = System.Drawing.Color.DarkGoldenrod
        Me.lklCancelado.Location = New System.Drawing.Point(27, 6)
        Me.lklCancelado.Margin = New System.Windows.Forms.Padding(0)
        Me.lklCancelado.Name = "lklCancelado"
        Me.lklCancelado.Size = New System.Drawing.Size(73, 13)
        Me.lklCancelado.TabIndex = 191
        Me.lklCancelado.TabStop = True
        Me.lklCancelado.Text = "Cancelados"
        Me.lklCancelado.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lklCancelado.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'lblEstadoCancelado
        '
        Me.lblEstadoCancelado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEstadoCancelado.AutoSize = True
        Me.lblEstadoCancelado.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstadoCancelado.ForeColor = System.Drawing.Color.Black
        Me.lblEstadoCancelado.Location = New System.Drawing.Point(102, 6)
        Me.lblEstadoCancelado.Name = "lblEstadoCancelado"
        Me.lblEstadoCancelado.Size = New System.Drawing.Size(12, 13)
        Me.lblEstadoCancelado.TabIndex = 188
        Me.lblEstadoCancelado.Text = "|"
        '
        'spcTramites
        '
        Me.spcTramites.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spcTramites.Location = New System.Drawing.Point(0, 89)
        Me.spcTramites.Name = "spcTramites"
        Me.spcTramites.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcTramites.Panel1
        '
        Me.spcTramites.Panel1.Controls.Add(Me.gbxTramites)
        '
        'spcTramites.Panel2
        '
        Me.spcTramites.Panel2.Controls.Add(Me.tcpDetalleTramite)
        Me.spcTramites.Size = New System.Drawing.Size(868, 438)
        Me.spcTramites.SplitterDistance = 211
        Me.spcTramites.SplitterWidth = 8
        Me.spcTramites.TabIndex = 66
        '
        'gbxTramites
        '
        Me.gbxTramites.Controls.Add(Me.dgvTramites)
        Me.gbxTramites.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxTramites.Location = New System.Drawing.Point(0, 0)
        Me.gbxTramites.Name = "gbxTramites"
        Me.gbxTramites.Size = New System.Drawing.Size(868, 211)
        Me.gbxTramites.TabIndex = 1
        Me.gbxTramites.TabStop = False
        Me.gbxTramites.Text = "Trámites"
        '
        'dgvTramites
        '
        Me.dgvTramites.AllowUserToAddRows = False
        Me.dgvTramites.AllowUserToDeleteRows = False
        Me.dgvTramites.AllowUserToOrderColumns = True
        Me.dgvTramites.AllowUserToResizeRows = False
        Me.dgvTramites.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.dgvTramites.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTramites.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvTramites.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colTipoTramite, Me.colOrdNro, Me.DataGridViewTextBoxColumn28, Me.colCliente, Me.colVehiculo, Me.colTotalPresupuestado, Me.DataGridViewTextBoxColumn33, Me.colUusario, Me.colOrdSucursal, Me.colEstado})
        Me.dgvTramites.ContextMenuStrip = Me.cmsTramite
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTramites.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgvTramites.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvTramites.Location = New System.Drawing.Point(3, 16)
        Me.dgvTramites.MultiSelect = False
        Me.dgvTramites.Name = "dgvTramites"
        Me.dgvTramites.ReadOnly = True
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTramites.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvTramites.RowHeadersVisible = False
        Me.dgvTramites.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTramites.Size = New System.Drawing.Size(862, 192)
        Me.dgvTramites.TabIndex = 16
        '
        'colTipoTramite
        '
        Me.colTipoTramite.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colTipoTramite.DataPropertyName = "tipo_tramite"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colTipoTramite.DefaultCellStyle = DataGridViewCellStyle1
        Me.colTipoTramite.HeaderText = "Tipo Trámite"
        Me.colTipoTramite.Name = "colTipoTramite"
        Me.colTipoTramite.ReadOnly = True
        Me.colTipoTramite.Visible = False
        '
        'colOrdNro
        '
        Me.colOrdNro.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colOrdNro.DataPropertyName = "numero"
        Me.colOrdNro.HeaderText = "Número"
        Me.colOrdNro.Name = "colOrdNro"
        Me.colOrdNro.ReadOnly = True
        Me.colOrdNro.Width = 69
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn28.DataPropertyName = "fechahora"
        DataGridViewCellStyle2.Format = "g"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DataGridViewTextBoxColumn28.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn28.HeaderText = "Fecha"
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        Me.DataGridViewTextBoxColumn28.ReadOnly = True
        Me.DataGridViewTextBoxColumn28.Width = 62
        '
        'colCliente
        '
        Me.colCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCliente.DataPropertyName = "v_ClienteAyN"
        Me.colCliente.HeaderText = "Cliente"
        Me.colCliente.Name = "colCliente"
        Me.colCliente.ReadOnly = True
        Me.colCliente.Width = 64
        '
        'colVehiculo
        '
        Me.colVehiculo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colVehiculo.DataPropertyName = "v_BeneficiarioAyN"
        Me.colVehiculo.HeaderText = "Beneficiario"
        Me.colVehiculo.Name = "colVehiculo"
        Me.colVehiculo.ReadOnly = True
        Me.colVehiculo.Width = 87
        '
        'colTotalPresupuestado
        '
        Me.colTotalPresupuestado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colTotalPresupuestado.DataPropertyName = "v_TotalPresupuestado"
        DataGridViewCellStyle3.Format = "C2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colTotalPresupuestado.DefaultCellStyle = DataGridViewCellStyle3
        Me.colTotalPresupuestado.HeaderText = "Tot.Presupuestado"
        Me.colTotalPresupuestado.Name = "colTotalPresupuestado"
        Me.colTotalPresupuestado.ReadOnly = True
        Me.colTotalPresupuestado.Width = 122
        '
        'DataGridViewTextBoxColumn33
        '
        Me.DataGridViewTextBoxColumn33.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn33.DataPropertyName = "observaciones"
        Me.DataGridViewTextBoxColumn33.HeaderText = "Observación"
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        Me.DataGridViewTextBoxColumn33.ReadOnly = True
        Me.DataGridViewTextBoxColumn33.Width = 92
        '
        'colUusario
        '
        Me.colUusario.DataPropertyName = "v_Usuario"
        Me.colUusario.HeaderText = "Usuario"
        Me.colUusario.Name = "colUusario"
        Me.colUusario.ReadOnly = True
        '
        'colOrdSucursal
        '
        Me.colOrdSucursal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colOrdSucursal.DataPropertyName = "v_Sucursal"
        Me.colOrdSucursal.HeaderText = "Sucursal"
        Me.colOrdSucursal.Name = "colOrdSucursal"
        Me.colOrdSucursal.ReadOnly = True
        Me.colOrdSucursal.Width = 73
        '
        'colEstado
        '
        Me.colEstado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colEstado.DataPropertyName = "estado"
        Me.colEstado.HeaderText = "Estado"
        Me.colEstado.Name = "colEstado"
        Me.colEstado.ReadOnly = True
        Me.colEstado.Width = 65
        '
        'cmsTramite
        '
        Me.cmsTramite.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsTramite.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnImprimirRotulo, Me.btnModificarTramite, Me.ToolStripSeparator3, Me.btnAnular, Me.btnCancelar})
        Me.cmsTramite.Name = "cmsReimprimirPresup"
        Me.cmsTramite.Size = New System.Drawing.Size(166, 114)
        '
        'btnImprimirRotulo
        '
        Me.btnImprimirRotulo.Image = CType(resources.GetObject("btnImprimirRotulo.Image"), System.Drawing.Image)
        Me.btnImprimirRotulo.Name = "btnImprimirRotulo"
        Me.btnImprimirRotulo.Size = New System.Drawing.Size(165, 26)
        Me.btnImprimirRotulo.Text = "Imprimir  Rótulo"
        '
        'btnModificarTramite
        '
        Me.btnModificarTramite.Image = CType(resources.GetObject("btnModificarTramite.Image"), System.Drawing.Image)
        Me.btnModificarTramite.Name = "btnModificarTramite"
        Me.btnModificarTramite.Size = New System.Drawing.Size(165, 26)
        Me.btnModificarTramite.Text = "Modificar"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(162, 6)
        '
        'btnAnular
        '
        Me.btnAnular.Image = CType(resources.GetObject("btnAnular.Image"), System.Drawing.Image)
        Me.btnAnular.Name = "btnAnular"
        Me.btnAnular.Size = New System.Drawing.Size(165, 26)
        Me.btnAnular.Text = "Anular"
        '
        'btnCancelar
        '
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(165, 26)
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.ToolTipText = "Cambiar al estado Cancelado"
        '
        'tcpDetalleTramite
        '
        Me.tcpDetalleTramite.Controls.Add(Me.tabDetalles)
        Me.tcpDetalleTramite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcpDetalleTramite.Location = New System.Drawing.Point(0, 0)
        Me.tcpDetalleTramite.Name = "tcpDetalleTramite"
        Me.tcpDetalleTramite.SelectedIndex = 0
        Me.tcpDetalleTramite.Size = New System.Drawing.Size(868, 219)
        Me.tcpDetalleTramite.TabIndex = 10
        '
        'tabDetalles
        '
        Me.tabDetalles.Controls.Add(Me.dgvTramiteLineas)
        Me.tabDetalles.Location = New System.Drawing.Point(4, 22)
        Me.tabDetalles.Name = "tabDetalles"
        Me.tabDetalles.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDetalles.Size = New System.Drawing.Size(860, 193)
        Me.tabDetalles.TabIndex = 0
        Me.tabDetalles.Text = "Detalles"
        Me.tabDetalles.UseVisualStyleBackColor = True
        '
        'dgvTramiteLineas
        '
        Me.dgvTramiteLineas.AllowUserToAddRows = False
        Me.dgvTramiteLineas.AllowUserToDeleteRows = False
        Me.dgvTramiteLineas.AllowUserToOrderColumns = True
        Me.dgvTramiteLineas.AllowUserToResizeRows = False
        Me.dgvTramiteLineas.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.dgvTramiteLineas.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTramiteLineas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvTramiteLineas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFechaHora, Me.colClientePres, Me.colPresupuesto, Me.colTotalPres, Me.colConfirmado, Me.colDescripcion, Me.colOT, Me.colFactura, Me.colUsuarioLinea})
        Me.dgvTramiteLineas.ContextMenuStrip = Me.cmsTramiteLinea
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(36, Byte), Integer))
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(105, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTramiteLineas.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvTramiteLineas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvTramiteLineas.Location = New System.Drawing.Point(3, 3)
        Me.dgvTramiteLineas.MultiSelect = False
        Me.dgvTramiteLineas.Name = "dgvTramiteLineas"
        Me.dgvTramiteLineas.ReadOnly = True
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTramiteLineas.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvTramiteLineas.RowHeadersVisible = False
        Me.dgvTramiteLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTramiteLineas.Size = New System.Drawing.Size(854, 187)
        Me.dgvTramiteLineas.TabIndex = 9
        '
        'colFechaHora
        '
        Me.colFechaHora.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colFechaHora.DataPropertyName = "fechahora"
        Me.colFechaHora.HeaderText = "Feha Hora"
        Me.colFechaHora.Name = "colFechaHora"
        Me.colFechaHora.ReadOnly = True
        Me.colFechaHora.Width = 82
        '
        'colClientePres
        '
        Me.colClientePres.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colClientePres.DataPropertyName = "v_ClientePresupuesto"
        Me.colClientePres.HeaderText = "Cliente"
        Me.colClientePres.Name = "colClientePres"
        Me.colClientePres.ReadOnly = True
        Me.colClientePres.Width = 64
        '
        'colPresupuesto
        '
        Me.colPresupuesto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPresupuesto.DataPropertyName = "v_Presupuesto"
        Me.colPresupuesto.HeaderText = "Presupuesto"
        Me.colPresupuesto.Name = "colPresupuesto"
        Me.colPresupuesto.ReadOnly = True
        Me.colPresupuesto.Width = 91
        '
        'colTotalPres
        '
        Me.colTotalPres.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colTotalPres.DataPropertyName = "v_PresupuestoPrecioTotal"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "C2"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.colTotalPres.DefaultCellStyle = DataGridViewCellStyle7
        Me.colTotalPres.HeaderText = "Total $"
        Me.colTotalPres.Name = "colTotalPres"
        Me.colTotalPres.ReadOnly = True
        Me.colTotalPres.Width = 65
        '
        'colConfirmado
        '
        Me.colConfirmado.DataPropertyName = "v_PresupuestoConfirmado"
        Me.colConfirmado.HeaderText = "Confirmado"
        Me.colConfirmado.Name = "colConfirmado"
        Me.colConfirmado.ReadOnly = True
        Me.colConfirmado.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colConfirmado.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colConfirmado.ToolTipText = "Indica si el Presupueso se Confirmo por el Cliente. No se Modifica"
        '
        'colDescripcion
        '
        Me.colDescripcion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDescripcion.DataPropertyName = "observacion"
        Me.colDescripcion.HeaderText = "Observación"
        Me.colDescripcion.Name = "colDescripcion"
        Me.colDescripcion.ReadOnly = True
        Me.colDescripcion.Width = 92
        '
        'colOT
        '
        Me.colOT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colOT.DataPropertyName = "v_OrdenesTrabajoNro"
        Me.colOT.HeaderText = "O.T."
        Me.colOT.Name = "colOT"
        Me.colOT.ReadOnly = True
        Me.colOT.Width = 53
        '
        'colFactura
        '
        Me.colFactura.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colFactura.DataPropertyName = "v_FacturasNro"
        Me.colFactura.HeaderText = "Factura"
        Me.colFactura.Name = "colFactura"
        Me.colFactura.ReadOnly = True
        Me.colFactura.Width = 68
        '
        'colUsuarioLinea
        '
        Me.colUsuarioLinea.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUsuarioLinea.DataPropertyName = "v_Usuario"
        Me.colUsuarioLinea.HeaderText = "Usuario"
        Me.colUsuarioLinea.Name = "colUsuarioLinea"
        Me.colUsuarioLinea.ReadOnly = True
        Me.colUsuarioLinea.Width = 68
        '
        'cmsTramiteLinea
        '
        Me.cmsTramiteLinea.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsTramiteLinea.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAgregarNovedad, Me.ToolStripSeparator2, Me.btnNuevoPresupuestoCliente, Me.btnBuscarPresupuestos, Me.btnModificarPresupuesto, Me.btnConfirmarPresupuestoCliente, Me.ToolStripSeparator1, Me.btnEnviarPorMail, Me.btnCargarOTBeneficiario})
        Me.cmsTramiteLinea.Name = "cmsReimprimirPresup"
        Me.cmsTramiteLinea.Size = New System.Drawing.Size(201, 198)
        '
        'btnAgregarNovedad
        '
        Me.btnAgregarNovedad.Image = CType(resources.GetObject("btnAgregarNovedad.Image"), System.Drawing.Image)
        Me.btnAgregarNovedad.Name = "btnAgregarNovedad"
        Me.btnAgregarNovedad.Size = New System.Drawing.Size(200, 26)
        Me.btnAgregarNovedad.Text = "Novedades"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(197, 6)
        '
        'btnNuevoPresupuestoCliente
        '
        Me.btnNuevoPresupuestoCliente.Image = CType(resources.GetObject("btnNuevoPresupuestoCliente.Image"), System.Drawing.Image)
        Me.btnNuevoPresupuestoCliente.Name = "btnNuevoPresupuestoCliente"
        Me.btnNuevoPresupuestoCliente.Size = New System.Drawing.Size(200, 26)
        Me.btnNuevoPresupuestoCliente.Text = "Nuevo Preupuesto"
        Me.btnNuevoPresupuestoCliente.ToolTipText = "Permite generar un presupuesto a paritr de la OT, solo a modo de cargar los datos" & _
    " ya de la orden, sin que quede ninguna relacion entre ambas."
        '
        'btnBuscarPresupuestos
        '
        Me.btnBuscarPresupuestos.Image = CType(resources.GetObject("btnBuscarPresupuestos.Image"), System.Drawing.Image)
        Me.btnBuscarPresupuestos.Name = "btnBuscarPresupuestos"
        Me.btnBuscarPresupuestos.Size = New System.Drawing.Size(200, 26)
        Me.btnBuscarPresupuestos.Text = "Buscar Presupuestos"
        '
        'btnModificarPresupuesto
        '
        Me.btnModificarPresupuesto.Image = CType(resources.GetObject("btnModificarPresupuesto.Image"), System.Drawing.Image)
        Me.btnModificarPresupuesto.Name = "btnModificarPresupuesto"
        Me.btnModificarPresupuesto.Size = New System.Drawing.Size(200, 26)
        Me.btnModificarPresupuesto.Text = "Modificar Presupuesto"
        Me.btnModificarPresupuesto.Visible = False
        '
        'btnConfirmarPresupuestoCliente
        '
        Me.btnConfirmarPresupuestoCliente.Image = CType(resources.GetObject("btnConfirmarPresupuestoCliente.Image"), System.Drawing.Image)
        Me.btnConfirmarPresupuestoCliente.Name = "btnConfirmarPresupuestoCliente"
        Me.btnConfirmarPresupuestoCliente.Size = New System.Drawing.Size(200, 26)
        Me.btnConfirmarPresupuestoCliente.Text = "Confirmar Presupuesto"
        Me.btnConfirmarPresupuestoCliente.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(197, 6)
        '
        'btnEnviarPorMail
        '
        Me.btnEnviarPorMail.Image = CType(resources.GetObject("btnEnviarPorMail.Image"), System.Drawing.Image)
        Me.btnEnviarPorMail.Name = "btnEnviarPorMail"
        Me.btnEnviarPorMail.Size = New System.Drawing.Size(200, 26)
        Me.btnEnviarPorMail.Text = "Enviar por Mail"
        Me.btnEnviarPorMail.Visible = False
        '
        'btnCargarOTBeneficiario
        '
        Me.btnCargarOTBeneficiario.Image = CType(resources.GetObject("btnCargarOTBeneficiario.Image"), System.Drawing.Image)
        Me.btnCargarOTBeneficiario.Name = "btnCargarOTBeneficiario"
        Me.btnCargarOTBeneficiario.Size = New System.Drawing.Size(200, 26)
        Me.btnCargarOTBeneficiario.Text = "Cargar OT Beneficiario"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cbxOpcionesFiltros)
        Me.GroupBox1.Controls.Add(Me.chkVerOrdenAnulados)
        Me.GroupBox1.Controls.Add(Me.cbxSucursal)
        Me.GroupBox1.Controls.Add(Me.lblSucursal)
        Me.GroupBox1.Controls.Add(Me.btnBuscar)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.dtpHasta)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.dtpDesde)
        Me.GroupBox1.Controls.Add(Me.tsTramite)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(11, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(860, 46)
        Me.GroupBox1.TabIndex = 65
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Buscar"
        '
        'cbxOpcionesFiltros
        '
        Me.cbxOpcionesFiltros.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxOpcionesFiltros.FormattingEnabled = True
        Me.cbxOpcionesFiltros.Items.AddRange(New Object() {"-- TODOS --", "SIN FACTURAR", "SIN OT", "FACTURADOS", "CON OT"})
        Me.cbxOpcionesFiltros.Location = New System.Drawing.Point(563, 17)
        Me.cbxOpcionesFiltros.Name = "cbxOpcionesFiltros"
        Me.cbxOpcionesFiltros.Size = New System.Drawing.Size(104, 21)
        Me.cbxOpcionesFiltros.TabIndex = 193
        '
        'chkVerOrdenAnulados
        '
        Me.chkVerOrdenAnulados.AutoSize = True
        Me.chkVerOrdenAnulados.Location = New System.Drawing.Point(326, 19)
        Me.chkVerOrdenAnulados.Name = "chkVerOrdenAnulados"
        Me.chkVerOrdenAnulados.Size = New System.Drawing.Size(78, 17)
        Me.chkVerOrdenAnulados.TabIndex = 192
        Me.chkVerOrdenAnulados.Text = "Anulados"
        Me.ToolTip1.SetToolTip(Me.chkVerOrdenAnulados, "Ver ordenes anuladas")
        Me.chkVerOrdenAnulados.UseVisualStyleBackColor = True
        '
        'cbxSucursal
        '
        Me.cbxSucursal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSucursal.FormattingEnabled = True
        Me.cbxSucursal.Location = New System.Drawing.Point(453, 17)
        Me.cbxSucursal.Name = "cbxSucursal"
        Me.cbxSucursal.Size = New System.Drawing.Size(104, 21)
        Me.cbxSucursal.TabIndex = 178
        '
        'lblSucursal
        '
        Me.lblSucursal.AutoSize = True
        Me.lblSucursal.ForeColor = System.Drawing.Color.Black
        Me.lblSucursal.Location = New System.Drawing.Point(410, 21)
        Me.lblSucursal.Name = "lblSucursal"
        Me.lblSucursal.Size = New System.Drawing.Size(37, 13)
        Me.lblSucursal.TabIndex = 177
        Me.lblSucursal.Text = "Suc.:"
        '
        'btnBuscar
        '
        Me.btnBuscar.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscar.ForeColor = System.Drawing.Color.Black
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"), System.Drawing.Image)
        Me.btnBuscar.Location = New System.Drawing.Point(671, 10)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(28, 28)
        Me.btnBuscar.TabIndex = 174
        Me.btnBuscar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnBuscar, "Refrescar (F3)")
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(167, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 172
        Me.Label1.Text = "Hasta:"
        '
        'dtpHasta
        '
        Me.dtpHasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpHasta.Location = New System.Drawing.Point(222, 17)
        Me.dtpHasta.Name = "dtpHasta"
        Me.dtpHasta.Size = New System.Drawing.Size(98, 21)
        Me.dtpHasta.TabIndex = 171
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(8, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 170
        Me.Label2.Text = "Desde:"
        '
        'dtpDesde
        '
        Me.dtpDesde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDesde.Location = New System.Drawing.Point(67, 17)
        Me.dtpDesde.Name = "dtpDesde"
        Me.dtpDesde.Size = New System.Drawing.Size(98, 21)
        Me.dtpDesde.TabIndex = 169
        '
        'tsTramite
        '
        Me.tsTramite.Dock = System.Windows.Forms.DockStyle.None
        Me.tsTramite.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsTramite.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAgregar})
        Me.tsTramite.Location = New System.Drawing.Point(702, 13)
        Me.tsTramite.Name = "tsTramite"
        Me.tsTramite.Size = New System.Drawing.Size(94, 27)
        Me.tsTramite.TabIndex = 173
        Me.tsTramite.Text = "ToolStrip1"
        '
        'btnAgregar
        '
        Me.btnAgregar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnTramiteNuevo})
        Me.btnAgregar.Image = CType(resources.GetObject("btnAgregar.Image"), System.Drawing.Image)
        Me.btnAgregar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(82, 24)
        Me.btnAgregar.Text = "Agregar"
        '
        'btnTramiteNuevo
        '
        Me.btnTramiteNuevo.Name = "btnTramiteNuevo"
        Me.btnTramiteNuevo.Size = New System.Drawing.Size(114, 22)
        Me.btnTramiteNuevo.Text = "Trámite"
        '
        'FrmAdmTramites
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.ClientSize = New System.Drawing.Size(884, 561)
        Me.Controls.Add(Me.tbcPestanias)
        Me.KeyPreview = True
        Me.Name = "FrmAdmTramites"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Trámites"
        Me.tbcPestanias.ResumeLayout(False)
        Me.tbpTramites.ResumeLayout(False)
        Me.pnlNoFacturados.ResumeLayout(False)
        Me.pnlNoFacturados.PerformLayout()
        CType(Me.picOENuevas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFacturados.ResumeLayout(False)
        Me.pnlFacturados.PerformLayout()
        CType(Me.pbxPickeosPend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCancelados.ResumeLayout(False)
        Me.pnlCancelados.PerformLayout()
        CType(Me.picOEParciales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcTramites.Panel1.ResumeLayout(False)
        Me.spcTramites.Panel2.ResumeLayout(False)
        CType(Me.spcTramites, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcTramites.ResumeLayout(False)
        Me.gbxTramites.ResumeLayout(False)
        CType(Me.dgvTramites, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsTramite.ResumeLayout(False)
        Me.tcpDetalleTramite.ResumeLayout(False)
        Me.tabDetalles.ResumeLayout(False)
        CType(Me.dgvTramiteLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsTramiteLinea.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tsTramite.ResumeLayout(False)
        Me.tsTramite.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbcPestanias As System.Windows.Forms.TabControl
    Friend WithEvents spcTramites As System.Windows.Forms.SplitContainer
    Friend WithEvents gbxTramites As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents tsTramite As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAgregar As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btnTramiteNuevo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsTramite As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents dgvTramiteLineas As System.Windows.Forms.DataGridView
    Friend WithEvents btnModificarTramite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbxSucursal As System.Windows.Forms.ComboBox
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents btnAnular As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkVerOrdenAnulados As System.Windows.Forms.CheckBox
    Friend WithEvents lblSucursal As System.Windows.Forms.Label
    Public WithEvents tbpTramites As System.Windows.Forms.TabPage
    Protected Friend WithEvents dgvTramites As System.Windows.Forms.DataGridView
    Friend WithEvents cmsTramiteLinea As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnNuevoPresupuestoCliente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnConfirmarPresupuestoCliente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnModificarPresupuesto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEnviarPorMail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tcpDetalleTramite As System.Windows.Forms.TabControl
    Friend WithEvents tabDetalles As System.Windows.Forms.TabPage
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAgregarNovedad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnImprimirRotulo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnCargarOTBeneficiario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colFechaHora As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colClientePres As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPresupuesto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTotalPres As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colConfirmado As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFactura As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUsuarioLinea As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cbxOpcionesFiltros As System.Windows.Forms.ComboBox
    Friend WithEvents btnBuscarPresupuestos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlNoFacturados As System.Windows.Forms.Panel
    Friend WithEvents picOENuevas As System.Windows.Forms.PictureBox
    Friend WithEvents lblEstadoSinFact As System.Windows.Forms.Label
    Friend WithEvents lklNoFacturado As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlFacturados As System.Windows.Forms.Panel
    Friend WithEvents pbxPickeosPend As System.Windows.Forms.PictureBox
    Friend WithEvents lklFacturados As System.Windows.Forms.LinkLabel
    Friend WithEvents lblEstadoFacturado As System.Windows.Forms.Label
    Friend WithEvents pnlCancelados As System.Windows.Forms.Panel
    Friend WithEvents picOEParciales As System.Windows.Forms.PictureBox
    Friend WithEvents lklCancelado As System.Windows.Forms.LinkLabel
    Friend WithEvents lblEstadoCancelado As System.Windows.Forms.Label
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colTipoTramite As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOrdNro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVehiculo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTotalPresupuestado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn33 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUusario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOrdSucursal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEstado As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
