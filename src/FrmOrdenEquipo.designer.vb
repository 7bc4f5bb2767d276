Partial Class FrmOrdenEquipo
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrdenEquipo))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.spcTodo = New System.Windows.Forms.SplitContainer()
        Me.gbxPresup = New System.Windows.Forms.GroupBox()
        Me.lblCantImagenesAdjuntadas = New System.Windows.Forms.Label()
        Me.lblNroOrden = New System.Windows.Forms.Label()
        Me.btnImportarFoto = New System.Windows.Forms.Button()
        Me.dtpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.gbxDatos = New System.Windows.Forms.GroupBox()
        Me.txtEquipo = New System.Windows.Forms.TextBox()
        Me.btnModificarCliente = New System.Windows.Forms.Button()
        Me.pnlDatosCliente = New System.Windows.Forms.Panel()
        Me.btnEstadoCuenta = New System.Windows.Forms.Button()
        Me.lblTitDatosCliente = New System.Windows.Forms.Label()
        Me.lklEstadoEquipo = New System.Windows.Forms.LinkLabel()
        Me.btnModificarEquipo = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.lblEquipo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.spcLineas = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAbajo = New System.Windows.Forms.Button()
        Me.btnArriba = New System.Windows.Forms.Button()
        Me.dgvLineas = New System.Windows.Forms.DataGridView()
        Me.colProd = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colAnulado = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colCantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCodigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescuento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSubTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrdenTrabajo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrdenProducto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLstOT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLstOP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsLineas = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnModificarDescripcion = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnProductoStk = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnModificarPrecio = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDescuento = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnRecargo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnQuitarPromo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnQuitar = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAnularTrabajo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnModificarCantidad = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.spcAgregarLinea = New System.Windows.Forms.SplitContainer()
        Me.txtTrabajo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnBuscarTrabajos = New System.Windows.Forms.Button()
        Me.btnAgregarDescuentos = New System.Windows.Forms.Button()
        Me.txtProducto = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnBuscarProductoStk = New System.Windows.Forms.Button()
        Me.btnTraerPresupuesto = New System.Windows.Forms.Button()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblTitTotal = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.erpAdvertencia = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tmrPresupuestos = New System.Windows.Forms.Timer(Me.components)
        CType(Me.spcTodo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcTodo.Panel1.SuspendLayout()
        Me.spcTodo.Panel2.SuspendLayout()
        Me.spcTodo.SuspendLayout()
        Me.gbxPresup.SuspendLayout()
        Me.gbxDatos.SuspendLayout()
        Me.pnlDatosCliente.SuspendLayout()
        CType(Me.spcLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcLineas.Panel1.SuspendLayout()
        Me.spcLineas.Panel2.SuspendLayout()
        Me.spcLineas.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsLineas.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.spcAgregarLinea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcAgregarLinea.Panel1.SuspendLayout()
        Me.spcAgregarLinea.Panel2.SuspendLayout()
        Me.spcAgregarLinea.SuspendLayout()
        CType(Me.erpAdvertencia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'spcTodo
        '
        Me.spcTodo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcTodo.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcTodo.IsSplitterFixed = True
        Me.spcTodo.Location = New System.Drawing.Point(0, 0)
        Me.spcTodo.Name = "spcTodo"
        Me.spcTodo.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcTodo.Panel1
        '
        Me.spcTodo.Panel1.Controls.Add(Me.gbxPresup)
        Me.spcTodo.Panel1.Controls.Add(Me.gbxDatos)
        '
        'spcTodo.Panel2
        '
        Me.spcTodo.Panel2.Controls.Add(Me.spcLineas)
        Me.spcTodo.Panel2.Controls.Add(Me.GroupBox1)
        Me.spcTodo.Panel2.Controls.Add(Me.txtObservaciones)
        Me.spcTodo.Panel2.Controls.Add(Me.lblTotal)
        Me.spcTodo.Panel2.Controls.Add(Me.lblTitTotal)
        Me.spcTodo.Panel2.Controls.Add(Me.Label10)
        Me.spcTodo.Panel2.Controls.Add(Me.btnCancelar)
        Me.spcTodo.Panel2.Controls.Add(Me.btnAceptar)
        Me.spcTodo.Size = New System.Drawing.Size(784, 561)
        Me.spcTodo.SplitterDistance = 140
        Me.spcTodo.SplitterWidth = 8
        Me.spcTodo.TabIndex = 0
        '
        'gbxPresup
        '
        Me.gbxPresup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxPresup.Controls.Add(Me.lblCantImagenesAdjuntadas)
        Me.gbxPresup.Controls.Add(Me.lblNroOrden)
        Me.gbxPresup.Controls.Add(Me.btnImportarFoto)
        Me.gbxPresup.Controls.Add(Me.dtpFechaFin)
        Me.gbxPresup.Controls.Add(Me.Label8)
        Me.gbxPresup.Controls.Add(Me.lblFecha)
        Me.gbxPresup.Controls.Add(Me.Label5)
        Me.gbxPresup.Controls.Add(Me.Label6)
        Me.gbxPresup.Location = New System.Drawing.Point(578, 3)
        Me.gbxPresup.Name = "gbxPresup"
        Me.gbxPresup.Size = New System.Drawing.Size(202, 142)
        Me.gbxPresup.TabIndex = 3
        Me.gbxPresup.TabStop = False
        Me.gbxPresup.Text = "Orden de Trabajo"
        '
        'lblCantImagenesAdjuntadas
        '
        Me.lblCantImagenesAdjuntadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCantImagenesAdjuntadas.Location = New System.Drawing.Point(6, 115)
        Me.lblCantImagenesAdjuntadas.Name = "lblCantImagenesAdjuntadas"
        Me.lblCantImagenesAdjuntadas.Size = New System.Drawing.Size(181, 13)
        Me.lblCantImagenesAdjuntadas.TabIndex = 49
        Me.lblCantImagenesAdjuntadas.Text = "Cantidad de imágenes  # 0"
        Me.lblCantImagenesAdjuntadas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNroOrden
        '
        Me.lblNroOrden.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNroOrden.AutoSize = True
        Me.lblNroOrden.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNroOrden.Location = New System.Drawing.Point(85, 19)
        Me.lblNroOrden.Name = "lblNroOrden"
        Me.lblNroOrden.Size = New System.Drawing.Size(95, 13)
        Me.lblNroOrden.TabIndex = 3
        Me.lblNroOrden.Text = "0000-00000000"
        '
        'btnImportarFoto
        '
        Me.btnImportarFoto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportarFoto.Image = My.Resources.Resources.eye
        Me.btnImportarFoto.Location = New System.Drawing.Point(85, 87)
        Me.btnImportarFoto.Name = "btnImportarFoto"
        Me.btnImportarFoto.Size = New System.Drawing.Size(108, 23)
        Me.btnImportarFoto.TabIndex = 48
        Me.btnImportarFoto.Text = "Imágenes"
        Me.btnImportarFoto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnImportarFoto.UseVisualStyleBackColor = True
        '
        'dtpFechaFin
        '
        Me.dtpFechaFin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpFechaFin.CustomFormat = "dd/MM/yyyy HH:mm"
        Me.dtpFechaFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaFin.Location = New System.Drawing.Point(78, 61)
        Me.dtpFechaFin.Name = "dtpFechaFin"
        Me.dtpFechaFin.Size = New System.Drawing.Size(115, 20)
        Me.dtpFechaFin.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 64)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Compromiso:"
        '
        'lblFecha
        '
        Me.lblFecha.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(85, 40)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(65, 13)
        Me.lblFecha.TabIndex = 0
        Me.lblFecha.Text = "01/01/1900"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(51, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Alta:"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Nro Orden:"
        '
        'gbxDatos
        '
        Me.gbxDatos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxDatos.Controls.Add(Me.txtEquipo)
        Me.gbxDatos.Controls.Add(Me.btnModificarCliente)
        Me.gbxDatos.Controls.Add(Me.pnlDatosCliente)
        Me.gbxDatos.Controls.Add(Me.lklEstadoEquipo)
        Me.gbxDatos.Controls.Add(Me.btnModificarEquipo)
        Me.gbxDatos.Controls.Add(Me.Label2)
        Me.gbxDatos.Controls.Add(Me.btnBuscarCliente)
        Me.gbxDatos.Controls.Add(Me.lblEquipo)
        Me.gbxDatos.Controls.Add(Me.Label1)
        Me.gbxDatos.Controls.Add(Me.lblCliente)
        Me.gbxDatos.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxDatos.Location = New System.Drawing.Point(3, 0)
        Me.gbxDatos.Name = "gbxDatos"
        Me.gbxDatos.Size = New System.Drawing.Size(569, 137)
        Me.gbxDatos.TabIndex = 2
        Me.gbxDatos.TabStop = False
        Me.gbxDatos.Text = "Datos"
        '
        'txtEquipo
        '
        Me.txtEquipo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEquipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEquipo.Location = New System.Drawing.Point(56, 32)
        Me.txtEquipo.Name = "txtEquipo"
        Me.txtEquipo.Size = New System.Drawing.Size(249, 22)
        Me.txtEquipo.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtEquipo, "Código Equipo")
        '
        'btnModificarCliente
        '
        Me.btnModificarCliente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModificarCliente.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModificarCliente.ForeColor = System.Drawing.Color.Black
        Me.btnModificarCliente.Image = CType(resources.GetObject("btnModificarCliente.Image"), System.Drawing.Image)
        Me.btnModificarCliente.Location = New System.Drawing.Point(518, 7)
        Me.btnModificarCliente.Name = "btnModificarCliente"
        Me.btnModificarCliente.Size = New System.Drawing.Size(26, 26)
        Me.btnModificarCliente.TabIndex = 9
        Me.btnModificarCliente.Tag = "ACTUALIZAR CLIENTE"
        Me.btnModificarCliente.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnModificarCliente, "Modificar datos del cliente")
        Me.btnModificarCliente.UseVisualStyleBackColor = True
        '
        'pnlDatosCliente
        '
        Me.pnlDatosCliente.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDatosCliente.Controls.Add(Me.btnEstadoCuenta)
        Me.pnlDatosCliente.Controls.Add(Me.lblTitDatosCliente)
        Me.pnlDatosCliente.Location = New System.Drawing.Point(3, 73)
        Me.pnlDatosCliente.Name = "pnlDatosCliente"
        Me.pnlDatosCliente.Size = New System.Drawing.Size(562, 62)
        Me.pnlDatosCliente.TabIndex = 8
        '
        'btnEstadoCuenta
        '
        Me.btnEstadoCuenta.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEstadoCuenta.ForeColor = System.Drawing.Color.Black
        Me.btnEstadoCuenta.Image = CType(resources.GetObject("btnEstadoCuenta.Image"), System.Drawing.Image)
        Me.btnEstadoCuenta.Location = New System.Drawing.Point(3, 3)
        Me.btnEstadoCuenta.Name = "btnEstadoCuenta"
        Me.btnEstadoCuenta.Size = New System.Drawing.Size(26, 26)
        Me.btnEstadoCuenta.TabIndex = 8
        Me.btnEstadoCuenta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnEstadoCuenta, "Ver Estado de Cuenta")
        Me.btnEstadoCuenta.UseVisualStyleBackColor = True
        '
        'lblTitDatosCliente
        '
        Me.lblTitDatosCliente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitDatosCliente.AutoSize = True
        Me.lblTitDatosCliente.Location = New System.Drawing.Point(153, 19)
        Me.lblTitDatosCliente.Name = "lblTitDatosCliente"
        Me.lblTitDatosCliente.Size = New System.Drawing.Size(93, 13)
        Me.lblTitDatosCliente.TabIndex = 7
        Me.lblTitDatosCliente.Text = "(Datos del Cliente)"
        '
        'lklEstadoEquipo
        '
        Me.lklEstadoEquipo.AutoSize = True
        Me.lklEstadoEquipo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklEstadoEquipo.ForeColor = System.Drawing.Color.Black
        Me.lklEstadoEquipo.Location = New System.Drawing.Point(311, 37)
        Me.lklEstadoEquipo.Name = "lklEstadoEquipo"
        Me.lklEstadoEquipo.Size = New System.Drawing.Size(108, 13)
        Me.lklEstadoEquipo.TabIndex = 7
        Me.lklEstadoEquipo.TabStop = True
        Me.lklEstadoEquipo.Text = "Estado del Equipo"
        Me.ToolTip1.SetToolTip(Me.lklEstadoEquipo, "Estado del Equipo")
        '
        'btnModificarEquipo
        '
        Me.btnModificarEquipo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModificarEquipo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModificarEquipo.ForeColor = System.Drawing.Color.Black
        Me.btnModificarEquipo.Image = CType(resources.GetObject("btnModificarEquipo.Image"), System.Drawing.Image)
        Me.btnModificarEquipo.Location = New System.Drawing.Point(517, 37)
        Me.btnModificarEquipo.Name = "btnModificarEquipo"
        Me.btnModificarEquipo.Size = New System.Drawing.Size(26, 26)
        Me.btnModificarEquipo.TabIndex = 6
        Me.btnModificarEquipo.Tag = "ACTUALIZAR EQUIPO"
        Me.btnModificarEquipo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnModificarEquipo, "Modificar datos del Equipo")
        Me.btnModificarEquipo.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Equipo:"
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBuscarCliente.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarCliente.ForeColor = System.Drawing.Color.Black
        Me.btnBuscarCliente.Image = CType(resources.GetObject("btnBuscarCliente.Image"), System.Drawing.Image)
        Me.btnBuscarCliente.Location = New System.Drawing.Point(487, 8)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(26, 26)
        Me.btnBuscarCliente.TabIndex = 5
        Me.btnBuscarCliente.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnBuscarCliente, "Buscar Cliente")
        Me.btnBuscarCliente.UseVisualStyleBackColor = True
        '
        'lblEquipo
        '
        Me.lblEquipo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEquipo.AutoEllipsis = True
        Me.lblEquipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEquipo.Location = New System.Drawing.Point(53, 57)
        Me.lblEquipo.Name = "lblEquipo"
        Me.lblEquipo.Size = New System.Drawing.Size(427, 13)
        Me.lblEquipo.TabIndex = 1
        Me.lblEquipo.Text = "Equipo"
        Me.lblEquipo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Cliente:"
        '
        'lblCliente
        '
        Me.lblCliente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCliente.AutoEllipsis = True
        Me.lblCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCliente.Location = New System.Drawing.Point(53, 13)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(427, 16)
        Me.lblCliente.TabIndex = 0
        Me.lblCliente.Text = "Cliente"
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'spcLineas
        '
        Me.spcLineas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spcLineas.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcLineas.IsSplitterFixed = True
        Me.spcLineas.Location = New System.Drawing.Point(3, 63)
        Me.spcLineas.Name = "spcLineas"
        '
        'spcLineas.Panel1
        '
        Me.spcLineas.Panel1.Controls.Add(Me.Panel1)
        '
        'spcLineas.Panel2
        '
        Me.spcLineas.Panel2.Controls.Add(Me.dgvLineas)
        Me.spcLineas.Size = New System.Drawing.Size(769, 249)
        Me.spcLineas.SplitterDistance = 36
        Me.spcLineas.SplitterWidth = 6
        Me.spcLineas.TabIndex = 9
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnAbajo)
        Me.Panel1.Controls.Add(Me.btnArriba)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(36, 249)
        Me.Panel1.TabIndex = 2
        '
        'btnAbajo
        '
        Me.btnAbajo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbajo.Image = CType(resources.GetObject("btnAbajo.Image"), System.Drawing.Image)
        Me.btnAbajo.Location = New System.Drawing.Point(7, 145)
        Me.btnAbajo.Name = "btnAbajo"
        Me.btnAbajo.Size = New System.Drawing.Size(23, 37)
        Me.btnAbajo.TabIndex = 44
        Me.btnAbajo.UseVisualStyleBackColor = True
        '
        'btnArriba
        '
        Me.btnArriba.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnArriba.Image = CType(resources.GetObject("btnArriba.Image"), System.Drawing.Image)
        Me.btnArriba.Location = New System.Drawing.Point(7, 84)
        Me.btnArriba.Name = "btnArriba"
        Me.btnArriba.Size = New System.Drawing.Size(23, 37)
        Me.btnArriba.TabIndex = 43
        Me.btnArriba.UseVisualStyleBackColor = True
        '
        'dgvLineas
        '
        Me.dgvLineas.AllowUserToAddRows = False
        Me.dgvLineas.AllowUserToDeleteRows = False
        Me.dgvLineas.AllowUserToOrderColumns = True
        Me.dgvLineas.AllowUserToResizeRows = False
        Me.dgvLineas.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.dgvLineas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvLineas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colProd, Me.colAnulado, Me.colCantidad, Me.colCodigo, Me.colDescripcion, Me.colImporte, Me.colDescuento, Me.colSubTotal, Me.colOrdenTrabajo, Me.colOrdenProducto, Me.colLstOT, Me.colLstOP})
        Me.dgvLineas.ContextMenuStrip = Me.cmsLineas
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(36, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(105, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLineas.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLineas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLineas.Location = New System.Drawing.Point(0, 0)
        Me.dgvLineas.MultiSelect = False
        Me.dgvLineas.Name = "dgvLineas"
        Me.dgvLineas.ReadOnly = True
        Me.dgvLineas.RowHeadersVisible = False
        Me.dgvLineas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLineas.Size = New System.Drawing.Size(727, 249)
        Me.dgvLineas.TabIndex = 7
        '
        'colProd
        '
        Me.colProd.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colProd.HeaderText = ""
        Me.colProd.Name = "colProd"
        Me.colProd.ReadOnly = True
        Me.colProd.Width = 20
        '
        'colAnulado
        '
        Me.colAnulado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colAnulado.HeaderText = ""
        Me.colAnulado.Name = "colAnulado"
        Me.colAnulado.ReadOnly = True
        Me.colAnulado.ToolTipText = "Anulado"
        Me.colAnulado.Width = 20
        '
        'colCantidad
        '
        Me.colCantidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCantidad.DataPropertyName = "cantidad"
        Me.colCantidad.HeaderText = "#"
        Me.colCantidad.Name = "colCantidad"
        Me.colCantidad.ReadOnly = True
        Me.colCantidad.Width = 39
        '
        'colCodigo
        '
        Me.colCodigo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCodigo.DataPropertyName = "codigo"
        Me.colCodigo.HeaderText = "Código"
        Me.colCodigo.Name = "colCodigo"
        Me.colCodigo.ReadOnly = True
        Me.colCodigo.Width = 65
        '
        'colDescripcion
        '
        Me.colDescripcion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDescripcion.DataPropertyName = "descripcion"
        Me.colDescripcion.HeaderText = "Descripción"
        Me.colDescripcion.Name = "colDescripcion"
        Me.colDescripcion.ReadOnly = True
        '
        'colImporte
        '
        Me.colImporte.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colImporte.DataPropertyName = "precio"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "C2"
        Me.colImporte.DefaultCellStyle = DataGridViewCellStyle2
        Me.colImporte.HeaderText = "P.U."
        Me.colImporte.Name = "colImporte"
        Me.colImporte.ReadOnly = True
        Me.colImporte.Width = 53
        '
        'colDescuento
        '
        Me.colDescuento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDescuento.DataPropertyName = "descuento"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "C2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colDescuento.DefaultCellStyle = DataGridViewCellStyle3
        Me.colDescuento.HeaderText = "Desc/Rec"
        Me.colDescuento.Name = "colDescuento"
        Me.colDescuento.ReadOnly = True
        Me.colDescuento.Width = 82
        '
        'colSubTotal
        '
        Me.colSubTotal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colSubTotal.DataPropertyName = "vTotalLinea"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "C2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.colSubTotal.DefaultCellStyle = DataGridViewCellStyle4
        Me.colSubTotal.HeaderText = "Sub Total"
        Me.colSubTotal.Name = "colSubTotal"
        Me.colSubTotal.ReadOnly = True
        Me.colSubTotal.Width = 78
        '
        'colOrdenTrabajo
        '
        Me.colOrdenTrabajo.DataPropertyName = "OrdenTrabajo"
        Me.colOrdenTrabajo.HeaderText = "Orden_Trabajo"
        Me.colOrdenTrabajo.Name = "colOrdenTrabajo"
        Me.colOrdenTrabajo.ReadOnly = True
        Me.colOrdenTrabajo.Visible = False
        '
        'colOrdenProducto
        '
        Me.colOrdenProducto.DataPropertyName = "OrdenProducto"
        Me.colOrdenProducto.HeaderText = "Orden_Producto"
        Me.colOrdenProducto.Name = "colOrdenProducto"
        Me.colOrdenProducto.ReadOnly = True
        Me.colOrdenProducto.Visible = False
        '
        'colLstOT
        '
        Me.colLstOT.DataPropertyName = "lstOT"
        Me.colLstOT.HeaderText = "lstOT"
        Me.colLstOT.Name = "colLstOT"
        Me.colLstOT.ReadOnly = True
        Me.colLstOT.Visible = False
        '
        'colLstOP
        '
        Me.colLstOP.DataPropertyName = "lstOP"
        Me.colLstOP.HeaderText = "LstOP"
        Me.colLstOP.Name = "colLstOP"
        Me.colLstOP.ReadOnly = True
        Me.colLstOP.Visible = False
        '
        'cmsLineas
        '
        Me.cmsLineas.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnModificarDescripcion, Me.btnProductoStk, Me.btnModificarPrecio, Me.btnDescuento, Me.btnRecargo, Me.btnQuitarPromo, Me.btnQuitar, Me.btnAnularTrabajo, Me.btnModificarCantidad})
        Me.cmsLineas.Name = "cmsLineas"
        Me.cmsLineas.Size = New System.Drawing.Size(215, 202)
        '
        'btnModificarDescripcion
        '
        Me.btnModificarDescripcion.Image = CType(resources.GetObject("btnModificarDescripcion.Image"), System.Drawing.Image)
        Me.btnModificarDescripcion.Name = "btnModificarDescripcion"
        Me.btnModificarDescripcion.Size = New System.Drawing.Size(214, 22)
        Me.btnModificarDescripcion.Text = "Modificar Descripción"
        '
        'btnProductoStk
        '
        Me.btnProductoStk.Image = CType(resources.GetObject("btnProductoStk.Image"), System.Drawing.Image)
        Me.btnProductoStk.Name = "btnProductoStk"
        Me.btnProductoStk.Size = New System.Drawing.Size(214, 22)
        Me.btnProductoStk.Tag = "AGREGAR PRODUCTO_STK A ORDEN"
        Me.btnProductoStk.Text = "Asignar Producto de Stock"
        '
        'btnModificarPrecio
        '
        Me.btnModificarPrecio.Image = CType(resources.GetObject("btnModificarPrecio.Image"), System.Drawing.Image)
        Me.btnModificarPrecio.Name = "btnModificarPrecio"
        Me.btnModificarPrecio.Size = New System.Drawing.Size(214, 22)
        Me.btnModificarPrecio.Text = "Indicar Precio"
        '
        'btnDescuento
        '
        Me.btnDescuento.Name = "btnDescuento"
        Me.btnDescuento.Size = New System.Drawing.Size(214, 22)
        Me.btnDescuento.Text = "Descuento"
        '
        'btnRecargo
        '
        Me.btnRecargo.Name = "btnRecargo"
        Me.btnRecargo.Size = New System.Drawing.Size(214, 22)
        Me.btnRecargo.Text = "Recargo"
        '
        'btnQuitarPromo
        '
        Me.btnQuitarPromo.Image = CType(resources.GetObject("btnQuitarPromo.Image"), System.Drawing.Image)
        Me.btnQuitarPromo.Name = "btnQuitarPromo"
        Me.btnQuitarPromo.Size = New System.Drawing.Size(214, 22)
        Me.btnQuitarPromo.Text = "Quitar Descuento"
        '
        'btnQuitar
        '
        Me.btnQuitar.Image = CType(resources.GetObject("btnQuitar.Image"), System.Drawing.Image)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(214, 22)
        Me.btnQuitar.Text = "Quitar"
        '
        'btnAnularTrabajo
        '
        Me.btnAnularTrabajo.Image = CType(resources.GetObject("btnAnularTrabajo.Image"), System.Drawing.Image)
        Me.btnAnularTrabajo.Name = "btnAnularTrabajo"
        Me.btnAnularTrabajo.Size = New System.Drawing.Size(214, 22)
        Me.btnAnularTrabajo.Tag = "ANULAR TRABAJO"
        Me.btnAnularTrabajo.Text = "Anular"
        '
        'btnModificarCantidad
        '
        Me.btnModificarCantidad.Image = CType(resources.GetObject("btnModificarCantidad.Image"), System.Drawing.Image)
        Me.btnModificarCantidad.Name = "btnModificarCantidad"
        Me.btnModificarCantidad.Size = New System.Drawing.Size(214, 22)
        Me.btnModificarCantidad.Text = "Modificar Cantidad"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.spcAgregarLinea)
        Me.GroupBox1.Controls.Add(Me.btnTraerPresupuesto)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(777, 58)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Agregar"
        '
        'spcAgregarLinea
        '
        Me.spcAgregarLinea.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spcAgregarLinea.Location = New System.Drawing.Point(147, 15)
        Me.spcAgregarLinea.Name = "spcAgregarLinea"
        '
        'spcAgregarLinea.Panel1
        '
        Me.spcAgregarLinea.Panel1.Controls.Add(Me.txtTrabajo)
        Me.spcAgregarLinea.Panel1.Controls.Add(Me.Label3)
        Me.spcAgregarLinea.Panel1.Controls.Add(Me.btnBuscarTrabajos)
        '
        'spcAgregarLinea.Panel2
        '
        Me.spcAgregarLinea.Panel2.Controls.Add(Me.btnAgregarDescuentos)
        Me.spcAgregarLinea.Panel2.Controls.Add(Me.txtProducto)
        Me.spcAgregarLinea.Panel2.Controls.Add(Me.Label4)
        Me.spcAgregarLinea.Panel2.Controls.Add(Me.btnBuscarProductoStk)
        Me.spcAgregarLinea.Size = New System.Drawing.Size(622, 39)
        Me.spcAgregarLinea.SplitterDistance = 249
        Me.spcAgregarLinea.SplitterWidth = 2
        Me.spcAgregarLinea.TabIndex = 0
        Me.spcAgregarLinea.TabStop = False
        '
        'txtTrabajo
        '
        Me.txtTrabajo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTrabajo.Location = New System.Drawing.Point(48, 10)
        Me.txtTrabajo.Name = "txtTrabajo"
        Me.txtTrabajo.Size = New System.Drawing.Size(155, 20)
        Me.txtTrabajo.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtTrabajo, "Código o descripción del trabajo a buscar")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(1, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Trabajo:"
        '
        'btnBuscarTrabajos
        '
        Me.btnBuscarTrabajos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBuscarTrabajos.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarTrabajos.ForeColor = System.Drawing.Color.Black
        Me.btnBuscarTrabajos.Image = CType(resources.GetObject("btnBuscarTrabajos.Image"), System.Drawing.Image)
        Me.btnBuscarTrabajos.Location = New System.Drawing.Point(209, 7)
        Me.btnBuscarTrabajos.Name = "btnBuscarTrabajos"
        Me.btnBuscarTrabajos.Size = New System.Drawing.Size(26, 26)
        Me.btnBuscarTrabajos.TabIndex = 1
        Me.btnBuscarTrabajos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnBuscarTrabajos, "Buscar Trabajo")
        Me.btnBuscarTrabajos.UseVisualStyleBackColor = True
        '
        'btnAgregarDescuentos
        '
        Me.btnAgregarDescuentos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAgregarDescuentos.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAgregarDescuentos.Font = New System.Drawing.Font("Arial Black", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAgregarDescuentos.ForeColor = System.Drawing.Color.Black
        Me.btnAgregarDescuentos.Location = New System.Drawing.Point(330, 7)
        Me.btnAgregarDescuentos.Name = "btnAgregarDescuentos"
        Me.btnAgregarDescuentos.Size = New System.Drawing.Size(40, 26)
        Me.btnAgregarDescuentos.TabIndex = 9
        Me.btnAgregarDescuentos.Text = "Dto."
        Me.btnAgregarDescuentos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnAgregarDescuentos, "Agregar un descuento")
        Me.btnAgregarDescuentos.UseVisualStyleBackColor = True
        '
        'txtProducto
        '
        Me.txtProducto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProducto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProducto.Location = New System.Drawing.Point(57, 10)
        Me.txtProducto.Name = "txtProducto"
        Me.txtProducto.Size = New System.Drawing.Size(241, 21)
        Me.txtProducto.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtProducto, "Código o descripción del producto a buscar")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Producto:"
        '
        'btnBuscarProductoStk
        '
        Me.btnBuscarProductoStk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBuscarProductoStk.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarProductoStk.ForeColor = System.Drawing.Color.Black
        Me.btnBuscarProductoStk.Image = CType(resources.GetObject("btnBuscarProductoStk.Image"), System.Drawing.Image)
        Me.btnBuscarProductoStk.Location = New System.Drawing.Point(304, 7)
        Me.btnBuscarProductoStk.Name = "btnBuscarProductoStk"
        Me.btnBuscarProductoStk.Size = New System.Drawing.Size(26, 26)
        Me.btnBuscarProductoStk.TabIndex = 1
        Me.btnBuscarProductoStk.Tag = "AGREGAR PRODUCTO_STK A ORDEN"
        Me.btnBuscarProductoStk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnBuscarProductoStk, "Buscar Productos en Stock")
        Me.btnBuscarProductoStk.UseVisualStyleBackColor = True
        '
        'btnTraerPresupuesto
        '
        Me.btnTraerPresupuesto.Image = CType(resources.GetObject("btnTraerPresupuesto.Image"), System.Drawing.Image)
        Me.btnTraerPresupuesto.Location = New System.Drawing.Point(7, 25)
        Me.btnTraerPresupuesto.Name = "btnTraerPresupuesto"
        Me.btnTraerPresupuesto.Size = New System.Drawing.Size(136, 23)
        Me.btnTraerPresupuesto.TabIndex = 1
        Me.btnTraerPresupuesto.Text = "Buscar Presupuestos"
        Me.btnTraerPresupuesto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnTraerPresupuesto, "Buscar líneas de presupuestos y cargarlas a la orden de trabajo")
        Me.btnTraerPresupuesto.UseVisualStyleBackColor = True
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObservaciones.Location = New System.Drawing.Point(97, 318)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(675, 40)
        Me.txtObservaciones.TabIndex = 6
        '
        'lblTotal
        '
        Me.lblTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(47, 371)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(44, 16)
        Me.lblTotal.TabIndex = 3
        Me.lblTotal.Text = "$0,00"
        '
        'lblTitTotal
        '
        Me.lblTitTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTitTotal.AutoSize = True
        Me.lblTitTotal.Location = New System.Drawing.Point(9, 373)
        Me.lblTitTotal.Name = "lblTitTotal"
        Me.lblTitTotal.Size = New System.Drawing.Size(34, 13)
        Me.lblTitTotal.TabIndex = 4
        Me.lblTitTotal.Text = "Total:"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 320)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(81, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Observaciones:"
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Location = New System.Drawing.Point(688, 364)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(84, 23)
        Me.btnCancelar.TabIndex = 0
        Me.btnCancelar.Text = "&Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(597, 364)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(85, 23)
        Me.btnAceptar.TabIndex = 0
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'erpAdvertencia
        '
        Me.erpAdvertencia.ContainerControl = Me
        '
        'tmrPresupuestos
        '
        Me.tmrPresupuestos.Interval = 800
        '
        'FrmOrdenEquipo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.spcTodo)
        Me.KeyPreview = True
        Me.Name = "FrmOrdenEquipo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Orden de Trabajo"
        Me.spcTodo.Panel1.ResumeLayout(False)
        Me.spcTodo.Panel2.ResumeLayout(False)
        Me.spcTodo.Panel2.PerformLayout()
        CType(Me.spcTodo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcTodo.ResumeLayout(False)
        Me.gbxPresup.ResumeLayout(False)
        Me.gbxPresup.PerformLayout()
        Me.gbxDatos.ResumeLayout(False)
        Me.gbxDatos.PerformLayout()
        Me.pnlDatosCliente.ResumeLayout(False)
        Me.pnlDatosCliente.PerformLayout()
        Me.spcLineas.Panel1.ResumeLayout(False)
        Me.spcLineas.Panel2.ResumeLayout(False)
        CType(Me.spcLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcLineas.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgvLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsLineas.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.spcAgregarLinea.Panel1.ResumeLayout(False)
        Me.spcAgregarLinea.Panel1.PerformLayout()
        Me.spcAgregarLinea.Panel2.ResumeLayout(False)
        Me.spcAgregarLinea.Panel2.PerformLayout()
        CType(Me.spcAgregarLinea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcAgregarLinea.ResumeLayout(False)
        CType(Me.erpAdvertencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
