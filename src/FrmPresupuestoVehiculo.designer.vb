<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPresupuestoVehiculo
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPresupuestoVehiculo))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.spcTodo = New System.Windows.Forms.SplitContainer()
        Me.btnImagenes = New System.Windows.Forms.Button()
        Me.gbxPresup = New System.Windows.Forms.GroupBox()
        Me.cbxFormaPago = New System.Windows.Forms.ComboBox()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblNroPresup = New System.Windows.Forms.Label()
        Me.gbxDatos = New System.Windows.Forms.GroupBox()
        Me.LinkLblTelefono = New System.Windows.Forms.LinkLabel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnModificarCliente = New System.Windows.Forms.Button()
        Me.lblTitDatosCliente = New System.Windows.Forms.Label()
        Me.pnlDatosCliente = New System.Windows.Forms.Panel()
        Me.btnEstadoCuenta = New System.Windows.Forms.Button()
        Me.txtPatente = New System.Windows.Forms.TextBox()
        Me.btnVueltaAuto = New System.Windows.Forms.Button()
        Me.btnModificarVehiculo = New System.Windows.Forms.Button()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblVehiculo = New System.Windows.Forms.Label()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.dgvOrdenesTrabajo = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsOTReciente = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnGestionClienteOT = New System.Windows.Forms.ToolStripMenuItem()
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
        CType(Me.dgvOrdenesTrabajo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsOTReciente.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.spcAgregarLinea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcAgregarLinea.Panel1.SuspendLayout()
        Me.spcAgregarLinea.Panel2.SuspendLayout()
        Me.spcAgregarLinea.SuspendLayout()
        CType(Me.dgvPresupuestoLinea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsLineas.SuspendLayout()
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
        Me.spcTodo.Panel1.Controls.Add(Me.btnImagenes)
        Me.spcTodo.Panel1.Controls.Add(Me.gbxPresup)
        Me.spcTodo.Panel1.Controls.Add(Me.gbxDatos)
        '
        'spcTodo.Panel2
        '
        Me.spcTodo.Panel2.Controls.Add(Me.lblTotal)
        Me.spcTodo.Panel2.Controls.Add(Me.dgvOrdenesTrabajo)
        Me.spcTodo.Panel2.Controls.Add(Me.ToolStrip1)
        Me.spcTodo.Panel2.Controls.Add(Me.GroupBox1)
        Me.spcTodo.Panel2.Controls.Add(Me.txtObservaciones)
        Me.spcTodo.Panel2.Controls.Add(Me.dgvPresupuestoLinea)
        Me.spcTodo.Panel2.Controls.Add(Me.lblTitTotal)
        Me.spcTodo.Panel2.Controls.Add(Me.Label10)
        Me.spcTodo.Size = New System.Drawing.Size(584, 561)
        Me.spcTodo.SplitterDistance = 209
        Me.spcTodo.SplitterWidth = 8
        Me.spcTodo.TabIndex = 0
        Me.spcTodo.TabStop = False
        '
        'btnImagenes
        '
        Me.btnImagenes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImagenes.Location = New System.Drawing.Point(384, 29)
        Me.btnImagenes.Name = "btnImagenes"
        Me.btnImagenes.Size = New System.Drawing.Size(26, 26)
        Me.btnImagenes.TabIndex = 191
        Me.ToolTip1.SetToolTip(Me.btnImagenes, "Ver Imágenes")
        Me.btnImagenes.UseVisualStyleBackColor = True
        '
        'gbxPresup
        '
        Me.gbxPresup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxPresup.Controls.Add(Me.cbxFormaPago)
        Me.gbxPresup.Controls.Add(Me.lblFecha)
        Me.gbxPresup.Controls.Add(Me.Label8)
        Me.gbxPresup.Controls.Add(Me.Label5)
        Me.gbxPresup.Controls.Add(Me.Label6)
        Me.gbxPresup.Controls.Add(Me.lblNroPresup)
        Me.gbxPresup.Location = New System.Drawing.Point(397, 12)
        Me.gbxPresup.Name = "gbxPresup"
        Me.gbxPresup.Size = New System.Drawing.Size(174, 194)
        Me.gbxPresup.TabIndex = 1
        Me.gbxPresup.TabStop = False
        '
        'cbxFormaPago
        '
        Me.cbxFormaPago.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxFormaPago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFormaPago.FormattingEnabled = True
        Me.cbxFormaPago.Location = New System.Drawing.Point(6, 98)
        Me.cbxFormaPago.Name = "cbxFormaPago"
        Me.cbxFormaPago.Size = New System.Drawing.Size(162, 21)
        Me.cbxFormaPago.TabIndex = 1
        '
        'lblFecha
        '
        Me.lblFecha.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(89, 51)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(65, 13)
        Me.lblFecha.TabIndex = 0
        Me.lblFecha.Text = "01/01/1900"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 82)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Forma de Pago:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(43, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Fecha:"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Nro Presup:"
        '
        'lblNroPresup
        '
        Me.lblNroPresup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNroPresup.AutoSize = True
        Me.lblNroPresup.Location = New System.Drawing.Point(86, 22)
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
        Me.gbxDatos.Controls.Add(Me.LinkLblTelefono)
        Me.gbxDatos.Controls.Add(Me.Label9)
        Me.gbxDatos.Controls.Add(Me.btnModificarCliente)
        Me.gbxDatos.Controls.Add(Me.lblTitDatosCliente)
        Me.gbxDatos.Controls.Add(Me.pnlDatosCliente)
        Me.gbxDatos.Controls.Add(Me.txtPatente)
        Me.gbxDatos.Controls.Add(Me.btnVueltaAuto)
        Me.gbxDatos.Controls.Add(Me.btnModificarVehiculo)
        Me.gbxDatos.Controls.Add(Me.btnBuscarCliente)
        Me.gbxDatos.Controls.Add(Me.Label2)
        Me.gbxDatos.Controls.Add(Me.lblVehiculo)
        Me.gbxDatos.Controls.Add(Me.lblCliente)
        Me.gbxDatos.Controls.Add(Me.Label1)
        Me.gbxDatos.Location = New System.Drawing.Point(12, 12)
        Me.gbxDatos.Name = "gbxDatos"
        Me.gbxDatos.Size = New System.Drawing.Size(379, 194)
        Me.gbxDatos.TabIndex = 0
        Me.gbxDatos.TabStop = False
        Me.gbxDatos.Text = "Datos"
        '
        'LinkLblTelefono
        '
        Me.LinkLblTelefono.AutoSize = True
        Me.LinkLblTelefono.Location = New System.Drawing.Point(66, 70)
        Me.LinkLblTelefono.Name = "LinkLblTelefono"
        Me.LinkLblTelefono.Size = New System.Drawing.Size(49, 13)
        Me.LinkLblTelefono.TabIndex = 11
        Me.LinkLblTelefono.TabStop = True
        Me.LinkLblTelefono.Text = "Teléfono"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 70)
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
        Me.btnModificarCliente.Location = New System.Drawing.Point(308, 41)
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
        Me.pnlDatosCliente.AutoScroll = True
        Me.pnlDatosCliente.Controls.Add(Me.btnEstadoCuenta)
        Me.pnlDatosCliente.Location = New System.Drawing.Point(6, 98)
        Me.pnlDatosCliente.Name = "pnlDatosCliente"
        Me.pnlDatosCliente.Size = New System.Drawing.Size(367, 93)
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
        'txtPatente
        '
        Me.txtPatente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPatente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPatente.Location = New System.Drawing.Point(66, 18)
        Me.txtPatente.Name = "txtPatente"
        Me.txtPatente.Size = New System.Drawing.Size(67, 22)
        Me.txtPatente.TabIndex = 0
        Me.txtPatente.Text = "AAA999"
        Me.txtPatente.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPatente, "Patente")
        '
        'btnVueltaAuto
        '
        Me.btnVueltaAuto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVueltaAuto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVueltaAuto.ForeColor = System.Drawing.Color.Black
        Me.btnVueltaAuto.Image = CType(resources.GetObject("btnVueltaAuto.Image"), System.Drawing.Image)
        Me.btnVueltaAuto.Location = New System.Drawing.Point(340, 16)
        Me.btnVueltaAuto.Name = "btnVueltaAuto"
        Me.btnVueltaAuto.Size = New System.Drawing.Size(26, 26)
        Me.btnVueltaAuto.TabIndex = 2
        Me.btnVueltaAuto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnVueltaAuto, "Vuelta al Auto")
        Me.btnVueltaAuto.UseVisualStyleBackColor = True
        '
        'btnModificarVehiculo
        '
        Me.btnModificarVehiculo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModificarVehiculo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModificarVehiculo.ForeColor = System.Drawing.Color.Black
        Me.btnModificarVehiculo.Image = CType(resources.GetObject("btnModificarVehiculo.Image"), System.Drawing.Image)
        Me.btnModificarVehiculo.Location = New System.Drawing.Point(308, 16)
        Me.btnModificarVehiculo.Name = "btnModificarVehiculo"
        Me.btnModificarVehiculo.Size = New System.Drawing.Size(26, 26)
        Me.btnModificarVehiculo.TabIndex = 2
        Me.btnModificarVehiculo.Tag = "ACTUALIZAR VEHICULO"
        Me.btnModificarVehiculo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnModificarVehiculo, "Modificar datos del vehículo")
        Me.btnModificarVehiculo.UseVisualStyleBackColor = True
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBuscarCliente.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarCliente.ForeColor = System.Drawing.Color.Black
        Me.btnBuscarCliente.Image = CType(resources.GetObject("btnBuscarCliente.Image"), System.Drawing.Image)
        Me.btnBuscarCliente.Location = New System.Drawing.Point(340, 41)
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
        Me.Label2.Location = New System.Drawing.Point(7, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Vehículo:"
        '
        'lblVehiculo
        '
        Me.lblVehiculo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVehiculo.AutoEllipsis = True
        Me.lblVehiculo.Location = New System.Drawing.Point(139, 22)
        Me.lblVehiculo.Name = "lblVehiculo"
        Me.lblVehiculo.Size = New System.Drawing.Size(161, 13)
        Me.lblVehiculo.TabIndex = 1
        Me.lblVehiculo.Text = "Vehículo"
        '
        'lblCliente
        '
        Me.lblCliente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCliente.AutoEllipsis = True
        Me.lblCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCliente.Location = New System.Drawing.Point(66, 48)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(234, 13)
        Me.lblCliente.TabIndex = 3
        Me.lblCliente.Text = "Cliente"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Cliente:"
        '
        'lblTotal
        '
        Me.lblTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(49, 283)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(44, 16)
        Me.lblTotal.TabIndex = 0
        Me.lblTotal.Text = "$0,00"
        '
        'dgvOrdenesTrabajo
        '
        Me.dgvOrdenesTrabajo.AllowUserToAddRows = False
        Me.dgvOrdenesTrabajo.AllowUserToDeleteRows = False
        Me.dgvOrdenesTrabajo.AllowUserToOrderColumns = True
        Me.dgvOrdenesTrabajo.AllowUserToResizeRows = False
        Me.dgvOrdenesTrabajo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvOrdenesTrabajo.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.dgvOrdenesTrabajo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvOrdenesTrabajo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn1})
        Me.dgvOrdenesTrabajo.ContextMenuStrip = Me.cmsOTReciente
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(36, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(105, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvOrdenesTrabajo.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvOrdenesTrabajo.Location = New System.Drawing.Point(107, 258)
        Me.dgvOrdenesTrabajo.MultiSelect = False
        Me.dgvOrdenesTrabajo.Name = "dgvOrdenesTrabajo"
        Me.dgvOrdenesTrabajo.ReadOnly = True
        Me.dgvOrdenesTrabajo.RowHeadersVisible = False
        Me.dgvOrdenesTrabajo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOrdenesTrabajo.Size = New System.Drawing.Size(271, 60)
        Me.dgvOrdenesTrabajo.TabIndex = 6
        Me.dgvOrdenesTrabajo.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "fecha_hora"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Fecha"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 62
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "nro_orden"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Nro. Orden"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 84
        '
        'cmsOTReciente
        '
        Me.cmsOTReciente.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnGestionClienteOT})
        Me.cmsOTReciente.Name = "ContextMenuStrip1"
        Me.cmsOTReciente.Size = New System.Drawing.Size(174, 26)
        '
        'btnGestionClienteOT
        '
        Me.btnGestionClienteOT.Image = My.Resources.Resources.cuentas
        Me.btnGestionClienteOT.Name = "btnGestionClienteOT"
        Me.btnGestionClienteOT.Size = New System.Drawing.Size(173, 22)
        Me.btnGestionClienteOT.Text = "Ir a Gestion Cliente"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAceptar, Me.btnCancelar})
        Me.ToolStrip1.Location = New System.Drawing.Point(397, 283)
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
        '
        'btnGenerarOrdenAgil
        '
        Me.btnGenerarOrdenAgil.Name = "btnGenerarOrdenAgil"
        Me.btnGenerarOrdenAgil.Size = New System.Drawing.Size(228, 22)
        Me.btnGenerarOrdenAgil.Text = "Aceptar y Generar Orden Ágil"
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
        Me.GroupBox1.Location = New System.Drawing.Point(12, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(559, 58)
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
        Me.spcAgregarLinea.Size = New System.Drawing.Size(553, 39)
        Me.spcAgregarLinea.SplitterDistance = 322
        Me.spcAgregarLinea.SplitterWidth = 8
        Me.spcAgregarLinea.TabIndex = 0
        Me.spcAgregarLinea.TabStop = False
        '
        'txtTrabajo
        '
        Me.txtTrabajo.Location = New System.Drawing.Point(60, 10)
        Me.txtTrabajo.Name = "txtTrabajo"
        Me.txtTrabajo.Size = New System.Drawing.Size(228, 20)
        Me.txtTrabajo.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtTrabajo, "Código o descripción del trabajo a buscar")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 14)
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
        Me.btnBuscarTrabajos.Location = New System.Drawing.Point(293, 7)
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
        Me.btnAgregarDescuentos.Location = New System.Drawing.Point(172, 7)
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
        Me.txtProducto.Location = New System.Drawing.Point(58, 10)
        Me.txtProducto.Name = "txtProducto"
        Me.txtProducto.Size = New System.Drawing.Size(82, 21)
        Me.txtProducto.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtProducto, "Código o descripción del producto a buscar")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 14)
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
        Me.btnBuscarProductos.Location = New System.Drawing.Point(144, 7)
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
        Me.txtObservaciones.Location = New System.Drawing.Point(107, 215)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(464, 37)
        Me.txtObservaciones.TabIndex = 2
        '
        'dgvPresupuestoLinea
        '
        Me.dgvPresupuestoLinea.AllowUserToAddRows = False
        Me.dgvPresupuestoLinea.AllowUserToDeleteRows = False
        Me.dgvPresupuestoLinea.AllowUserToOrderColumns = True
        Me.dgvPresupuestoLinea.AllowUserToResizeRows = False
        Me.dgvPresupuestoLinea.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPresupuestoLinea.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.dgvPresupuestoLinea.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvPresupuestoLinea.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCantidad, Me.colOT, Me.colCodigo, Me.colDescripcion, Me.colImporte, Me.colDescuento, Me.colSubTotal})
        Me.dgvPresupuestoLinea.ContextMenuStrip = Me.cmsLineas
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(36, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(105, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPresupuestoLinea.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvPresupuestoLinea.Location = New System.Drawing.Point(12, 61)
        Me.dgvPresupuestoLinea.MultiSelect = False
        Me.dgvPresupuestoLinea.Name = "dgvPresupuestoLinea"
        Me.dgvPresupuestoLinea.ReadOnly = True
        Me.dgvPresupuestoLinea.RowHeadersVisible = False
        Me.dgvPresupuestoLinea.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPresupuestoLinea.Size = New System.Drawing.Size(559, 148)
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
        Me.colDescripcion.DataPropertyName = "vDescripcionAmbas"
        Me.colDescripcion.HeaderText = "Descripción"
        Me.colDescripcion.Name = "colDescripcion"
        Me.colDescripcion.ReadOnly = True
        '
        'colImporte
        '
        Me.colImporte.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colImporte.DataPropertyName = "precio"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "C2"
        Me.colImporte.DefaultCellStyle = DataGridViewCellStyle3
        Me.colImporte.HeaderText = "P.U."
        Me.colImporte.Name = "colImporte"
        Me.colImporte.ReadOnly = True
        Me.colImporte.Width = 53
        '
        'colDescuento
        '
        Me.colDescuento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDescuento.DataPropertyName = "vDescuentoUnitario"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "C2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.colDescuento.DefaultCellStyle = DataGridViewCellStyle4
        Me.colDescuento.HeaderText = "Desc/Rec"
        Me.colDescuento.Name = "colDescuento"
        Me.colDescuento.ReadOnly = True
        Me.colDescuento.Width = 82
        '
        'colSubTotal
        '
        Me.colSubTotal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colSubTotal.DataPropertyName = "vTotalLinea"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "C2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.colSubTotal.DefaultCellStyle = DataGridViewCellStyle5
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
        'lblTitTotal
        '
        Me.lblTitTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTitTotal.AutoSize = True
        Me.lblTitTotal.Location = New System.Drawing.Point(11, 285)
        Me.lblTitTotal.Name = "lblTitTotal"
        Me.lblTitTotal.Size = New System.Drawing.Size(34, 13)
        Me.lblTitTotal.TabIndex = 0
        Me.lblTitTotal.Text = "Total:"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(11, 218)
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
        'FrmPresupuestoVehiculo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.ClientSize = New System.Drawing.Size(584, 561)
        Me.Controls.Add(Me.spcTodo)
        Me.KeyPreview = True
        Me.Name = "FrmPresupuestoVehiculo"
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
        CType(Me.dgvOrdenesTrabajo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsOTReciente.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.spcAgregarLinea.Panel1.ResumeLayout(False)
        Me.spcAgregarLinea.Panel1.PerformLayout()
        Me.spcAgregarLinea.Panel2.ResumeLayout(False)
        Me.spcAgregarLinea.Panel2.PerformLayout()
        CType(Me.spcAgregarLinea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcAgregarLinea.ResumeLayout(False)
        CType(Me.dgvPresupuestoLinea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsLineas.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.erpAdvertencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents spcTodo As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvPresupuestoLinea As System.Windows.Forms.DataGridView
    Friend WithEvents gbxDatos As System.Windows.Forms.GroupBox
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents lblNroPresup As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblVehiculo As System.Windows.Forms.Label
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarProductos As System.Windows.Forms.Button
    Friend WithEvents btnBuscarCliente As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmsLineas As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtPatente As System.Windows.Forms.TextBox
    Friend WithEvents gbxPresup As System.Windows.Forms.GroupBox
    Friend WithEvents btnModificarVehiculo As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnQuitarLinea As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents spcAgregarLinea As System.Windows.Forms.SplitContainer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarTrabajos As System.Windows.Forms.Button
    Friend WithEvents txtProducto As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnDescuento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblTitTotal As System.Windows.Forms.Label
    Friend WithEvents btnModificarDescripcion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRecargo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnQuitarPromo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAceptar As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents btnGenerarOrden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlDatosCliente As System.Windows.Forms.Panel
    Friend WithEvents lblTitDatosCliente As System.Windows.Forms.Label
    Friend WithEvents cbxFormaPago As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTrabajo As System.Windows.Forms.TextBox
    Friend WithEvents btnVueltaAuto As System.Windows.Forms.Button
    Friend WithEvents btnModificarPrecio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents erpAdvertencia As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnGenerarOrdenAgil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnImagenes As System.Windows.Forms.Button
    Protected Friend WithEvents btnEstadoCuenta As System.Windows.Forms.Button
    Friend WithEvents btnModificarCliente As System.Windows.Forms.Button
    Friend WithEvents btnAgregarDescuentos As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LinkLblTelefono As System.Windows.Forms.LinkLabel
    Friend WithEvents colCantidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOT As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colCodigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colImporte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescuento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSubTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Protected Friend WithEvents dgvOrdenesTrabajo As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents cmsOTReciente As ContextMenuStrip
    Protected Friend WithEvents btnGestionClienteOT As ToolStripMenuItem
End Class
