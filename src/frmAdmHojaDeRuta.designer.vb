Partial Class FrmAdmHojaDeRuta
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAdmHojaDeRuta))
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tbcPestanias = New System.Windows.Forms.TabControl()
        Me.tabHojaRuta = New System.Windows.Forms.TabPage()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lklTodas = New System.Windows.Forms.LinkLabel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lklNuevas = New System.Windows.Forms.LinkLabel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lklDespachadas = New System.Windows.Forms.LinkLabel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lklDescargadas = New System.Windows.Forms.LinkLabel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lklLiquidadas = New System.Windows.Forms.LinkLabel()
        Me.pnlDesdeHasta = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.dtpDesdeHoja = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpHastaHoja = New System.Windows.Forms.DateTimePicker()
        Me.pnlTurnos = New System.Windows.Forms.Panel()
        Me.dtpTurnoDesde = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpTurnoHasta = New System.Windows.Forms.DateTimePicker()
        Me.lblTurnos = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnBuscarHoja = New System.Windows.Forms.Button()
        Me.btnNuevaHR = New System.Windows.Forms.Button()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.dgvHojaRuta = New System.Windows.Forms.DataGridView()
        Me.colNumeroHojaRuta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colVehiculo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUsuarioResp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsHojaRuta = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnModificarHoja = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnModifUsuarioResp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnIniciarCarga = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDespacharHR = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDescargarHR = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLiquidarHR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnHojaCarga = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnProductosDevueltos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnHojaComprobantes = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnComprobanteLiquidacionHR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnImprimirComprobantes = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlreroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubirHojaDeRutaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgvComprobantesHoja = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNtoOE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDireccCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZonaCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCargado = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cmsComprobantes = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnImprimirComprobantes1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.spcDchaAbajo = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.gbxBuscarBolsa = New System.Windows.Forms.GroupBox()
        Me.lblProdNoEncontrado = New System.Windows.Forms.Label()
        Me.txtBuscarBolsa = New System.Windows.Forms.TextBox()
        Me.gbxUsuarioResponsable = New System.Windows.Forms.GroupBox()
        Me.btnModificarResp = New System.Windows.Forms.Button()
        Me.cbxUsuarioResp = New System.Windows.Forms.ComboBox()
        Me.spcDetalleBulto = New System.Windows.Forms.SplitContainer()
        Me.dgvDetalle = New System.Windows.Forms.DataGridView()
        Me.colCargada = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colNroRemito = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNombCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDireccion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZonaRemito = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNroCodBolsa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCantBulto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsHRCDetalle = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnDescargarBolsa = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnGuardarCarga = New System.Windows.Forms.Button()
        Me.btnCancelarCarga = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tbcPestanias.SuspendLayout()
        Me.tabHojaRuta.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.pnlDesdeHasta.SuspendLayout()
        Me.pnlTurnos.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.dgvHojaRuta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsHojaRuta.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvComprobantesHoja, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsComprobantes.SuspendLayout()
        CType(Me.spcDchaAbajo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcDchaAbajo.Panel1.SuspendLayout()
        Me.spcDchaAbajo.Panel2.SuspendLayout()
        Me.spcDchaAbajo.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.gbxBuscarBolsa.SuspendLayout()
        Me.gbxUsuarioResponsable.SuspendLayout()
        CType(Me.spcDetalleBulto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcDetalleBulto.Panel1.SuspendLayout()
        Me.spcDetalleBulto.Panel2.SuspendLayout()
        Me.spcDetalleBulto.SuspendLayout()
        CType(Me.dgvDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsHRCDetalle.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbcPestanias
        '
        Me.tbcPestanias.Controls.Add(Me.tabHojaRuta)
        Me.tbcPestanias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcPestanias.Location = New System.Drawing.Point(0, 0)
        Me.tbcPestanias.Name = "tbcPestanias"
        Me.tbcPestanias.SelectedIndex = 0
        Me.tbcPestanias.Size = New System.Drawing.Size(1028, 640)
        Me.tbcPestanias.TabIndex = 1
        '
        'tabHojaRuta
        '
        Me.tabHojaRuta.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.tabHojaRuta.Controls.Add(Me.FlowLayoutPanel1)
        Me.tabHojaRuta.Controls.Add(Me.SplitContainer3)
        Me.tabHojaRuta.Location = New System.Drawing.Point(4, 22)
        Me.tabHojaRuta.Name = "tabHojaRuta"
        Me.tabHojaRuta.Padding = New System.Windows.Forms.Padding(3)
        Me.tabHojaRuta.Size = New System.Drawing.Size(1020, 614)
        Me.tabHojaRuta.TabIndex = 8
        Me.tabHojaRuta.Text = "Hojas de Ruta"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.lklTodas)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label13)
        Me.FlowLayoutPanel1.Controls.Add(Me.lklNuevas)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label14)
        Me.FlowLayoutPanel1.Controls.Add(Me.lklDespachadas)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label12)
        Me.FlowLayoutPanel1.Controls.Add(Me.lklDescargadas)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label15)
        Me.FlowLayoutPanel1.Controls.Add(Me.lklLiquidadas)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlDesdeHasta)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlTurnos)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnBuscarHoja)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnNuevaHR)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(8, 6)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1006, 72)
        Me.FlowLayoutPanel1.TabIndex = 189
        '
        'lklTodas
        '
        Me.lklTodas.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lklTodas.AutoSize = True
        Me.lklTodas.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklTodas.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lklTodas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lklTodas.LinkColor = System.Drawing.Color.DarkGoldenrod
        Me.lklTodas.Location = New System.Drawing.Point(3, 0)
        Me.lklTodas.Name = "lklTodas"
        Me.lklTodas.Size = New System.Drawing.Size(57, 18)
        Me.lklTodas.TabIndex = 181
        Me.lklTodas.TabStop = True
        Me.lklTodas.Text = "Todas"
        Me.lklTodas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lklTodas.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(66, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(9, 13)
        Me.Label13.TabIndex = 177
        Me.Label13.Text = "|"
        '
        'lklNuevas
        '
        Me.lklNuevas.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lklNuevas.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklNuevas.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lklNuevas.Image = CType(resources.GetObject("lklNuevas.Image"), System.Drawing.Image)
        Me.lklNuevas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lklNuevas.LinkColor = System.Drawing.Color.DarkGoldenrod
        Me.lklNuevas.Location = New System.Drawing.Point(81, 0)
        Me.lklNuevas.Name = "lklNuevas"
        Me.lklNuevas.Size = New System.Drawing.Size(80, 24)
        Me.lklNuevas.TabIndex = 186
        Me.lklNuevas.TabStop = True
        Me.lklNuevas.Text = "Nuevas"
        Me.lklNuevas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lklNuevas.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(167, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(9, 13)
        Me.Label14.TabIndex = 182
        Me.Label14.Text = "|"
        '
        'lklDespachadas
        '
        Me.lklDespachadas.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lklDespachadas.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklDespachadas.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lklDespachadas.Image = CType(resources.GetObject("lklDespachadas.Image"), System.Drawing.Image)
        Me.lklDespachadas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lklDespachadas.LinkColor = System.Drawing.Color.DarkGoldenrod
        Me.lklDespachadas.Location = New System.Drawing.Point(182, 0)
        Me.lklDespachadas.Name = "lklDespachadas"
        Me.lklDespachadas.Size = New System.Drawing.Size(113, 24)
        Me.lklDespachadas.TabIndex = 177
        Me.lklDespachadas.TabStop = True
        Me.lklDespachadas.Text = "Despachadas"
        Me.lklDespachadas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lklDespachadas.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(301, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(9, 13)
        Me.Label12.TabIndex = 183
        Me.Label12.Text = "|"
        '
        'lklDescargadas
        '
        Me.lklDescargadas.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lklDescargadas.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklDescargadas.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lklDescargadas.Image = CType(resources.GetObject("lklDescargadas.Image"), System.Drawing.Image)
        Me.lklDescargadas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lklDescargadas.LinkColor = System.Drawing.Color.DarkGoldenrod
        Me.lklDescargadas.Location = New System.Drawing.Point(316, 0)
        Me.lklDescargadas.Name = "lklDescargadas"
        Me.lklDescargadas.Size = New System.Drawing.Size(106, 24)
        Me.lklDescargadas.TabIndex = 184
        Me.lklDescargadas.TabStop = True
        Me.lklDescargadas.Text = "Descargadas"
        Me.lklDescargadas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lklDescargadas.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(428, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(9, 13)
        Me.Label15.TabIndex = 185
        Me.Label15.Text = "|"
        '
        'lklLiquidadas
        '
        Me.lklLiquidadas.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lklLiquidadas.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklLiquidadas.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lklLiquidadas.Image = CType(resources.GetObject("lklLiquidadas.Image"), System.Drawing.Image)
        Me.lklLiquidadas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lklLiquidadas.LinkColor = System.Drawing.Color.DarkGoldenrod
        Me.lklLiquidadas.Location = New System.Drawing.Point(443, 0)
        Me.lklLiquidadas.Name = "lklLiquidadas"
        Me.lklLiquidadas.Size = New System.Drawing.Size(93, 24)
        Me.lklLiquidadas.TabIndex = 179
        Me.lklLiquidadas.TabStop = True
        Me.lklLiquidadas.Text = "Liquidadas"
        Me.lklLiquidadas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lklLiquidadas.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'pnlDesdeHasta
        '
        Me.pnlDesdeHasta.Controls.Add(Me.Label10)
        Me.pnlDesdeHasta.Controls.Add(Me.dtpDesdeHoja)
        Me.pnlDesdeHasta.Controls.Add(Me.Label3)
        Me.pnlDesdeHasta.Controls.Add(Me.dtpHastaHoja)
        Me.pnlDesdeHasta.Location = New System.Drawing.Point(542, 3)
        Me.pnlDesdeHasta.Name = "pnlDesdeHasta"
        Me.pnlDesdeHasta.Size = New System.Drawing.Size(292, 28)
        Me.pnlDesdeHasta.TabIndex = 14
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label10.Location = New System.Drawing.Point(3, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 14)
        Me.Label10.TabIndex = 170
        Me.Label10.Text = "Desde"
        '
        'dtpDesdeHoja
        '
        Me.dtpDesdeHoja.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDesdeHoja.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDesdeHoja.Location = New System.Drawing.Point(52, 3)
        Me.dtpDesdeHoja.Name = "dtpDesdeHoja"
        Me.dtpDesdeHoja.Size = New System.Drawing.Size(95, 21)
        Me.dtpDesdeHoja.TabIndex = 169
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label3.Location = New System.Drawing.Point(148, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 14)
        Me.Label3.TabIndex = 172
        Me.Label3.Text = "Hasta"
        '
        'dtpHastaHoja
        '
        Me.dtpHastaHoja.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpHastaHoja.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpHastaHoja.Location = New System.Drawing.Point(193, 3)
        Me.dtpHastaHoja.Name = "dtpHastaHoja"
        Me.dtpHastaHoja.Size = New System.Drawing.Size(95, 21)
        Me.dtpHastaHoja.TabIndex = 171
        '
        'pnlTurnos
        '
        Me.pnlTurnos.Controls.Add(Me.dtpTurnoDesde)
        Me.pnlTurnos.Controls.Add(Me.Label1)
        Me.pnlTurnos.Controls.Add(Me.dtpTurnoHasta)
        Me.pnlTurnos.Controls.Add(Me.lblTurnos)
        Me.pnlTurnos.Controls.Add(Me.Label5)
        Me.pnlTurnos.Location = New System.Drawing.Point(3, 37)
        Me.pnlTurnos.Name = "pnlTurnos"
        Me.pnlTurnos.Size = New System.Drawing.Size(237, 25)
        Me.pnlTurnos.TabIndex = 189
        Me.pnlTurnos.Visible = False
        '
        'dtpTurnoDesde
        '
        Me.dtpTurnoDesde.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpTurnoDesde.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpTurnoDesde.Location = New System.Drawing.Point(68, 2)
        Me.dtpTurnoDesde.Name = "dtpTurnoDesde"
        Me.dtpTurnoDesde.Size = New System.Drawing.Size(73, 21)
        Me.dtpTurnoDesde.TabIndex = 204
        Me.dtpTurnoDesde.Value = New Date(2020, 12, 11, 15, 57, 0, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label1.Location = New System.Drawing.Point(44, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 15)
        Me.Label1.TabIndex = 202
        Me.Label1.Text = "de"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtpTurnoHasta
        '
        Me.dtpTurnoHasta.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpTurnoHasta.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpTurnoHasta.Location = New System.Drawing.Point(161, 2)
        Me.dtpTurnoHasta.Name = "dtpTurnoHasta"
        Me.dtpTurnoHasta.Size = New System.Drawing.Size(73, 21)
        Me.dtpTurnoHasta.TabIndex = 201
        '
        'lblTurnos
        '
        Me.lblTurnos.AutoSize = True
        Me.lblTurnos.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTurnos.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lblTurnos.Location = New System.Drawing.Point(2, 6)
        Me.lblTurnos.Name = "lblTurnos"
        Me.lblTurnos.Size = New System.Drawing.Size(50, 14)
        Me.lblTurnos.TabIndex = 11
        Me.lblTurnos.Text = "Turno:"
        Me.lblTurnos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label5.Location = New System.Drawing.Point(144, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(15, 15)
        Me.Label5.TabIndex = 203
        Me.Label5.Text = "a"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnBuscarHoja
        '
        Me.btnBuscarHoja.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarHoja.ForeColor = System.Drawing.Color.Black
        Me.btnBuscarHoja.Image = CType(resources.GetObject("btnBuscarHoja.Image"), System.Drawing.Image)
        Me.btnBuscarHoja.Location = New System.Drawing.Point(246, 37)
        Me.btnBuscarHoja.Name = "btnBuscarHoja"
        Me.btnBuscarHoja.Size = New System.Drawing.Size(31, 24)
        Me.btnBuscarHoja.TabIndex = 3
        Me.btnBuscarHoja.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBuscarHoja.UseVisualStyleBackColor = True
        '
        'btnNuevaHR
        '
        Me.btnNuevaHR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNuevaHR.ForeColor = System.Drawing.Color.Black
        Me.btnNuevaHR.Image = CType(resources.GetObject("btnNuevaHR.Image"), System.Drawing.Image)
        Me.btnNuevaHR.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevaHR.Location = New System.Drawing.Point(283, 37)
        Me.btnNuevaHR.Name = "btnNuevaHR"
        Me.btnNuevaHR.Size = New System.Drawing.Size(69, 30)
        Me.btnNuevaHR.TabIndex = 187
        Me.btnNuevaHR.Text = "Nueva"
        Me.btnNuevaHR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNuevaHR.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer3.Location = New System.Drawing.Point(8, 84)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.GroupBox7)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.GroupBox6)
        Me.SplitContainer3.Size = New System.Drawing.Size(1006, 516)
        Me.SplitContainer3.SplitterDistance = 407
        Me.SplitContainer3.SplitterWidth = 8
        Me.SplitContainer3.TabIndex = 67
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.GroupBox7.Controls.Add(Me.dgvHojaRuta)
        Me.GroupBox7.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.ForeColor = System.Drawing.Color.SaddleBrown
        Me.GroupBox7.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(401, 510)
        Me.GroupBox7.TabIndex = 65
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Hojas de ruta"
        '
        'dgvHojaRuta
        '
        Me.dgvHojaRuta.AllowUserToAddRows = False
        Me.dgvHojaRuta.AllowUserToDeleteRows = False
        Me.dgvHojaRuta.AllowUserToResizeRows = False
        Me.dgvHojaRuta.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.dgvHojaRuta.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvHojaRuta.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNumeroHojaRuta, Me.DataGridViewTextBoxColumn13, Me.Column1, Me.colVehiculo, Me.DataGridViewTextBoxColumn15, Me.colUsuarioResp})
        Me.dgvHojaRuta.ContextMenuStrip = Me.cmsHojaRuta
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.Color.SaddleBrown
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(105, Byte), Integer))
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHojaRuta.DefaultCellStyle = DataGridViewCellStyle26
        Me.dgvHojaRuta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvHojaRuta.Location = New System.Drawing.Point(3, 18)
        Me.dgvHojaRuta.MultiSelect = False
        Me.dgvHojaRuta.Name = "dgvHojaRuta"
        Me.dgvHojaRuta.ReadOnly = True
        Me.dgvHojaRuta.RowHeadersVisible = False
        Me.dgvHojaRuta.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHojaRuta.Size = New System.Drawing.Size(395, 489)
        Me.dgvHojaRuta.TabIndex = 13
        '
        'colNumeroHojaRuta
        '
        Me.colNumeroHojaRuta.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colNumeroHojaRuta.DataPropertyName = "nro"
        Me.colNumeroHojaRuta.HeaderText = "Número"
        Me.colNumeroHojaRuta.Name = "colNumeroHojaRuta"
        Me.colNumeroHojaRuta.ReadOnly = True
        Me.colNumeroHojaRuta.Width = 84
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "fechahora"
        DataGridViewCellStyle27.Format = "d"
        DataGridViewCellStyle27.NullValue = Nothing
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle27
        Me.DataGridViewTextBoxColumn13.HeaderText = "Fecha"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Width = 71
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column1.DataPropertyName = "v_estado"
        Me.Column1.HeaderText = "Estado"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column1.Width = 57
        '
        'colVehiculo
        '
        Me.colVehiculo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colVehiculo.DataPropertyName = "v_VehiculoDescripcion"
        Me.colVehiculo.HeaderText = "Vehículo"
        Me.colVehiculo.Name = "colVehiculo"
        Me.colVehiculo.ReadOnly = True
        Me.colVehiculo.Width = 88
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "vChoferNombre"
        Me.DataGridViewTextBoxColumn15.HeaderText = "Chofer"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Width = 76
        '
        'colUsuarioResp
        '
        Me.colUsuarioResp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colUsuarioResp.DataPropertyName = "vUsuarioResponsable"
        Me.colUsuarioResp.HeaderText = "Responsable Carga"
        Me.colUsuarioResp.Name = "colUsuarioResp"
        Me.colUsuarioResp.ReadOnly = True
        Me.colUsuarioResp.Width = 158
        '
        'cmsHojaRuta
        '
        Me.cmsHojaRuta.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.cmsHojaRuta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnModificarHoja, Me.btnModifUsuarioResp, Me.ToolStripSeparator3, Me.btnIniciarCarga, Me.btnDespacharHR, Me.btnDescargarHR, Me.btnLiquidarHR, Me.ToolStripSeparator4, Me.btnHojaCarga, Me.btnProductosDevueltos, Me.btnHojaComprobantes, Me.btnComprobanteLiquidacionHR, Me.ToolStripSeparator5, Me.btnImprimirComprobantes, Me.AlreroToolStripMenuItem})
        Me.cmsHojaRuta.Name = "cmdHojaRuta"
        Me.cmsHojaRuta.Size = New System.Drawing.Size(249, 478)
        '
        'btnModificarHoja
        '
        Me.btnModificarHoja.Name = "btnModificarHoja"
        Me.btnModificarHoja.Size = New System.Drawing.Size(248, 38)
        Me.btnModificarHoja.Text = "Modificar"
        '
        'btnModifUsuarioResp
        '
        Me.btnModifUsuarioResp.Name = "btnModifUsuarioResp"
        Me.btnModifUsuarioResp.Size = New System.Drawing.Size(248, 38)
        Me.btnModifUsuarioResp.Text = "Modificar Responsable Carga"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(245, 6)
        '
        'btnIniciarCarga
        '
        Me.btnIniciarCarga.Image = CType(resources.GetObject("btnIniciarCarga.Image"), System.Drawing.Image)
        Me.btnIniciarCarga.Name = "btnIniciarCarga"
        Me.btnIniciarCarga.Size = New System.Drawing.Size(248, 38)
        Me.btnIniciarCarga.Text = "Iniciar Carga"
        '
        'btnDespacharHR
        '
        Me.btnDespacharHR.Image = CType(resources.GetObject("btnDespacharHR.Image"), System.Drawing.Image)
        Me.btnDespacharHR.Name = "btnDespacharHR"
        Me.btnDespacharHR.Size = New System.Drawing.Size(248, 38)
        Me.btnDespacharHR.Text = "A - Despachar HR"
        '
        'btnDescargarHR
        '
        Me.btnDescargarHR.Image = CType(resources.GetObject("btnDescargarHR.Image"), System.Drawing.Image)
        Me.btnDescargarHR.Name = "btnDescargarHR"
        Me.btnDescargarHR.Size = New System.Drawing.Size(248, 38)
        Me.btnDescargarHR.Text = "B - Descargar\Liquidar HR"
        '
        'btnLiquidarHR
        '
        Me.btnLiquidarHR.Image = CType(resources.GetObject("btnLiquidarHR.Image"), System.Drawing.Image)
        Me.btnLiquidarHR.Name = "btnLiquidarHR"
        Me.btnLiquidarHR.Size = New System.Drawing.Size(248, 38)
        Me.btnLiquidarHR.Text = "C - Liquidar $ HR"
        Me.btnLiquidarHR.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(245, 6)
        '
        'btnHojaCarga
        '
        Me.btnHojaCarga.Name = "btnHojaCarga"
        Me.btnHojaCarga.Size = New System.Drawing.Size(248, 38)
        Me.btnHojaCarga.Text = "Hoja de Carga"
        '
        'btnProductosDevueltos
        '
        Me.btnProductosDevueltos.Name = "btnProductosDevueltos"
        Me.btnProductosDevueltos.Size = New System.Drawing.Size(248, 38)
        Me.btnProductosDevueltos.Text = "Productos devueltos"
        '
        'btnHojaComprobantes
        '
        Me.btnHojaComprobantes.Name = "btnHojaComprobantes"
        Me.btnHojaComprobantes.Size = New System.Drawing.Size(248, 38)
        Me.btnHojaComprobantes.Text = "Hoja de Comprobantes"
        '
        'btnComprobanteLiquidacionHR
        '
        Me.btnComprobanteLiquidacionHR.Name = "btnComprobanteLiquidacionHR"
        Me.btnComprobanteLiquidacionHR.Size = New System.Drawing.Size(248, 38)
        Me.btnComprobanteLiquidacionHR.Text = "Comprobante Liquidación HR"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(245, 6)
        '
        'btnImprimirComprobantes
        '
        Me.btnImprimirComprobantes.Image = CType(resources.GetObject("btnImprimirComprobantes.Image"), System.Drawing.Image)
        Me.btnImprimirComprobantes.Name = "btnImprimirComprobantes"
        Me.btnImprimirComprobantes.Size = New System.Drawing.Size(248, 38)
        Me.btnImprimirComprobantes.Text = "Imprimir Comprobantes"
        '
        'AlreroToolStripMenuItem
        '
        Me.AlreroToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SubirHojaDeRutaToolStripMenuItem})
        Me.AlreroToolStripMenuItem.Name = "AlreroToolStripMenuItem"
        Me.AlreroToolStripMenuItem.Size = New System.Drawing.Size(248, 38)
        Me.AlreroToolStripMenuItem.Text = "Alrero"
        '
        'SubirHojaDeRutaToolStripMenuItem
        '
        Me.SubirHojaDeRutaToolStripMenuItem.Name = "SubirHojaDeRutaToolStripMenuItem"
        Me.SubirHojaDeRutaToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.SubirHojaDeRutaToolStripMenuItem.Text = "Subir Hoja de Ruta"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.GroupBox6.Controls.Add(Me.SplitContainer1)
        Me.GroupBox6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.SaddleBrown
        Me.GroupBox6.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(581, 510)
        Me.GroupBox6.TabIndex = 66
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Comprobantes"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 18)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvComprobantesHoja)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.spcDchaAbajo)
        Me.SplitContainer1.Size = New System.Drawing.Size(575, 489)
        Me.SplitContainer1.SplitterDistance = 201
        Me.SplitContainer1.TabIndex = 44
        '
        'dgvComprobantesHoja
        '
        Me.dgvComprobantesHoja.AllowUserToAddRows = False
        Me.dgvComprobantesHoja.AllowUserToDeleteRows = False
        Me.dgvComprobantesHoja.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.dgvComprobantesHoja.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvComprobantesHoja.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7, Me.colNtoOE, Me.colCliente, Me.colDireccCliente, Me.colZonaCliente, Me.DataGridViewTextBoxColumn8, Me.colCargado})
        Me.dgvComprobantesHoja.ContextMenuStrip = Me.cmsComprobantes
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle28.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.Color.SaddleBrown
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(105, Byte), Integer))
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvComprobantesHoja.DefaultCellStyle = DataGridViewCellStyle28
        Me.dgvComprobantesHoja.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvComprobantesHoja.Location = New System.Drawing.Point(0, 0)
        Me.dgvComprobantesHoja.Name = "dgvComprobantesHoja"
        Me.dgvComprobantesHoja.ReadOnly = True
        Me.dgvComprobantesHoja.RowHeadersVisible = False
        Me.dgvComprobantesHoja.RowTemplate.Height = 24
        Me.dgvComprobantesHoja.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvComprobantesHoja.Size = New System.Drawing.Size(575, 201)
        Me.dgvComprobantesHoja.TabIndex = 43
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "vStrComprobante"
        Me.DataGridViewTextBoxColumn7.HeaderText = "Nro."
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 60
        '
        'colNtoOE
        '
        Me.colNtoOE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colNtoOE.DataPropertyName = "vNroOE"
        Me.colNtoOE.HeaderText = "Nro. OE"
        Me.colNtoOE.Name = "colNtoOE"
        Me.colNtoOE.ReadOnly = True
        Me.colNtoOE.Width = 83
        '
        'colCliente
        '
        Me.colCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colCliente.DataPropertyName = "v_ClienteAyN"
        Me.colCliente.HeaderText = "Cliente"
        Me.colCliente.Name = "colCliente"
        Me.colCliente.ReadOnly = True
        Me.colCliente.Width = 78
        '
        'colDireccCliente
        '
        Me.colDireccCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colDireccCliente.DataPropertyName = "vDireccCliente"
        Me.colDireccCliente.HeaderText = "Domicilio"
        Me.colDireccCliente.Name = "colDireccCliente"
        Me.colDireccCliente.ReadOnly = True
        Me.colDireccCliente.Width = 93
        '
        'colZonaCliente
        '
        Me.colZonaCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colZonaCliente.DataPropertyName = "v_Zona"
        Me.colZonaCliente.HeaderText = "Zona"
        Me.colZonaCliente.Name = "colZonaCliente"
        Me.colZonaCliente.ReadOnly = True
        Me.colZonaCliente.Width = 64
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "v_TotalComprobante"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle29.Format = "C2"
        DataGridViewCellStyle29.NullValue = Nothing
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle29
        Me.DataGridViewTextBoxColumn8.HeaderText = "Total $"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 78
        '
        'colCargado
        '
        Me.colCargado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colCargado.HeaderText = "Cargado"
        Me.colCargado.Name = "colCargado"
        Me.colCargado.ReadOnly = True
        Me.colCargado.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCargado.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colCargado.Width = 87
        '
        'cmsComprobantes
        '
        Me.cmsComprobantes.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.cmsComprobantes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnImprimirComprobantes1})
        Me.cmsComprobantes.Name = "cmsComprobantes"
        Me.cmsComprobantes.Size = New System.Drawing.Size(219, 42)
        '
        'btnImprimirComprobantes1
        '
        Me.btnImprimirComprobantes1.Image = CType(resources.GetObject("btnImprimirComprobantes1.Image"), System.Drawing.Image)
        Me.btnImprimirComprobantes1.Name = "btnImprimirComprobantes1"
        Me.btnImprimirComprobantes1.Size = New System.Drawing.Size(218, 38)
        Me.btnImprimirComprobantes1.Text = "Imprimir Comprobantes"
        '
        'spcDchaAbajo
        '
        Me.spcDchaAbajo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcDchaAbajo.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcDchaAbajo.IsSplitterFixed = True
        Me.spcDchaAbajo.Location = New System.Drawing.Point(0, 0)
        Me.spcDchaAbajo.Name = "spcDchaAbajo"
        Me.spcDchaAbajo.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcDchaAbajo.Panel1
        '
        Me.spcDchaAbajo.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'spcDchaAbajo.Panel2
        '
        Me.spcDchaAbajo.Panel2.Controls.Add(Me.spcDetalleBulto)
        Me.spcDchaAbajo.Size = New System.Drawing.Size(575, 284)
        Me.spcDchaAbajo.SplitterDistance = 60
        Me.spcDchaAbajo.SplitterWidth = 8
        Me.spcDchaAbajo.TabIndex = 45
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.gbxBuscarBolsa)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.gbxUsuarioResponsable)
        Me.SplitContainer2.Size = New System.Drawing.Size(575, 60)
        Me.SplitContainer2.SplitterDistance = 281
        Me.SplitContainer2.SplitterWidth = 8
        Me.SplitContainer2.TabIndex = 0
        '
        'gbxBuscarBolsa
        '
        Me.gbxBuscarBolsa.Controls.Add(Me.lblProdNoEncontrado)
        Me.gbxBuscarBolsa.Controls.Add(Me.txtBuscarBolsa)
        Me.gbxBuscarBolsa.Location = New System.Drawing.Point(3, 3)
        Me.gbxBuscarBolsa.Name = "gbxBuscarBolsa"
        Me.gbxBuscarBolsa.Size = New System.Drawing.Size(273, 54)
        Me.gbxBuscarBolsa.TabIndex = 0
        Me.gbxBuscarBolsa.TabStop = False
        Me.gbxBuscarBolsa.Text = "Buscar"
        '
        'lblProdNoEncontrado
        '
        Me.lblProdNoEncontrado.AutoSize = True
        Me.lblProdNoEncontrado.Font = New System.Drawing.Font("Verdana", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProdNoEncontrado.ForeColor = System.Drawing.Color.Red
        Me.lblProdNoEncontrado.Location = New System.Drawing.Point(20, 42)
        Me.lblProdNoEncontrado.Name = "lblProdNoEncontrado"
        Me.lblProdNoEncontrado.Size = New System.Drawing.Size(128, 10)
        Me.lblProdNoEncontrado.TabIndex = 1
        Me.lblProdNoEncontrado.Text = "* Producto no encontrado"
        Me.lblProdNoEncontrado.Visible = False
        '
        'txtBuscarBolsa
        '
        Me.txtBuscarBolsa.Location = New System.Drawing.Point(7, 20)
        Me.txtBuscarBolsa.Name = "txtBuscarBolsa"
        Me.txtBuscarBolsa.Size = New System.Drawing.Size(260, 22)
        Me.txtBuscarBolsa.TabIndex = 0
        '
        'gbxUsuarioResponsable
        '
        Me.gbxUsuarioResponsable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxUsuarioResponsable.Controls.Add(Me.btnModificarResp)
        Me.gbxUsuarioResponsable.Controls.Add(Me.cbxUsuarioResp)
        Me.gbxUsuarioResponsable.Location = New System.Drawing.Point(3, 3)
        Me.gbxUsuarioResponsable.Name = "gbxUsuarioResponsable"
        Me.gbxUsuarioResponsable.Size = New System.Drawing.Size(264, 51)
        Me.gbxUsuarioResponsable.TabIndex = 19
        Me.gbxUsuarioResponsable.TabStop = False
        Me.gbxUsuarioResponsable.Text = "Responsable Carga"
        '
        'btnModificarResp
        '
        Me.btnModificarResp.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnModificarResp.Image = CType(resources.GetObject("btnModificarResp.Image"), System.Drawing.Image)
        Me.btnModificarResp.Location = New System.Drawing.Point(239, 16)
        Me.btnModificarResp.Name = "btnModificarResp"
        Me.btnModificarResp.Size = New System.Drawing.Size(25, 29)
        Me.btnModificarResp.TabIndex = 19
        Me.btnModificarResp.UseVisualStyleBackColor = True
        '
        'cbxUsuarioResp
        '
        Me.cbxUsuarioResp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxUsuarioResp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxUsuarioResp.FormattingEnabled = True
        Me.cbxUsuarioResp.Location = New System.Drawing.Point(6, 19)
        Me.cbxUsuarioResp.Name = "cbxUsuarioResp"
        Me.cbxUsuarioResp.Size = New System.Drawing.Size(227, 22)
        Me.cbxUsuarioResp.TabIndex = 18
        '
        'spcDetalleBulto
        '
        Me.spcDetalleBulto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcDetalleBulto.Location = New System.Drawing.Point(0, 0)
        Me.spcDetalleBulto.Name = "spcDetalleBulto"
        Me.spcDetalleBulto.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcDetalleBulto.Panel1
        '
        Me.spcDetalleBulto.Panel1.Controls.Add(Me.dgvDetalle)
        '
        'spcDetalleBulto.Panel2
        '
        Me.spcDetalleBulto.Panel2.Controls.Add(Me.btnGuardarCarga)
        Me.spcDetalleBulto.Panel2.Controls.Add(Me.btnCancelarCarga)
        Me.spcDetalleBulto.Panel2MinSize = 20
        Me.spcDetalleBulto.Size = New System.Drawing.Size(575, 216)
        Me.spcDetalleBulto.SplitterDistance = 183
        Me.spcDetalleBulto.TabIndex = 47
        '
        'dgvDetalle
        '
        Me.dgvDetalle.AllowUserToAddRows = False
        Me.dgvDetalle.AllowUserToDeleteRows = False
        Me.dgvDetalle.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.dgvDetalle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvDetalle.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCargada, Me.colNroRemito, Me.colNombCliente, Me.colDireccion, Me.colZonaRemito, Me.colNroCodBolsa, Me.colCantBulto})
        Me.dgvDetalle.ContextMenuStrip = Me.cmsHRCDetalle
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle30.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle30.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle30.ForeColor = System.Drawing.Color.SaddleBrown
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(105, Byte), Integer))
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDetalle.DefaultCellStyle = DataGridViewCellStyle30
        Me.dgvDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDetalle.Location = New System.Drawing.Point(0, 0)
        Me.dgvDetalle.Name = "dgvDetalle"
        Me.dgvDetalle.ReadOnly = True
        Me.dgvDetalle.RowHeadersVisible = False
        Me.dgvDetalle.RowTemplate.Height = 24
        Me.dgvDetalle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalle.Size = New System.Drawing.Size(575, 183)
        Me.dgvDetalle.TabIndex = 44
        '
        'colCargada
        '
        Me.colCargada.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colCargada.HeaderText = "Cargado"
        Me.colCargada.Name = "colCargada"
        Me.colCargada.ReadOnly = True
        Me.colCargada.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCargada.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colCargada.Width = 87
        '
        'colNroRemito
        '
        Me.colNroRemito.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colNroRemito.DataPropertyName = "vRemitoNro"
        Me.colNroRemito.HeaderText = "Nro. Remito"
        Me.colNroRemito.Name = "colNroRemito"
        Me.colNroRemito.ReadOnly = True
        Me.colNroRemito.Width = 110
        '
        'colNombCliente
        '
        Me.colNombCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colNombCliente.DataPropertyName = "vRemitoEntidadDestinoNombre"
        Me.colNombCliente.HeaderText = "Cliente"
        Me.colNombCliente.Name = "colNombCliente"
        Me.colNombCliente.ReadOnly = True
        Me.colNombCliente.Width = 78
        '
        'colDireccion
        '
        Me.colDireccion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colDireccion.DataPropertyName = "vRemitoDireccionDestino"
        Me.colDireccion.HeaderText = "Dirección"
        Me.colDireccion.Name = "colDireccion"
        Me.colDireccion.ReadOnly = True
        Me.colDireccion.Width = 94
        '
        'colZonaRemito
        '
        Me.colZonaRemito.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colZonaRemito.DataPropertyName = "vRemitoZona"
        Me.colZonaRemito.HeaderText = "Zona"
        Me.colZonaRemito.Name = "colZonaRemito"
        Me.colZonaRemito.ReadOnly = True
        Me.colZonaRemito.Width = 64
        '
        'colNroCodBolsa
        '
        Me.colNroCodBolsa.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colNroCodBolsa.DataPropertyName = "vNroCodBolsa"
        Me.colNroCodBolsa.HeaderText = "Nro. Cod. Bulto"
        Me.colNroCodBolsa.Name = "colNroCodBolsa"
        Me.colNroCodBolsa.ReadOnly = True
        Me.colNroCodBolsa.Width = 131
        '
        'colCantBulto
        '
        Me.colCantBulto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colCantBulto.DataPropertyName = "vNroBolsa"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colCantBulto.DefaultCellStyle = DataGridViewCellStyle31
        Me.colCantBulto.HeaderText = "Nro. Bulto"
        Me.colCantBulto.Name = "colCantBulto"
        Me.colCantBulto.ReadOnly = True
        Me.colCantBulto.Width = 98
        '
        'cmsHRCDetalle
        '
        Me.cmsHRCDetalle.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.cmsHRCDetalle.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnDescargarBolsa})
        Me.cmsHRCDetalle.Name = "cmsHRCDetalle"
        Me.cmsHRCDetalle.Size = New System.Drawing.Size(158, 26)
        '
        'btnDescargarBolsa
        '
        Me.btnDescargarBolsa.Name = "btnDescargarBolsa"
        Me.btnDescargarBolsa.Size = New System.Drawing.Size(157, 22)
        Me.btnDescargarBolsa.Text = "Descargar Bolsa"
        '
        'btnGuardarCarga
        '
        Me.btnGuardarCarga.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardarCarga.Location = New System.Drawing.Point(416, 2)
        Me.btnGuardarCarga.Name = "btnGuardarCarga"
        Me.btnGuardarCarga.Size = New System.Drawing.Size(73, 23)
        Me.btnGuardarCarga.TabIndex = 45
        Me.btnGuardarCarga.Text = "Guardar"
        Me.btnGuardarCarga.UseVisualStyleBackColor = True
        '
        'btnCancelarCarga
        '
        Me.btnCancelarCarga.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelarCarga.Location = New System.Drawing.Point(495, 2)
        Me.btnCancelarCarga.Name = "btnCancelarCarga"
        Me.btnCancelarCarga.Size = New System.Drawing.Size(73, 23)
        Me.btnCancelarCarga.TabIndex = 46
        Me.btnCancelarCarga.Text = "Cancelar"
        Me.btnCancelarCarga.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'FrmAdmHojaDeRuta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 640)
        Me.ContextMenuStrip = Me.cmsHojaRuta
        Me.Controls.Add(Me.tbcPestanias)
        Me.Name = "FrmAdmHojaDeRuta"
        Me.Text = "Administrar Hojas de Ruta"
        Me.tbcPestanias.ResumeLayout(False)
        Me.tabHojaRuta.ResumeLayout(False)
        Me.tabHojaRuta.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.pnlDesdeHasta.ResumeLayout(False)
        Me.pnlDesdeHasta.PerformLayout()
        Me.pnlTurnos.ResumeLayout(False)
        Me.pnlTurnos.PerformLayout()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.dgvHojaRuta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsHojaRuta.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvComprobantesHoja, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsComprobantes.ResumeLayout(False)
        Me.spcDchaAbajo.Panel1.ResumeLayout(False)
        Me.spcDchaAbajo.Panel2.ResumeLayout(False)
        CType(Me.spcDchaAbajo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcDchaAbajo.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.gbxBuscarBolsa.ResumeLayout(False)
        Me.gbxBuscarBolsa.PerformLayout()
        Me.gbxUsuarioResponsable.ResumeLayout(False)
        Me.spcDetalleBulto.Panel1.ResumeLayout(False)
        Me.spcDetalleBulto.Panel2.ResumeLayout(False)
        CType(Me.spcDetalleBulto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcDetalleBulto.ResumeLayout(False)
        CType(Me.dgvDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsHRCDetalle.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
