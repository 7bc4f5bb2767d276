Partial Class FrmAdmOrdenesTrabajo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAdmOrdenesTrabajo))
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tbcPestanias = New System.Windows.Forms.TabControl()
        Me.tbpOTrabajos = New System.Windows.Forms.TabPage()
        Me.spcPresupuestos = New System.Windows.Forms.SplitContainer()
        Me.gbxOTrabajos = New System.Windows.Forms.GroupBox()
        Me.dgvOTrabajo = New System.Windows.Forms.DataGridView()
        Me.colOrdImagenes = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colEstado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCompromiso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrdNro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrdSucursal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVehiculo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEquipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClienteSucursal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrdTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrdFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsOTrabajo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnModificar = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDeshacerEstado = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAnular = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSuperusuario = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLiberarStockBloqueado = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnIniciarServicio = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnIndicarMecanico = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnFinalizarServicio = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSupervisarServicio = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnOrdServicioAgil = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnOpcionesFactura = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOrdFactura = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOrdFactura_PruebaV = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOrdFacturaOtroCli = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOrdFacturaOtroCli_PruebaV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnGenerarPresupuesto = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnVueltaAuto = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEstadosEquipo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOrdAdvertencia = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOrdNuevaAdvertencia = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnImprimirOrden = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnRegenerarArchivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEnviarMensajeSupervisado = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEnviarMailOT = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnVerUbicacionDelVehiculo = New System.Windows.Forms.ToolStripMenuItem()
        Me.gbxPresupLinea = New System.Windows.Forms.GroupBox()
        Me.dgvOTrabLinea = New System.Windows.Forms.DataGridView()
        Me.cmsOrdenLinea = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnQuitarMecanico = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAsignarStock = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnGarantias = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbxFechaCreacionOCompromiso = New System.Windows.Forms.ComboBox()
        Me.dtpHasta = New System.Windows.Forms.DateTimePicker()
        Me.btnVerFotos = New System.Windows.Forms.Button()
        Me.chkVerOrdenAnulados = New System.Windows.Forms.CheckBox()
        Me.btnOrdDialogos = New System.Windows.Forms.Button()
        Me.cbxSucursal = New System.Windows.Forms.ComboBox()
        Me.lblSucursal = New System.Windows.Forms.Label()
        Me.tsEstados = New System.Windows.Forms.ToolStrip()
        Me.btnEstados = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpDesde = New System.Windows.Forms.DateTimePicker()
        Me.tsOTrabajo = New System.Windows.Forms.ToolStrip()
        Me.btnAgregar = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnOTNueva = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.colLinImagenes = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colCantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCodigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPresupuesto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUsuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLinPrecio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLinDescuento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLinSubTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrdenTrabajo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrdenProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLstOP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLstOT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tbcPestanias.SuspendLayout()
        Me.tbpOTrabajos.SuspendLayout()
        CType(Me.spcPresupuestos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcPresupuestos.Panel1.SuspendLayout()
        Me.spcPresupuestos.Panel2.SuspendLayout()
        Me.spcPresupuestos.SuspendLayout()
        Me.gbxOTrabajos.SuspendLayout()
        CType(Me.dgvOTrabajo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsOTrabajo.SuspendLayout()
        Me.gbxPresupLinea.SuspendLayout()
        CType(Me.dgvOTrabLinea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsOrdenLinea.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tsEstados.SuspendLayout()
        Me.tsOTrabajo.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcPestanias
        '
        Me.tbcPestanias.Controls.Add(Me.tbpOTrabajos)
        Me.tbcPestanias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcPestanias.Location = New System.Drawing.Point(0, 0)
        Me.tbcPestanias.Name = "tbcPestanias"
        Me.tbcPestanias.SelectedIndex = 0
        Me.tbcPestanias.Size = New System.Drawing.Size(1051, 561)
        Me.tbcPestanias.TabIndex = 0
        '
        'tbpOTrabajos
        '
        Me.tbpOTrabajos.Controls.Add(Me.spcPresupuestos)
        Me.tbpOTrabajos.Controls.Add(Me.GroupBox1)
        Me.tbpOTrabajos.Location = New System.Drawing.Point(4, 22)
        Me.tbpOTrabajos.Name = "tbpOTrabajos"
        Me.tbpOTrabajos.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpOTrabajos.Size = New System.Drawing.Size(1043, 535)
        Me.tbpOTrabajos.TabIndex = 0
        Me.tbpOTrabajos.Text = "Órdenes de Trabajo"
        Me.tbpOTrabajos.UseVisualStyleBackColor = True
        '
        'spcPresupuestos
        '
        Me.spcPresupuestos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.spcPresupuestos.Location = New System.Drawing.Point(0, 54)
        Me.spcPresupuestos.Name = "spcPresupuestos"
        Me.spcPresupuestos.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcPresupuestos.Panel1
        '
        Me.spcPresupuestos.Panel1.Controls.Add(Me.gbxOTrabajos)
        '
        'spcPresupuestos.Panel2
        '
        Me.spcPresupuestos.Panel2.Controls.Add(Me.gbxPresupLinea)
        Me.spcPresupuestos.Size = New System.Drawing.Size(1035, 473)
        Me.spcPresupuestos.SplitterDistance = 232
        Me.spcPresupuestos.SplitterWidth = 8
        Me.spcPresupuestos.TabIndex = 66
        '
        'gbxOTrabajos
        '
        Me.gbxOTrabajos.Controls.Add(Me.dgvOTrabajo)
        Me.gbxOTrabajos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxOTrabajos.Location = New System.Drawing.Point(0, 0)
        Me.gbxOTrabajos.Name = "gbxOTrabajos"
        Me.gbxOTrabajos.Size = New System.Drawing.Size(1035, 232)
        Me.gbxOTrabajos.TabIndex = 1
        Me.gbxOTrabajos.TabStop = False
        Me.gbxOTrabajos.Text = "Órdenes de Trabajo"
        '
        'dgvOTrabajo
        '
        Me.dgvOTrabajo.AllowUserToAddRows = False
        Me.dgvOTrabajo.AllowUserToDeleteRows = False
        Me.dgvOTrabajo.AllowUserToOrderColumns = True
        Me.dgvOTrabajo.AllowUserToResizeRows = False
        Me.dgvOTrabajo.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvOTrabajo.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.dgvOTrabajo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvOTrabajo.ColumnHeadersHeight = 29
        Me.dgvOTrabajo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colOrdImagenes, Me.colEstado, Me.DataGridViewTextBoxColumn28, Me.colCompromiso, Me.colOrdNro, Me.colOrdSucursal, Me.colVehiculo, Me.colEquipo, Me.colCliente, Me.colClienteSucursal, Me.colOrdTotal, Me.DataGridViewTextBoxColumn32, Me.colOrdFactura, Me.DataGridViewTextBoxColumn33})
        Me.dgvOTrabajo.ContextMenuStrip = Me.cmsOTrabajo
        Me.dgvOTrabajo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvOTrabajo.Location = New System.Drawing.Point(3, 16)
        Me.dgvOTrabajo.Name = "dgvOTrabajo"
        Me.dgvOTrabajo.ReadOnly = True
        Me.dgvOTrabajo.RowHeadersVisible = False
        Me.dgvOTrabajo.RowHeadersWidth = 51
        Me.dgvOTrabajo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOTrabajo.Size = New System.Drawing.Size(1029, 213)
        Me.dgvOTrabajo.TabIndex = 16
        '
        'colOrdImagenes
        '
        Me.colOrdImagenes.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colOrdImagenes.HeaderText = ""
        Me.colOrdImagenes.MinimumWidth = 6
        Me.colOrdImagenes.Name = "colOrdImagenes"
        Me.colOrdImagenes.ReadOnly = True
        Me.colOrdImagenes.Width = 6
        '
        'colEstado
        '
        Me.colEstado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colEstado.DataPropertyName = "v_Estado"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colEstado.DefaultCellStyle = DataGridViewCellStyle1
        Me.colEstado.HeaderText = "Estado"
        Me.colEstado.MinimumWidth = 6
        Me.colEstado.Name = "colEstado"
        Me.colEstado.ReadOnly = True
        Me.colEstado.Width = 65
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn28.DataPropertyName = "fecha_hora"
        DataGridViewCellStyle2.Format = "g"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DataGridViewTextBoxColumn28.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn28.HeaderText = "Fecha"
        Me.DataGridViewTextBoxColumn28.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        Me.DataGridViewTextBoxColumn28.ReadOnly = True
        Me.DataGridViewTextBoxColumn28.Width = 62
        '
        'colCompromiso
        '
        Me.colCompromiso.DataPropertyName = "fecha_compromiso"
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colCompromiso.DefaultCellStyle = DataGridViewCellStyle3
        Me.colCompromiso.HeaderText = "Compromiso"
        Me.colCompromiso.MinimumWidth = 6
        Me.colCompromiso.Name = "colCompromiso"
        Me.colCompromiso.ReadOnly = True
        Me.colCompromiso.Width = 89
        '
        'colOrdNro
        '
        Me.colOrdNro.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colOrdNro.DataPropertyName = "nro_orden"
        Me.colOrdNro.HeaderText = "Número"
        Me.colOrdNro.MinimumWidth = 6
        Me.colOrdNro.Name = "colOrdNro"
        Me.colOrdNro.ReadOnly = True
        Me.colOrdNro.Width = 69
        '
        'colOrdSucursal
        '
        Me.colOrdSucursal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colOrdSucursal.DataPropertyName = "vSucursal"
        Me.colOrdSucursal.HeaderText = "Sucursal"
        Me.colOrdSucursal.MinimumWidth = 6
        Me.colOrdSucursal.Name = "colOrdSucursal"
        Me.colOrdSucursal.ReadOnly = True
        Me.colOrdSucursal.Width = 73
        '
        'colVehiculo
        '
        Me.colVehiculo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colVehiculo.DataPropertyName = "vVehiculo"
        Me.colVehiculo.HeaderText = "Vehículo"
        Me.colVehiculo.MinimumWidth = 6
        Me.colVehiculo.Name = "colVehiculo"
        Me.colVehiculo.ReadOnly = True
        Me.colVehiculo.Width = 75
        '
        'colEquipo
        '
        Me.colEquipo.DataPropertyName = "vEquipo"
        Me.colEquipo.HeaderText = "Equipo"
        Me.colEquipo.MinimumWidth = 6
        Me.colEquipo.Name = "colEquipo"
        Me.colEquipo.ReadOnly = True
        Me.colEquipo.Visible = False
        Me.colEquipo.Width = 65
        '
        'colCliente
        '
        Me.colCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCliente.DataPropertyName = "v_ClienteAyN"
        Me.colCliente.HeaderText = "Cliente"
        Me.colCliente.MinimumWidth = 6
        Me.colCliente.Name = "colCliente"
        Me.colCliente.ReadOnly = True
        Me.colCliente.Width = 64
        '
        'colClienteSucursal
        '
        Me.colClienteSucursal.DataPropertyName = "vClienteSucursal"
        Me.colClienteSucursal.HeaderText = "Cliente Sucursal"
        Me.colClienteSucursal.MinimumWidth = 6
        Me.colClienteSucursal.Name = "colClienteSucursal"
        Me.colClienteSucursal.ReadOnly = True
        Me.colClienteSucursal.Visible = False
        Me.colClienteSucursal.Width = 108
        '
        'colOrdTotal
        '
        Me.colOrdTotal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colOrdTotal.DataPropertyName = "v_precioTotal"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "C2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.colOrdTotal.DefaultCellStyle = DataGridViewCellStyle4
        Me.colOrdTotal.HeaderText = "Total"
        Me.colOrdTotal.MinimumWidth = 6
        Me.colOrdTotal.Name = "colOrdTotal"
        Me.colOrdTotal.ReadOnly = True
        Me.colOrdTotal.Width = 56
        '
        'DataGridViewTextBoxColumn32
        '
        Me.DataGridViewTextBoxColumn32.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn32.DataPropertyName = "v_UsuarioRegistro"
        Me.DataGridViewTextBoxColumn32.HeaderText = "Vendedor"
        Me.DataGridViewTextBoxColumn32.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn32.Name = "DataGridViewTextBoxColumn32"
        Me.DataGridViewTextBoxColumn32.ReadOnly = True
        Me.DataGridViewTextBoxColumn32.Visible = False
        Me.DataGridViewTextBoxColumn32.Width = 78
        '
        'colOrdFactura
        '
        Me.colOrdFactura.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colOrdFactura.DataPropertyName = "v_NroFacturasCliente"
        Me.colOrdFactura.HeaderText = "Factura"
        Me.colOrdFactura.MinimumWidth = 6
        Me.colOrdFactura.Name = "colOrdFactura"
        Me.colOrdFactura.ReadOnly = True
        Me.colOrdFactura.Width = 68
        '
        'DataGridViewTextBoxColumn33
        '
        Me.DataGridViewTextBoxColumn33.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn33.DataPropertyName = "vObservaciones"
        Me.DataGridViewTextBoxColumn33.HeaderText = "Observación"
        Me.DataGridViewTextBoxColumn33.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        Me.DataGridViewTextBoxColumn33.ReadOnly = True
        Me.DataGridViewTextBoxColumn33.Width = 92
        '
        'cmsOTrabajo
        '
        Me.cmsOTrabajo.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsOTrabajo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnModificar, Me.btnDeshacerEstado, Me.btnAnular, Me.btnSuperusuario, Me.ToolStripSeparator2, Me.btnIniciarServicio, Me.btnIndicarMecanico, Me.btnFinalizarServicio, Me.btnSupervisarServicio, Me.ToolStripSeparator4, Me.btnOrdServicioAgil, Me.ToolStripSeparator1, Me.btnOpcionesFactura, Me.ToolStripSeparator5, Me.btnGenerarPresupuesto, Me.btnVueltaAuto, Me.btnEstadosEquipo, Me.btnOrdAdvertencia, Me.ToolStripSeparator3, Me.btnImprimirOrden, Me.btnRegenerarArchivo, Me.btnEnviarMensajeSupervisado, Me.btnEnviarMailOT, Me.btnVerUbicacionDelVehiculo})
        Me.cmsOTrabajo.Name = "cmsReimprimirPresup"
        Me.cmsOTrabajo.Size = New System.Drawing.Size(245, 528)
        '
        'btnModificar
        '
        Me.btnModificar.Image = CType(resources.GetObject("btnModificar.Image"), System.Drawing.Image)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(244, 26)
        Me.btnModificar.Text = "Modificar"
        '
        'btnDeshacerEstado
        '
        Me.btnDeshacerEstado.Image = CType(resources.GetObject("btnDeshacerEstado.Image"), System.Drawing.Image)
        Me.btnDeshacerEstado.Name = "btnDeshacerEstado"
        Me.btnDeshacerEstado.Size = New System.Drawing.Size(244, 26)
        Me.btnDeshacerEstado.Text = "Volver a Estado Anterior"
        '
        'btnAnular
        '
        Me.btnAnular.Image = CType(resources.GetObject("btnAnular.Image"), System.Drawing.Image)
        Me.btnAnular.Name = "btnAnular"
        Me.btnAnular.Size = New System.Drawing.Size(244, 26)
        Me.btnAnular.Text = "Anular"
        '
        'btnSuperusuario
        '
        Me.btnSuperusuario.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnLiberarStockBloqueado})
        Me.btnSuperusuario.Name = "btnSuperusuario"
        Me.btnSuperusuario.Size = New System.Drawing.Size(244, 26)
        Me.btnSuperusuario.Text = "Funciones para Superusuario"
        '
        'btnLiberarStockBloqueado
        '
        Me.btnLiberarStockBloqueado.Name = "btnLiberarStockBloqueado"
        Me.btnLiberarStockBloqueado.Size = New System.Drawing.Size(202, 22)
        Me.btnLiberarStockBloqueado.Text = "Liberar Stock Bloqueado"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(241, 6)
        '
        'btnIniciarServicio
        '
        Me.btnIniciarServicio.Name = "btnIniciarServicio"
        Me.btnIniciarServicio.Size = New System.Drawing.Size(244, 26)
        Me.btnIniciarServicio.Tag = "INICIAR SERVICIO"
        Me.btnIniciarServicio.Text = "Iniciar Servicio"
        '
        'btnIndicarMecanico
        '
        Me.btnIndicarMecanico.Image = CType(resources.GetObject("btnIndicarMecanico.Image"), System.Drawing.Image)
        Me.btnIndicarMecanico.Name = "btnIndicarMecanico"
        Me.btnIndicarMecanico.Size = New System.Drawing.Size(244, 26)
        Me.btnIndicarMecanico.Tag = "ASIGNAR RESPONSABLE"
        Me.btnIndicarMecanico.Text = "Indicar/Modificar Responsables"
        '
        'btnFinalizarServicio
        '
        Me.btnFinalizarServicio.Name = "btnFinalizarServicio"
        Me.btnFinalizarServicio.Size = New System.Drawing.Size(244, 26)
        Me.btnFinalizarServicio.Tag = "FINALIZAR SERVICIO"
        Me.btnFinalizarServicio.Text = "Finalizar Servicio"
        '
        'btnSupervisarServicio
        '
        Me.btnSupervisarServicio.Name = "btnSupervisarServicio"
        Me.btnSupervisarServicio.Size = New System.Drawing.Size(244, 26)
        Me.btnSupervisarServicio.Text = "Supervisar Servicio"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(241, 6)
        '
        'btnOrdServicioAgil
        '
        Me.btnOrdServicioAgil.Name = "btnOrdServicioAgil"
        Me.btnOrdServicioAgil.Size = New System.Drawing.Size(244, 26)
        Me.btnOrdServicioAgil.Text = "Servicio Ágil"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(241, 6)
        '
        'btnOpcionesFactura
        '
        Me.btnOpcionesFactura.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnOrdFactura, Me.btnOrdFactura_PruebaV, Me.btnOrdFacturaOtroCli, Me.btnOrdFacturaOtroCli_PruebaV})
        Me.btnOpcionesFactura.Name = "btnOpcionesFactura"
        Me.btnOpcionesFactura.Size = New System.Drawing.Size(244, 26)
        Me.btnOpcionesFactura.Text = "Facturar"
        '
        'btnOrdFactura
        '
        Me.btnOrdFactura.Name = "btnOrdFactura"
        Me.btnOrdFactura.Size = New System.Drawing.Size(229, 22)
        Me.btnOrdFactura.Text = "Facturar"
        '
        'btnOrdFactura_PruebaV
        '
        Me.btnOrdFactura_PruebaV.Name = "btnOrdFactura_PruebaV"
        Me.btnOrdFactura_PruebaV.Size = New System.Drawing.Size(229, 22)
        Me.btnOrdFactura_PruebaV.Text = "Facturar Prueba"
        '
        'btnOrdFacturaOtroCli
        '
        Me.btnOrdFacturaOtroCli.Name = "btnOrdFacturaOtroCli"
        Me.btnOrdFacturaOtroCli.Size = New System.Drawing.Size(229, 22)
        Me.btnOrdFacturaOtroCli.Text = "Facturar a otro cliente"
        '
        'btnOrdFacturaOtroCli_PruebaV
        '
        Me.btnOrdFacturaOtroCli_PruebaV.Name = "btnOrdFacturaOtroCli_PruebaV"
        Me.btnOrdFacturaOtroCli_PruebaV.Size = New System.Drawing.Size(229, 22)
        Me.btnOrdFacturaOtroCli_PruebaV.Text = "Facturar Prueba a otro cliente"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(241, 6)
        '
        'btnGenerarPresupuesto
        '
        Me.btnGenerarPresupuesto.Name = "btnGenerarPresupuesto"
        Me.btnGenerarPresupuesto.Size = New System.Drawing.Size(244, 26)
        Me.btnGenerarPresupuesto.Text = "Presupuesto desde OT"
        Me.btnGenerarPresupuesto.ToolTipText = "Permite generar un presupuesto a paritr de la OT, solo a modo de cargar los datos" & _
    " ya de la orden, sin que quede ninguna relacion entre ambas."
        '
        'btnVueltaAuto
        '
        Me.btnVueltaAuto.Name = "btnVueltaAuto"
        Me.btnVueltaAuto.Size = New System.Drawing.Size(244, 26)
        Me.btnVueltaAuto.Text = "Ver Vuelta al Auto"
        '
        'btnEstadosEquipo
        '
        Me.btnEstadosEquipo.Name = "btnEstadosEquipo"
        Me.btnEstadosEquipo.Size = New System.Drawing.Size(244, 26)
        Me.btnEstadosEquipo.Text = "Ver Estados del Equipo"
        '
        'btnOrdAdvertencia
        '
        Me.btnOrdAdvertencia.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnOrdNuevaAdvertencia})
        Me.btnOrdAdvertencia.Name = "btnOrdAdvertencia"
        Me.btnOrdAdvertencia.Size = New System.Drawing.Size(244, 26)
        Me.btnOrdAdvertencia.Text = "Advertencias"
        '
        'btnOrdNuevaAdvertencia
        '
        Me.btnOrdNuevaAdvertencia.Name = "btnOrdNuevaAdvertencia"
        Me.btnOrdNuevaAdvertencia.Size = New System.Drawing.Size(174, 22)
        Me.btnOrdNuevaAdvertencia.Text = "Nueva Advertencia"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(241, 6)
        '
        'btnImprimirOrden
        '
        Me.btnImprimirOrden.Name = "btnImprimirOrden"
        Me.btnImprimirOrden.Size = New System.Drawing.Size(244, 26)
        Me.btnImprimirOrden.Text = "Imprimir"
        '
        'btnRegenerarArchivo
        '
        Me.btnRegenerarArchivo.Name = "btnRegenerarArchivo"
        Me.btnRegenerarArchivo.Size = New System.Drawing.Size(244, 26)
        Me.btnRegenerarArchivo.Text = "Regenerar Archivo PDF"
        Me.btnRegenerarArchivo.ToolTipText = "Se regenera el archivo PDF"
        '
        'btnEnviarMensajeSupervisado
        '
        Me.btnEnviarMensajeSupervisado.Image = My.Resources.Resources.carta
        Me.btnEnviarMensajeSupervisado.Name = "btnEnviarMensajeSupervisado"
        Me.btnEnviarMensajeSupervisado.Size = New System.Drawing.Size(244, 26)
        Me.btnEnviarMensajeSupervisado.Text = "Reenviar SMS OT Supervisada"
        '
        'btnEnviarMailOT
        '
        Me.btnEnviarMailOT.Image = My.Resources.Resources.carta
        Me.btnEnviarMailOT.Name = "btnEnviarMailOT"
        Me.btnEnviarMailOT.Size = New System.Drawing.Size(244, 26)
        Me.btnEnviarMailOT.Text = "Enviar por Mail"
        '
        'btnVerUbicacionDelVehiculo
        '
        Me.btnVerUbicacionDelVehiculo.Image = CType(resources.GetObject("btnVerUbicacionDelVehiculo.Image"), System.Drawing.Image)
        Me.btnVerUbicacionDelVehiculo.Name = "btnVerUbicacionDelVehiculo"
        Me.btnVerUbicacionDelVehiculo.Size = New System.Drawing.Size(244, 26)
        Me.btnVerUbicacionDelVehiculo.Text = "Ver Ubicación del Vehículo"
        '
        'gbxPresupLinea
        '
        Me.gbxPresupLinea.Controls.Add(Me.dgvOTrabLinea)
        Me.gbxPresupLinea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxPresupLinea.Location = New System.Drawing.Point(0, 0)
        Me.gbxPresupLinea.Name = "gbxPresupLinea"
        Me.gbxPresupLinea.Size = New System.Drawing.Size(1035, 233)
        Me.gbxPresupLinea.TabIndex = 1
        Me.gbxPresupLinea.TabStop = False
        Me.gbxPresupLinea.Text = "Detalle de la Orden"
        '
        'dgvOTrabLinea
        '
        Me.dgvOTrabLinea.AllowUserToAddRows = False
        Me.dgvOTrabLinea.AllowUserToDeleteRows = False
        Me.dgvOTrabLinea.AllowUserToOrderColumns = True
        Me.dgvOTrabLinea.AllowUserToResizeRows = False
        Me.dgvOTrabLinea.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.dgvOTrabLinea.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvOTrabLinea.ColumnHeadersHeight = 29
        Me.dgvOTrabLinea.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLinImagenes, Me.colCantidad, Me.colCodigo, Me.colDescripcion, Me.colPresupuesto, Me.colUsuario, Me.colLinPrecio, Me.colLinDescuento, Me.colLinSubTotal, Me.colOrdenTrabajo, Me.colOrdenProducto, Me.colLstOP, Me.colLstOT})
        Me.dgvOTrabLinea.ContextMenuStrip = Me.cmsOrdenLinea
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(36, Byte), Integer))
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(105, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvOTrabLinea.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvOTrabLinea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvOTrabLinea.Location = New System.Drawing.Point(3, 16)
        Me.dgvOTrabLinea.MultiSelect = False
        Me.dgvOTrabLinea.Name = "dgvOTrabLinea"
        Me.dgvOTrabLinea.ReadOnly = True
        Me.dgvOTrabLinea.RowHeadersVisible = False
        Me.dgvOTrabLinea.RowHeadersWidth = 51
        Me.dgvOTrabLinea.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOTrabLinea.Size = New System.Drawing.Size(1029, 214)
        Me.dgvOTrabLinea.TabIndex = 9
        '
        'cmsOrdenLinea
        '
        Me.cmsOrdenLinea.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsOrdenLinea.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnQuitarMecanico, Me.btnAsignarStock, Me.btnGarantias})
        Me.cmsOrdenLinea.Name = "cmsOrdenLinea"
        Me.cmsOrdenLinea.Size = New System.Drawing.Size(219, 82)
        '
        'btnQuitarMecanico
        '
        Me.btnQuitarMecanico.Image = CType(resources.GetObject("btnQuitarMecanico.Image"), System.Drawing.Image)
        Me.btnQuitarMecanico.Name = "btnQuitarMecanico"
        Me.btnQuitarMecanico.Size = New System.Drawing.Size(218, 26)
        Me.btnQuitarMecanico.Text = "Quitar Responsable"
        '
        'btnAsignarStock
        '
        Me.btnAsignarStock.Image = CType(resources.GetObject("btnAsignarStock.Image"), System.Drawing.Image)
        Me.btnAsignarStock.Name = "btnAsignarStock"
        Me.btnAsignarStock.Size = New System.Drawing.Size(218, 26)
        Me.btnAsignarStock.Tag = "AGREGAR PRODUCTO_STK A ORDEN"
        Me.btnAsignarStock.Text = "Asignar Producto de Stock"
        '
        'btnGarantias
        '
        Me.btnGarantias.Image = CType(resources.GetObject("btnGarantias.Image"), System.Drawing.Image)
        Me.btnGarantias.Name = "btnGarantias"
        Me.btnGarantias.Size = New System.Drawing.Size(218, 26)
        Me.btnGarantias.Text = "Garantías"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cbxFechaCreacionOCompromiso)
        Me.GroupBox1.Controls.Add(Me.dtpHasta)
        Me.GroupBox1.Controls.Add(Me.btnVerFotos)
        Me.GroupBox1.Controls.Add(Me.chkVerOrdenAnulados)
        Me.GroupBox1.Controls.Add(Me.btnOrdDialogos)
        Me.GroupBox1.Controls.Add(Me.cbxSucursal)
        Me.GroupBox1.Controls.Add(Me.lblSucursal)
        Me.GroupBox1.Controls.Add(Me.tsEstados)
        Me.GroupBox1.Controls.Add(Me.btnBuscar)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.dtpDesde)
        Me.GroupBox1.Controls.Add(Me.tsOTrabajo)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(11, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1027, 46)
        Me.GroupBox1.TabIndex = 65
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Buscar"
        '
        'cbxFechaCreacionOCompromiso
        '
        Me.cbxFechaCreacionOCompromiso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFechaCreacionOCompromiso.FormattingEnabled = True
        Me.cbxFechaCreacionOCompromiso.Location = New System.Drawing.Point(345, 17)
        Me.cbxFechaCreacionOCompromiso.Name = "cbxFechaCreacionOCompromiso"
        Me.cbxFechaCreacionOCompromiso.Size = New System.Drawing.Size(106, 21)
        Me.cbxFechaCreacionOCompromiso.TabIndex = 194
        Me.ttp.SetToolTip(Me.cbxFechaCreacionOCompromiso, "Filtar por Fecha de Creacion o por Fecha de Compromiso")
        '
        'dtpHasta
        '
        Me.dtpHasta.CustomFormat = "dd/MM/yy HH:mm"
        Me.dtpHasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpHasta.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.dtpHasta.Location = New System.Drawing.Point(219, 17)
        Me.dtpHasta.Name = "dtpHasta"
        Me.dtpHasta.Size = New System.Drawing.Size(120, 21)
        Me.dtpHasta.TabIndex = 171
        Me.dtpHasta.Value = New Date(2023, 9, 8, 23, 59, 0, 0)
        '
        'btnVerFotos
        '
        Me.btnVerFotos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVerFotos.Image = My.Resources.Resources.eye
        Me.btnVerFotos.Location = New System.Drawing.Point(959, 13)
        Me.btnVerFotos.Name = "btnVerFotos"
        Me.btnVerFotos.Size = New System.Drawing.Size(28, 28)
        Me.btnVerFotos.TabIndex = 193
        Me.btnVerFotos.UseVisualStyleBackColor = True
        '
        'chkVerOrdenAnulados
        '
        Me.chkVerOrdenAnulados.AutoSize = True
        Me.chkVerOrdenAnulados.Location = New System.Drawing.Point(556, 19)
        Me.chkVerOrdenAnulados.Name = "chkVerOrdenAnulados"
        Me.chkVerOrdenAnulados.Size = New System.Drawing.Size(78, 17)
        Me.chkVerOrdenAnulados.TabIndex = 192
        Me.chkVerOrdenAnulados.Text = "Anulados"
        Me.ToolTip1.SetToolTip(Me.chkVerOrdenAnulados, "Ver ordenes anuladas")
        Me.chkVerOrdenAnulados.UseVisualStyleBackColor = True
        '
        'btnOrdDialogos
        '
        Me.btnOrdDialogos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOrdDialogos.Location = New System.Drawing.Point(993, 13)
        Me.btnOrdDialogos.Name = "btnOrdDialogos"
        Me.btnOrdDialogos.Size = New System.Drawing.Size(28, 28)
        Me.btnOrdDialogos.TabIndex = 191
        Me.ToolTip1.SetToolTip(Me.btnOrdDialogos, "Detalle del Presupuesto")
        Me.btnOrdDialogos.UseVisualStyleBackColor = True
        '
        'cbxSucursal
        '
        Me.cbxSucursal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSucursal.FormattingEnabled = True
        Me.cbxSucursal.Location = New System.Drawing.Point(683, 16)
        Me.cbxSucursal.Name = "cbxSucursal"
        Me.cbxSucursal.Size = New System.Drawing.Size(104, 21)
        Me.cbxSucursal.TabIndex = 178
        '
        'lblSucursal
        '
        Me.lblSucursal.AutoSize = True
        Me.lblSucursal.ForeColor = System.Drawing.Color.Black
        Me.lblSucursal.Location = New System.Drawing.Point(642, 20)
        Me.lblSucursal.Name = "lblSucursal"
        Me.lblSucursal.Size = New System.Drawing.Size(37, 13)
        Me.lblSucursal.TabIndex = 177
        Me.lblSucursal.Text = "Suc.:"
        '
        'tsEstados
        '
        Me.tsEstados.Dock = System.Windows.Forms.DockStyle.None
        Me.tsEstados.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsEstados.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnEstados})
        Me.tsEstados.Location = New System.Drawing.Point(454, 15)
        Me.tsEstados.Name = "tsEstados"
        Me.tsEstados.Size = New System.Drawing.Size(72, 25)
        Me.tsEstados.TabIndex = 176
        Me.tsEstados.Text = "ToolStrip1"
        '
        'btnEstados
        '
        Me.btnEstados.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnEstados.Image = CType(resources.GetObject("btnEstados.Image"), System.Drawing.Image)
        Me.btnEstados.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEstados.Name = "btnEstados"
        Me.btnEstados.Size = New System.Drawing.Size(60, 22)
        Me.btnEstados.Text = "Estados"
        '
        'btnBuscar
        '
        Me.btnBuscar.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscar.ForeColor = System.Drawing.Color.Black
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"), System.Drawing.Image)
        Me.btnBuscar.Location = New System.Drawing.Point(792, 11)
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
        Me.Label1.Location = New System.Drawing.Point(174, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 172
        Me.Label1.Text = "Hasta:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(2, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 170
        Me.Label2.Text = "Desde:"
        '
        'dtpDesde
        '
        Me.dtpDesde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDesde.Location = New System.Drawing.Point(51, 17)
        Me.dtpDesde.Name = "dtpDesde"
        Me.dtpDesde.Size = New System.Drawing.Size(120, 21)
        Me.dtpDesde.TabIndex = 169
        '
        'tsOTrabajo
        '
        Me.tsOTrabajo.Dock = System.Windows.Forms.DockStyle.None
        Me.tsOTrabajo.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsOTrabajo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAgregar})
        Me.tsOTrabajo.Location = New System.Drawing.Point(831, 13)
        Me.tsOTrabajo.Name = "tsOTrabajo"
        Me.tsOTrabajo.Size = New System.Drawing.Size(94, 27)
        Me.tsOTrabajo.TabIndex = 173
        Me.tsOTrabajo.Text = "ToolStrip1"
        '
        'btnAgregar
        '
        Me.btnAgregar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnOTNueva})
        Me.btnAgregar.Image = CType(resources.GetObject("btnAgregar.Image"), System.Drawing.Image)
        Me.btnAgregar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(82, 24)
        Me.btnAgregar.Text = "Agregar"
        '
        'btnOTNueva
        '
        Me.btnOTNueva.Name = "btnOTNueva"
        Me.btnOTNueva.Size = New System.Drawing.Size(164, 22)
        Me.btnOTNueva.Text = "Orden de Trabajo"
        '
        'colLinImagenes
        '
        Me.colLinImagenes.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colLinImagenes.HeaderText = ""
        Me.colLinImagenes.MinimumWidth = 6
        Me.colLinImagenes.Name = "colLinImagenes"
        Me.colLinImagenes.ReadOnly = True
        Me.colLinImagenes.Width = 6
        '
        'colCantidad
        '
        Me.colCantidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCantidad.DataPropertyName = "cantidad"
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.colCantidad.DefaultCellStyle = DataGridViewCellStyle9
        Me.colCantidad.HeaderText = "#"
        Me.colCantidad.MinimumWidth = 6
        Me.colCantidad.Name = "colCantidad"
        Me.colCantidad.ReadOnly = True
        Me.colCantidad.Width = 39
        '
        'colCodigo
        '
        Me.colCodigo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colCodigo.DataPropertyName = "codigo"
        Me.colCodigo.HeaderText = "Código"
        Me.colCodigo.MinimumWidth = 6
        Me.colCodigo.Name = "colCodigo"
        Me.colCodigo.ReadOnly = True
        Me.colCodigo.Width = 65
        '
        'colDescripcion
        '
        Me.colDescripcion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDescripcion.DataPropertyName = "vDescripcionCompleta"
        Me.colDescripcion.HeaderText = "Descripción"
        Me.colDescripcion.MinimumWidth = 6
        Me.colDescripcion.Name = "colDescripcion"
        Me.colDescripcion.ReadOnly = True
        Me.colDescripcion.Width = 88
        '
        'colPresupuesto
        '
        Me.colPresupuesto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPresupuesto.DataPropertyName = "vNroPresupuesto"
        Me.colPresupuesto.HeaderText = "Presupuesto"
        Me.colPresupuesto.MinimumWidth = 6
        Me.colPresupuesto.Name = "colPresupuesto"
        Me.colPresupuesto.ReadOnly = True
        Me.colPresupuesto.Width = 91
        '
        'colUsuario
        '
        Me.colUsuario.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUsuario.DataPropertyName = "vUsuarios"
        Me.colUsuario.HeaderText = "Responsable"
        Me.colUsuario.MinimumWidth = 6
        Me.colUsuario.Name = "colUsuario"
        Me.colUsuario.ReadOnly = True
        Me.colUsuario.Width = 94
        '
        'colLinPrecio
        '
        Me.colLinPrecio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colLinPrecio.DataPropertyName = "precio"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "C2"
        Me.colLinPrecio.DefaultCellStyle = DataGridViewCellStyle10
        Me.colLinPrecio.HeaderText = "P.U. c/IVA"
        Me.colLinPrecio.MinimumWidth = 6
        Me.colLinPrecio.Name = "colLinPrecio"
        Me.colLinPrecio.ReadOnly = True
        Me.colLinPrecio.Width = 84
        '
        'colLinDescuento
        '
        Me.colLinDescuento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colLinDescuento.DataPropertyName = "descuento"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "C2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.colLinDescuento.DefaultCellStyle = DataGridViewCellStyle6
        Me.colLinDescuento.HeaderText = "Desc/Rec"
        Me.colLinDescuento.MinimumWidth = 6
        Me.colLinDescuento.Name = "colLinDescuento"
        Me.colLinDescuento.ReadOnly = True
        Me.colLinDescuento.Width = 82
        '
        'colLinSubTotal
        '
        Me.colLinSubTotal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colLinSubTotal.DataPropertyName = "vTotalLinea"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "C2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.colLinSubTotal.DefaultCellStyle = DataGridViewCellStyle5
        Me.colLinSubTotal.HeaderText = "Sub Total"
        Me.colLinSubTotal.MinimumWidth = 6
        Me.colLinSubTotal.Name = "colLinSubTotal"
        Me.colLinSubTotal.ReadOnly = True
        Me.colLinSubTotal.Width = 78
        '
        'colOrdenTrabajo
        '
        Me.colOrdenTrabajo.DataPropertyName = "OrdenTrabajo"
        Me.colOrdenTrabajo.HeaderText = "orden_trabajo"
        Me.colOrdenTrabajo.MinimumWidth = 6
        Me.colOrdenTrabajo.Name = "colOrdenTrabajo"
        Me.colOrdenTrabajo.ReadOnly = True
        Me.colOrdenTrabajo.Visible = False
        Me.colOrdenTrabajo.Width = 125
        '
        'colOrdenProducto
        '
        Me.colOrdenProducto.DataPropertyName = "OrdenProducto"
        Me.colOrdenProducto.HeaderText = "orden_producto"
        Me.colOrdenProducto.MinimumWidth = 6
        Me.colOrdenProducto.Name = "colOrdenProducto"
        Me.colOrdenProducto.ReadOnly = True
        Me.colOrdenProducto.Visible = False
        Me.colOrdenProducto.Width = 125
        '
        'colLstOP
        '
        Me.colLstOP.DataPropertyName = "lstOP"
        Me.colLstOP.HeaderText = "lstOP"
        Me.colLstOP.MinimumWidth = 6
        Me.colLstOP.Name = "colLstOP"
        Me.colLstOP.ReadOnly = True
        Me.colLstOP.Visible = False
        Me.colLstOP.Width = 125
        '
        'colLstOT
        '
        Me.colLstOT.DataPropertyName = "lstOT"
        Me.colLstOT.HeaderText = "lstOT"
        Me.colLstOT.MinimumWidth = 6
        Me.colLstOT.Name = "colLstOT"
        Me.colLstOT.ReadOnly = True
        Me.colLstOT.Visible = False
        Me.colLstOT.Width = 125
        '
        'FrmAdmOrdenesTrabajo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.ClientSize = New System.Drawing.Size(1051, 561)
        Me.Controls.Add(Me.tbcPestanias)
        Me.KeyPreview = True
        Me.Name = "FrmAdmOrdenesTrabajo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Órdenes de Trabajo"
        Me.tbcPestanias.ResumeLayout(False)
        Me.tbpOTrabajos.ResumeLayout(False)
        Me.spcPresupuestos.Panel1.ResumeLayout(False)
        Me.spcPresupuestos.Panel2.ResumeLayout(False)
        CType(Me.spcPresupuestos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcPresupuestos.ResumeLayout(False)
        Me.gbxOTrabajos.ResumeLayout(False)
        CType(Me.dgvOTrabajo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsOTrabajo.ResumeLayout(False)
        Me.gbxPresupLinea.ResumeLayout(False)
        CType(Me.dgvOTrabLinea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsOrdenLinea.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tsEstados.ResumeLayout(False)
        Me.tsEstados.PerformLayout()
        Me.tsOTrabajo.ResumeLayout(False)
        Me.tsOTrabajo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
