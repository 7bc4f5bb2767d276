Partial Class FrmPresupuestoEquipo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPresupuestoEquipo))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.spcTodo = New System.Windows.Forms.SplitContainer()
        Me.gbxPresup = New System.Windows.Forms.GroupBox()
        Me.btnFechaVencimiento = New System.Windows.Forms.Button()
        Me.dtpFechaVencimiento = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbxFormaPago = New System.Windows.Forms.ComboBox()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblNroPresup = New System.Windows.Forms.Label()
        Me.gbxDatos = New System.Windows.Forms.GroupBox()
        Me.btnImagenes = New System.Windows.Forms.Button()
        Me.LinkLblTelefono = New System.Windows.Forms.LinkLabel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnModificarCliente = New System.Windows.Forms.Button()
        Me.lblTitDatosCliente = New System.Windows.Forms.Label()
        Me.pnlDatosCliente = New System.Windows.Forms.Panel()
        Me.btnEstadoCuenta = New System.Windows.Forms.Button()
        Me.txtEquipo = New System.Windows.Forms.TextBox()
        Me.btnEstadoEquipo = New System.Windows.Forms.Button()
        Me.btnModificarEquipo = New System.Windows.Forms.Button()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblEquipo = New System.Windows.Forms.Label()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spcLineas = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAbajo = New System.Windows.Forms.Button()
        Me.btnArriba = New System.Windows.Forms.Button()
        Me.dgvPresupuestoLinea = New System.Windows.Forms.DataGridView()
        Me.colCantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOT = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colCodigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescuento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSubTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsLineas = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnModificarDescripcion = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnModificarPrecio = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDescuento = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnRecargo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnQuitarPromo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnQuitarLinea = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAceptar = New System.Windows.Forms.ToolStripSplitButton()
        Me.btnGenerarOrden = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnGenerarOrdenAgil = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.spcAgregarLinea = New System.Windows.Forms.SplitContainer()
        Me.txtTrabajo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnBuscarTrabajos = New System.Windows.Forms.Button()
        Me.btnAgregarDescuentos = New System.Windows.Forms.Button()
        Me.txtProducto = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnBuscarProductos = New System.Windows.Forms.Button()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblTitTotal = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.erpAdvertencia = New System.Windows.Forms.ErrorProvider(Me.components)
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
        CType(Me.dgvPresupuestoLinea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsLineas.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.spcAgregarLinea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcAgregarLinea.Panel1.SuspendLayout()
        Me.spcAgregarLinea.Panel2.SuspendLayout()
        Me.spcAgregarLinea.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.spcTodo.Panel2.Controls.Add(Me.ToolStrip1)
        Me.spcTodo.Panel2.Controls.Add(Me.GroupBox1)
        Me.spcTodo.Panel2.Controls.Add(Me.txtObservaciones)
        Me.spcTodo.Panel2.Controls.Add(Me.lblTotal)
        Me.spcTodo.Panel2.Controls.Add(Me.lblTitTotal)
        Me.spcTodo.Panel2.Controls.Add(Me.Label10)
        Me.spcTodo.Size = New System.Drawing.Size(784, 541)
        Me.spcTodo.SplitterDistance = 173
        Me.spcTodo.TabIndex = 0
        Me.spcTodo.TabStop = False
        '
        'gbxPresup
        '
        Me.gbxPresup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxPresup.Controls.Add(Me.btnFechaVencimiento)
        Me.gbxPresup.Controls.Add(Me.dtpFechaVencimiento)
        Me.gbxPresup.Controls.Add(Me.Label7)
        Me.gbxPresup.Controls.Add(Me.cbxFormaPago)
        Me.gbxPresup.Controls.Add(Me.lblFecha)
        Me.gbxPresup.Controls.Add(Me.Label8)
        Me.gbxPresup.Controls.Add(Me.Label5)
        Me.gbxPresup.Controls.Add(Me.Label6)
        Me.gbxPresup.Controls.Add(Me.lblNroPresup)
        Me.gbxPresup.Location = New System.Drawing.Point(583, 3)
        Me.gbxPresup.Name = "gbxPresup"
        Me.gbxPresup.Size = New System.Drawing.Size(195, 167)
        Me.gbxPresup.TabIndex = 1
        Me.gbxPresup.TabStop = False
        '
        'btnFechaVencimiento
        '
        Me.btnFechaVencimiento.Image = CType(resources.GetObject("btnFechaVencimiento.Image"), System.Drawing.Image)
        Me.btnFechaVencimiento.Location = New System.Drawing.Point(167, 58)
        Me.btnFechaVencimiento.Name = "btnFechaVencimiento"
        Me.btnFechaVencimiento.Size = New System.Drawing.Size(25, 29)
        Me.btnFechaVencimiento.TabIndex = 4
        Me.btnFechaVencimiento.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnFechaVencimiento.UseVisualStyleBackColor = True
        '
        'dtpFechaVencimiento
        '
        Me.dtpFechaVencimiento.Enabled = False
        Me.dtpFechaVencimiento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaVencimiento.Location = New System.Drawing.Point(80, 62)
        Me.dtpFechaVencimiento.Name = "dtpFechaVencimiento"
        Me.dtpFechaVencimiento.Size = New System.Drawing.Size(83, 20)
        Me.dtpFechaVencimiento.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Vencimiento:"
        '
        'cbxFormaPago
        '
        Me.cbxFormaPago.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxFormaPago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFormaPago.FormattingEnabled = True
        Me.cbxFormaPago.Location = New System.Drawing.Point(9, 115)
        Me.cbxFormaPago.Name = "cbxFormaPago"
        Me.cbxFormaPago.Size = New System.Drawing.Size(183, 21)
        Me.cbxFormaPago.TabIndex = 1
        '
        'lblFecha
        '
        Me.lblFecha.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(81, 41)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(65, 13)
        Me.lblFecha.TabIndex = 0
        Me.lblFecha.Text = "01/01/1900"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Forma de Pago:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(34, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Fecha:"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Nro Presup:"
        '
        'lblNroPresup
        '
        Me.lblNroPresup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNroPresup.AutoSize = True
        Me.lblNroPresup.Location = New System.Drawing.Point(81, 16)
        Me.lblNroPresup.Name = "lblNroPresup"
        Me.lblNroPresup.Size = New System.Drawing.Size(82, 13)
        Me.lblNroPresup.TabIndex = 0
        Me.lblNroPresup.Text = "0000-00000000"
        '
        'gbxDatos
        '
        Me.gbxDatos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxDatos.Controls.Add(Me.btnImagenes)
        Me.gbxDatos.Controls.Add(Me.LinkLblTelefono)
        Me.gbxDatos.Controls.Add(Me.Label9)
        Me.gbxDatos.Controls.Add(Me.btnModificarCliente)
        Me.gbxDatos.Controls.Add(Me.lblTitDatosCliente)
        Me.gbxDatos.Controls.Add(Me.pnlDatosCliente)
        Me.gbxDatos.Controls.Add(Me.txtEquipo)
        Me.gbxDatos.Controls.Add(Me.btnEstadoEquipo)
        Me.gbxDatos.Controls.Add(Me.btnModificarEquipo)
        Me.gbxDatos.Controls.Add(Me.btnBuscarCliente)
        Me.gbxDatos.Controls.Add(Me.Label2)
        Me.gbxDatos.Controls.Add(Me.lblEquipo)
        Me.gbxDatos.Controls.Add(Me.lblCliente)
        Me.gbxDatos.Controls.Add(Me.Label1)
        Me.gbxDatos.Location = New System.Drawing.Point(3, 3)
        Me.gbxDatos.Name = "gbxDatos"
        Me.gbxDatos.Size = New System.Drawing.Size(574, 167)
        Me.gbxDatos.TabIndex = 0
        Me.gbxDatos.TabStop = False
        Me.gbxDatos.Text = "Datos"
        '
        'btnImagenes
        '
        Me.btnImagenes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImagenes.Location = New System.Drawing.Point(542, 36)
        Me.btnImagenes.Name = "btnImagenes"
        Me.btnImagenes.Size = New System.Drawing.Size(26, 26)
        Me.btnImagenes.TabIndex = 191
        Me.ToolTip1.SetToolTip(Me.btnImagenes, "Ver Imágenes")
        Me.btnImagenes.UseVisualStyleBackColor = True
        '
        'LinkLblTelefono
        '
        Me.LinkLblTelefono.AutoSize = True
        Me.LinkLblTelefono.Location = New System.Drawing.Point(56, 79)
        Me.LinkLblTelefono.Name = "LinkLblTelefono"
        Me.LinkLblTelefono.Size = New System.Drawing.Size(49, 13)
        Me.LinkLblTelefono.TabIndex = 11
        Me.LinkLblTelefono.TabStop = True
        Me.LinkLblTelefono.Text = "Teléfono"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(4, 79)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Teléfono:"
        '
        'btnModificarCliente
        '
        Me.btnModificarCliente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModificarCliente.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModificarCliente.ForeColor = System.Drawing.Color.Black
        Me.btnModificarCliente.Image = CType(resources.GetObject("btnModificarCliente.Image"), System.Drawing.Image)
        Me.btnModificarCliente.Location = New System.Drawing.Point(510, 9)
        Me.btnModificarCliente.Name = "btnModificarCliente"
        Me.btnModificarCliente.Size = New System.Drawing.Size(26, 26)
        Me.btnModificarCliente.TabIndex = 8
        Me.btnModificarCliente.Tag = "ACTUALIZAR CLIENTE"
        Me.btnModificarCliente.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnModificarCliente, "Modificar datos del cliente")
        Me.btnModificarCliente.UseVisualStyleBackColor = True
        '
        'lblTitDatosCliente
        '
        Me.lblTitDatosCliente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitDatosCliente.AutoSize = True
        Me.lblTitDatosCliente.Location = New System.Drawing.Point(142, 98)
        Me.lblTitDatosCliente.Name = "lblTitDatosCliente"
        Me.lblTitDatosCliente.Size = New System.Drawing.Size(93, 13)
        Me.lblTitDatosCliente.TabIndex = 6
        Me.lblTitDatosCliente.Text = "(Datos del Cliente)"
        '
        'pnlDatosCliente
        '
        Me.pnlDatosCliente.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDatosCliente.Controls.Add(Me.btnEstadoCuenta)
        Me.pnlDatosCliente.Location = New System.Drawing.Point(6, 96)
        Me.pnlDatosCliente.Name = "pnlDatosCliente"
        Me.pnlDatosCliente.Size = New System.Drawing.Size(562, 66)
        Me.pnlDatosCliente.TabIndex = 5
        '
        'btnEstadoCuenta
        '
        Me.btnEstadoCuenta.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEstadoCuenta.ForeColor = System.Drawing.Color.Black
        Me.btnEstadoCuenta.Image = CType(resources.GetObject("btnEstadoCuenta.Image"), System.Drawing.Image)
        Me.btnEstadoCuenta.Location = New System.Drawing.Point(3, 3)
        Me.btnEstadoCuenta.Name = "btnEstadoCuenta"
        Me.btnEstadoCuenta.Size = New System.Drawing.Size(26, 26)
        Me.btnEstadoCuenta.TabIndex = 7
        Me.btnEstadoCuenta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnEstadoCuenta, "Ver Estado de Cuenta")
        Me.btnEstadoCuenta.UseVisualStyleBackColor = True
        '
        'txtEquipo
        '
        Me.txtEquipo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEquipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEquipo.Location = New System.Drawing.Point(55, 36)
        Me.txtEquipo.Name = "txtEquipo"
        Me.txtEquipo.Size = New System.Drawing.Size(225, 22)
        Me.txtEquipo.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtEquipo, "Código Equipo")
        '
        'btnEstadoEquipo
        '
        Me.btnEstadoEquipo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEstadoEquipo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEstadoEquipo.ForeColor = System.Drawing.Color.Black
        Me.btnEstadoEquipo.Image = CType(resources.GetObject("btnEstadoEquipo.Image"), System.Drawing.Image)
        Me.btnEstadoEquipo.Location = New System.Drawing.Point(480, 36)
        Me.btnEstadoEquipo.Name = "btnEstadoEquipo"
        Me.btnEstadoEquipo.Size = New System.Drawing.Size(26, 26)
        Me.btnEstadoEquipo.TabIndex = 2
        Me.btnEstadoEquipo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnEstadoEquipo, "Estado del Equipo")
        Me.btnEstadoEquipo.UseVisualStyleBackColor = True
        '
        'btnModificarEquipo
        '
        Me.btnModificarEquipo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModificarEquipo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModificarEquipo.ForeColor = System.Drawing.Color.Black
        Me.btnModificarEquipo.Image = CType(resources.GetObject("btnModificarEquipo.Image"), System.Drawing.Image)
        Me.btnModificarEquipo.Location = New System.Drawing.Point(510, 36)
        Me.btnModificarEquipo.Name = "btnModificarEquipo"
        Me.btnModificarEquipo.Size = New System.Drawing.Size(26, 26)
        Me.btnModificarEquipo.TabIndex = 2
        Me.btnModificarEquipo.Tag = "MODIFICAR EQUIPO"
        Me.btnModificarEquipo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnModificarEquipo, "Modificar datos del equipo")
        Me.btnModificarEquipo.UseVisualStyleBackColor = True
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBuscarCliente.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarCliente.ForeColor = System.Drawing.Color.Black
        Me.btnBuscarCliente.Image = CType(resources.GetObject("btnBuscarCliente.Image"), System.Drawing.Image)
        Me.btnBuscarCliente.Location = New System.Drawing.Point(480, 9)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(26, 26)
        Me.btnBuscarCliente.TabIndex = 4
        Me.btnBuscarCliente.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnBuscarCliente, "Buscar Cliente")
        Me.btnBuscarCliente.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Equipo:"
        '
        'lblEquipo
        '
        Me.lblEquipo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEquipo.AutoEllipsis = True
        Me.lblEquipo.Location = New System.Drawing.Point(56, 62)
        Me.lblEquipo.Name = "lblEquipo"
        Me.lblEquipo.Size = New System.Drawing.Size(420, 17)
        Me.lblEquipo.TabIndex = 1
        Me.lblEquipo.Text = "Equipo"
        '
        'lblCliente
        '
        Me.lblCliente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCliente.AutoEllipsis = True
        Me.lblCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCliente.Location = New System.Drawing.Point(54, 16)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(420, 13)
        Me.lblCliente.TabIndex = 3
        Me.lblCliente.Text = "Cliente"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Cliente:"
        '
        'spcLineas
        '
        Me.spcLineas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spcLineas.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcLineas.IsSplitterFixed = True
        Me.spcLineas.Location = New System.Drawing.Point(3, 65)
        Me.spcLineas.Name = "spcLineas"
        '
        'spcLineas.Panel1
        '
        Me.spcLineas.Panel1.Controls.Add(Me.Panel1)
        '
        'spcLineas.Panel2
        '
        Me.spcLineas.Panel2.Controls.Add(Me.dgvPresupuestoLinea)
        Me.spcLineas.Size = New System.Drawing.Size(775, 200)
        Me.spcLineas.SplitterDistance = 41
        Me.spcLineas.SplitterWidth = 6
        Me.spcLineas.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnAbajo)
        Me.Panel1.Controls.Add(Me.btnArriba)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(41, 200)
        Me.Panel1.TabIndex = 1
        '
        'btnAbajo
        '
        Me.btnAbajo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbajo.Image = CType(resources.GetObject("btnAbajo.Image"), System.Drawing.Image)
        Me.btnAbajo.Location = New System.Drawing.Point(7, 121)
        Me.btnAbajo.Name = "btnAbajo"
        Me.btnAbajo.Size = New System.Drawing.Size(28, 37)
        Me.btnAbajo.TabIndex = 44
        Me.btnAbajo.UseVisualStyleBackColor = True
        '
        'btnArriba
        '
        Me.btnArriba.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnArriba.Image = CType(resources.GetObject("btnArriba.Image"), System.Drawing.Image)
        Me.btnArriba.Location = New System.Drawing.Point(7, 59)
        Me.btnArriba.Name = "btnArriba"
        Me.btnArriba.Size = New System.Drawing.Size(28, 37)
        Me.btnArriba.TabIndex = 43
        Me.btnArriba.UseVisualStyleBackColor = True
        '
        'dgvPresupuestoLinea
        '
        Me.dgvPresupuestoLinea.AllowUserToAddRows = False
        Me.dgvPresupuestoLinea.AllowUserToDeleteRows = False
        Me.dgvPresupuestoLinea.AllowUserToOrderColumns = True
        Me.dgvPresupuestoLinea.AllowUserToResizeRows = False
        Me.dgvPresupuestoLinea.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.dgvPresupuestoLinea.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvPresupuestoLinea.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCantidad, Me.colOT, Me.colCodigo, Me.colDescripcion, Me.colImporte, Me.colDescuento, Me.colSubTotal})
        Me.dgvPresupuestoLinea.ContextMenuStrip = Me.cmsLineas
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(36, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(105, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPresupuestoLinea.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPresupuestoLinea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPresupuestoLinea.Location = New System.Drawing.Point(0, 0)
        Me.dgvPresupuestoLinea.MultiSelect = False
        Me.dgvPresupuestoLinea.Name = "dgvPresupuestoLinea"
        Me.dgvPresupuestoLinea.ReadOnly = True
        Me.dgvPresupuestoLinea.RowHeadersVisible = False
        Me.dgvPresupuestoLinea.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPresupuestoLinea.Size = New System.Drawing.Size(728, 200)
        Me.dgvPresupuestoLinea.TabIndex = 1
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
        'colOT
        '
        Me.colOT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colOT.HeaderText = ""
        Me.colOT.Name = "colOT"
        Me.colOT.ReadOnly = True
        Me.colOT.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colOT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colOT.Width = 20
        '
        'colCodigo
        '
        Me.colCodigo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colCodigo.DataPropertyName = "v_Codigo"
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
        Me.colDescuento.DataPropertyName = "vDescuentoUnitario"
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
        'cmsLineas
        '
        Me.cmsLineas.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnModificarDescripcion, Me.btnModificarPrecio, Me.btnDescuento, Me.btnRecargo, Me.btnQuitarPromo, Me.ToolStripSeparator1, Me.btnQuitarLinea})
        Me.cmsLineas.Name = "ContextMenuStrip1"
        Me.cmsLineas.Size = New System.Drawing.Size(191, 142)
        '
        'btnModificarDescripcion
        '
        Me.btnModificarDescripcion.Image = CType(resources.GetObject("btnModificarDescripcion.Image"), System.Drawing.Image)
        Me.btnModificarDescripcion.Name = "btnModificarDescripcion"
        Me.btnModificarDescripcion.Size = New System.Drawing.Size(190, 22)
        Me.btnModificarDescripcion.Text = "Modificar Descripción"
        '
        'btnModificarPrecio
        '
        Me.btnModificarPrecio.Image = CType(resources.GetObject("btnModificarPrecio.Image"), System.Drawing.Image)
        Me.btnModificarPrecio.Name = "btnModificarPrecio"
        Me.btnModificarPrecio.Size = New System.Drawing.Size(190, 22)
        Me.btnModificarPrecio.Text = "Indicar Precio"
        '
        'btnDescuento
        '
        Me.btnDescuento.Image = CType(resources.GetObject("btnDescuento.Image"), System.Drawing.Image)
        Me.btnDescuento.Name = "btnDescuento"
        Me.btnDescuento.Size = New System.Drawing.Size(190, 22)
        Me.btnDescuento.Text = "Descuento"
        '
        'btnRecargo
        '
        Me.btnRecargo.Image = CType(resources.GetObject("btnRecargo.Image"), System.Drawing.Image)
        Me.btnRecargo.Name = "btnRecargo"
        Me.btnRecargo.Size = New System.Drawing.Size(190, 22)
        Me.btnRecargo.Text = "Recargo"
        '
        'btnQuitarPromo
        '
        Me.btnQuitarPromo.Image = CType(resources.GetObject("btnQuitarPromo.Image"), System.Drawing.Image)
        Me.btnQuitarPromo.Name = "btnQuitarPromo"
        Me.btnQuitarPromo.Size = New System.Drawing.Size(190, 22)
        Me.btnQuitarPromo.Text = "Quitar Descuento"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(187, 6)
        '
        'btnQuitarLinea
        '
        Me.btnQuitarLinea.Image = CType(resources.GetObject("btnQuitarLinea.Image"), System.Drawing.Image)
        Me.btnQuitarLinea.Name = "btnQuitarLinea"
        Me.btnQuitarLinea.Size = New System.Drawing.Size(190, 22)
        Me.btnQuitarLinea.Text = "Quitar Linea"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAceptar, Me.btnCancelar})
        Me.ToolStrip1.Location = New System.Drawing.Point(597, 319)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(175, 26)
        Me.ToolStrip1.TabIndex = 5
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnAceptar
        '
        Me.btnAceptar.AutoSize = False
        Me.btnAceptar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnGenerarOrden, Me.btnGenerarOrdenAgil})
        Me.btnAceptar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(86, 23)
        Me.btnAceptar.Text = "Aceptar"
        '
        'btnGenerarOrden
        '
        Me.btnGenerarOrden.Name = "btnGenerarOrden"
        Me.btnGenerarOrden.Size = New System.Drawing.Size(228, 22)
        Me.btnGenerarOrden.Text = "Aceptar y Generar Orden"
        Me.btnGenerarOrden.Visible = False
        '
        'btnGenerarOrdenAgil
        '
        Me.btnGenerarOrdenAgil.Name = "btnGenerarOrdenAgil"
        Me.btnGenerarOrdenAgil.Size = New System.Drawing.Size(228, 22)
        Me.btnGenerarOrdenAgil.Text = "Aceptar y Generar Orden Ágil"
        Me.btnGenerarOrdenAgil.Visible = False
        '
        'btnCancelar
        '
        Me.btnCancelar.AutoSize = False
        Me.btnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(86, 23)
        Me.btnCancelar.Text = "Cancelar"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.spcAgregarLinea)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(781, 58)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Agregar"
        '
        'spcAgregarLinea
        '
        Me.spcAgregarLinea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcAgregarLinea.Location = New System.Drawing.Point(3, 16)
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
        Me.spcAgregarLinea.Panel2.Controls.Add(Me.btnBuscarProductos)
        Me.spcAgregarLinea.Size = New System.Drawing.Size(775, 39)
        Me.spcAgregarLinea.SplitterDistance = 384
        Me.spcAgregarLinea.SplitterWidth = 8
        Me.spcAgregarLinea.TabIndex = 0
        Me.spcAgregarLinea.TabStop = False
        '
        'txtTrabajo
        '
        Me.txtTrabajo.Location = New System.Drawing.Point(60, 10)
        Me.txtTrabajo.Name = "txtTrabajo"
        Me.txtTrabajo.Size = New System.Drawing.Size(285, 20)
        Me.txtTrabajo.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtTrabajo, "Código o descripción del trabajo a buscar")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 13)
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
        Me.btnBuscarTrabajos.Location = New System.Drawing.Point(351, 8)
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
        Me.btnAgregarDescuentos.Location = New System.Drawing.Point(301, 8)
        Me.btnAgregarDescuentos.Name = "btnAgregarDescuentos"
        Me.btnAgregarDescuentos.Size = New System.Drawing.Size(44, 26)
        Me.btnAgregarDescuentos.TabIndex = 8
        Me.btnAgregarDescuentos.Text = "Dto."
        Me.btnAgregarDescuentos.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAgregarDescuentos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnAgregarDescuentos, "Agregar un descuento")
        Me.btnAgregarDescuentos.UseVisualStyleBackColor = True
        '
        'txtProducto
        '
        Me.txtProducto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProducto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProducto.Location = New System.Drawing.Point(64, 10)
        Me.txtProducto.Name = "txtProducto"
        Me.txtProducto.Size = New System.Drawing.Size(186, 21)
        Me.txtProducto.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtProducto, "Código o descripción del producto a buscar")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Producto:"
        '
        'btnBuscarProductos
        '
        Me.btnBuscarProductos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBuscarProductos.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarProductos.ForeColor = System.Drawing.Color.Black
        Me.btnBuscarProductos.Image = CType(resources.GetObject("btnBuscarProductos.Image"), System.Drawing.Image)
        Me.btnBuscarProductos.Location = New System.Drawing.Point(256, 8)
        Me.btnBuscarProductos.Name = "btnBuscarProductos"
        Me.btnBuscarProductos.Size = New System.Drawing.Size(26, 26)
        Me.btnBuscarProductos.TabIndex = 1
        Me.btnBuscarProductos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnBuscarProductos, "Buscar Producto")
        Me.btnBuscarProductos.UseVisualStyleBackColor = True
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObservaciones.Location = New System.Drawing.Point(108, 271)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(664, 37)
        Me.txtObservaciones.TabIndex = 2
        '
        'lblTotal
        '
        Me.lblTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(49, 319)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(44, 16)
        Me.lblTotal.TabIndex = 0
        Me.lblTotal.Text = "$0,00"
        '
        'lblTitTotal
        '
        Me.lblTitTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTitTotal.AutoSize = True
        Me.lblTitTotal.Location = New System.Drawing.Point(11, 321)
        Me.lblTitTotal.Name = "lblTitTotal"
        Me.lblTitTotal.Size = New System.Drawing.Size(34, 13)
        Me.lblTitTotal.TabIndex = 0
        Me.lblTitTotal.Text = "Total:"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 274)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(81, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Observaciones:"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'erpAdvertencia
        '
        Me.erpAdvertencia.ContainerControl = Me
        Me.erpAdvertencia.Icon = CType(resources.GetObject("erpAdvertencia.Icon"), System.Drawing.Icon)
        '
        'FrmPresupuestoEquipo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.ClientSize = New System.Drawing.Size(784, 541)
        Me.Controls.Add(Me.spcTodo)
        Me.KeyPreview = True
        Me.Name = "FrmPresupuestoEquipo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Presupuesto"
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
        Me.spcLineas.Panel1.ResumeLayout(False)
        Me.spcLineas.Panel2.ResumeLayout(False)
        CType(Me.spcLineas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcLineas.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgvPresupuestoLinea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsLineas.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.spcAgregarLinea.Panel1.ResumeLayout(False)
        Me.spcAgregarLinea.Panel1.PerformLayout()
        Me.spcAgregarLinea.Panel2.ResumeLayout(False)
        Me.spcAgregarLinea.Panel2.PerformLayout()
        CType(Me.spcAgregarLinea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcAgregarLinea.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.erpAdvertencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
