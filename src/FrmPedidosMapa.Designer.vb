<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPedidosMapa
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.sc = New System.Windows.Forms.SplitContainer()
        Me.sc2 = New System.Windows.Forms.SplitContainer()
        Me.gbxVendedores = New System.Windows.Forms.GroupBox()
        Me.dgvVendedorZona = New System.Windows.Forms.DataGridView()
        Me.baja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendedorCheckCol = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.VendedorNombreCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendedorPedidosConGPSCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendedorPedidosSinGPSCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendedorVisitasConGPSCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendedorVisitasSinGPSCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendedorZonasCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendedorColorCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendedorCheckColorCol = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cmsVendedorZona = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.gbxPedidosZonasVarias = New System.Windows.Forms.GroupBox()
        Me.dgvPedidosZonasVarias = New System.Windows.Forms.DataGridView()
        Me.cmsPedido = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnModificarDireccion = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSeleccionarEnElMapa = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnTomarUbicacionDelPedido = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gbxFiltros = New System.Windows.Forms.GroupBox()
        Me.gbxInfoVisitas = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnClientAVisitar = New System.Windows.Forms.Button()
        Me.lklMasInfo = New System.Windows.Forms.LinkLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbxVendedorZona = New System.Windows.Forms.ComboBox()
        Me.dtpHasta = New System.Windows.Forms.DateTimePicker()
        Me.dtpDesde = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.myMap = New GMap.NET.WindowsForms.GMapControl()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PedidoMostrarDireccionCol = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colFechaHora = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIngresoEgreso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PedidoNroCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PedidoClienteCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PedidoDireccionCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDirecPedido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PedidoTieneGPSCol = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colCantArticulos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPedidoVendedor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTotalPedido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.sc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sc.Panel1.SuspendLayout()
        Me.sc.Panel2.SuspendLayout()
        Me.sc.SuspendLayout()
        CType(Me.sc2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sc2.Panel1.SuspendLayout()
        Me.sc2.Panel2.SuspendLayout()
        Me.sc2.SuspendLayout()
        Me.gbxVendedores.SuspendLayout()
        CType(Me.dgvVendedorZona, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPedidosZonasVarias.SuspendLayout()
        CType(Me.dgvPedidosZonasVarias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsPedido.SuspendLayout()
        Me.gbxFiltros.SuspendLayout()
        Me.gbxInfoVisitas.SuspendLayout()
        Me.SuspendLayout()
        '
        'sc
        '
        Me.sc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sc.Location = New System.Drawing.Point(0, 0)
        Me.sc.Name = "sc"
        Me.sc.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'sc.Panel1
        '
        Me.sc.Panel1.Controls.Add(Me.sc2)
        Me.sc.Panel1.Controls.Add(Me.gbxFiltros)
        '
        'sc.Panel2
        '
        Me.sc.Panel2.Controls.Add(Me.myMap)
        Me.sc.Size = New System.Drawing.Size(784, 561)
        Me.sc.SplitterDistance = 256
        Me.sc.TabIndex = 0
        '
        'sc2
        '
        Me.sc2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sc2.Location = New System.Drawing.Point(3, 88)
        Me.sc2.Name = "sc2"
        '
        'sc2.Panel1
        '
        Me.sc2.Panel1.Controls.Add(Me.gbxVendedores)
        '
        'sc2.Panel2
        '
        Me.sc2.Panel2.Controls.Add(Me.gbxPedidosZonasVarias)
        Me.sc2.Size = New System.Drawing.Size(778, 165)
        Me.sc2.SplitterDistance = 279
        Me.sc2.TabIndex = 1
        '
        'gbxVendedores
        '
        Me.gbxVendedores.Controls.Add(Me.dgvVendedorZona)
        Me.gbxVendedores.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxVendedores.Location = New System.Drawing.Point(0, 0)
        Me.gbxVendedores.Name = "gbxVendedores"
        Me.gbxVendedores.Size = New System.Drawing.Size(279, 165)
        Me.gbxVendedores.TabIndex = 1
        Me.gbxVendedores.TabStop = False
        Me.gbxVendedores.Text = "Vendedores:   "
        '
        'dgvVendedorZona
        '
        Me.dgvVendedorZona.AllowUserToAddRows = False
        Me.dgvVendedorZona.AllowUserToDeleteRows = False
        Me.dgvVendedorZona.AllowUserToOrderColumns = True
        Me.dgvVendedorZona.AllowUserToResizeRows = False
        Me.dgvVendedorZona.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvVendedorZona.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVendedorZona.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.baja, Me.VendedorCheckCol, Me.VendedorNombreCol, Me.VendedorPedidosConGPSCol, Me.VendedorPedidosSinGPSCol, Me.VendedorVisitasConGPSCol, Me.VendedorVisitasSinGPSCol, Me.VendedorZonasCol, Me.VendedorColorCol, Me.VendedorCheckColorCol})
        Me.dgvVendedorZona.ContextMenuStrip = Me.cmsVendedorZona
        Me.dgvVendedorZona.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvVendedorZona.Location = New System.Drawing.Point(3, 16)
        Me.dgvVendedorZona.Name = "dgvVendedorZona"
        Me.dgvVendedorZona.ReadOnly = True
        Me.dgvVendedorZona.RowHeadersVisible = False
        Me.dgvVendedorZona.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvVendedorZona.Size = New System.Drawing.Size(273, 146)
        Me.dgvVendedorZona.TabIndex = 0
        '
        'baja
        '
        Me.baja.DataPropertyName = "vEsBajaZona"
        Me.baja.HeaderText = "baja"
        Me.baja.Name = "baja"
        Me.baja.ReadOnly = True
        Me.baja.Visible = False
        '
        'VendedorCheckCol
        '
        Me.VendedorCheckCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.VendedorCheckCol.DataPropertyName = "vCheck"
        Me.VendedorCheckCol.HeaderText = "Chk"
        Me.VendedorCheckCol.Name = "VendedorCheckCol"
        Me.VendedorCheckCol.ReadOnly = True
        Me.VendedorCheckCol.ToolTipText = "Check para visualizar los pedidos"
        Me.VendedorCheckCol.Width = 32
        '
        'VendedorNombreCol
        '
        Me.VendedorNombreCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.VendedorNombreCol.DataPropertyName = "vVendedor"
        Me.VendedorNombreCol.HeaderText = "Vendedor"
        Me.VendedorNombreCol.Name = "VendedorNombreCol"
        Me.VendedorNombreCol.ReadOnly = True
        Me.VendedorNombreCol.ToolTipText = "Usuario / Vendedor"
        Me.VendedorNombreCol.Width = 78
        '
        'VendedorPedidosConGPSCol
        '
        Me.VendedorPedidosConGPSCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.VendedorPedidosConGPSCol.DataPropertyName = "vCantPconGPS"
        DataGridViewCellStyle11.Format = "N0"
        DataGridViewCellStyle11.NullValue = "0"
        Me.VendedorPedidosConGPSCol.DefaultCellStyle = DataGridViewCellStyle11
        Me.VendedorPedidosConGPSCol.HeaderText = "#P GPS"
        Me.VendedorPedidosConGPSCol.Name = "VendedorPedidosConGPSCol"
        Me.VendedorPedidosConGPSCol.ReadOnly = True
        Me.VendedorPedidosConGPSCol.ToolTipText = "Cantidad de Pedidos con GPS"
        Me.VendedorPedidosConGPSCol.Width = 71
        '
        'VendedorPedidosSinGPSCol
        '
        Me.VendedorPedidosSinGPSCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.VendedorPedidosSinGPSCol.DataPropertyName = "vCantPsinGPS"
        DataGridViewCellStyle12.Format = "N0"
        DataGridViewCellStyle12.NullValue = "0"
        Me.VendedorPedidosSinGPSCol.DefaultCellStyle = DataGridViewCellStyle12
        Me.VendedorPedidosSinGPSCol.HeaderText = "#P"
        Me.VendedorPedidosSinGPSCol.Name = "VendedorPedidosSinGPSCol"
        Me.VendedorPedidosSinGPSCol.ReadOnly = True
        Me.VendedorPedidosSinGPSCol.ToolTipText = "Cantidad de Pedidos sin GPS"
        Me.VendedorPedidosSinGPSCol.Width = 46
        '
        'VendedorVisitasConGPSCol
        '
        Me.VendedorVisitasConGPSCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.VendedorVisitasConGPSCol.DataPropertyName = "vCantVconGPS"
        DataGridViewCellStyle15.Format = "N0"
        DataGridViewCellStyle15.NullValue = "0"
        Me.VendedorVisitasConGPSCol.DefaultCellStyle = DataGridViewCellStyle15
        Me.VendedorVisitasConGPSCol.HeaderText = "#V GPS"
        Me.VendedorVisitasConGPSCol.Name = "VendedorVisitasConGPSCol"
        Me.VendedorVisitasConGPSCol.ReadOnly = True
        Me.VendedorVisitasConGPSCol.ToolTipText = "Cantidad de Visitas con GPS"
        Me.VendedorVisitasConGPSCol.Width = 71
        '
        'VendedorVisitasSinGPSCol
        '
        Me.VendedorVisitasSinGPSCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.VendedorVisitasSinGPSCol.DataPropertyName = "vCantVsinGPS"
        DataGridViewCellStyle13.Format = "N0"
        DataGridViewCellStyle13.NullValue = "0"
        Me.VendedorVisitasSinGPSCol.DefaultCellStyle = DataGridViewCellStyle13
        Me.VendedorVisitasSinGPSCol.HeaderText = "#V"
        Me.VendedorVisitasSinGPSCol.Name = "VendedorVisitasSinGPSCol"
        Me.VendedorVisitasSinGPSCol.ReadOnly = True
        Me.VendedorVisitasSinGPSCol.ToolTipText = "Cantidad de Visitas sin GPS"
        Me.VendedorVisitasSinGPSCol.Width = 46
        '
        'VendedorZonasCol
        '
        Me.VendedorZonasCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.VendedorZonasCol.DataPropertyName = "vZona"
        Me.VendedorZonasCol.HeaderText = "Zonas"
        Me.VendedorZonasCol.Name = "VendedorZonasCol"
        Me.VendedorZonasCol.ReadOnly = True
        Me.VendedorZonasCol.ToolTipText = "Zonas a las que está asignado el vendedor"
        Me.VendedorZonasCol.Width = 62
        '
        'VendedorColorCol
        '
        Me.VendedorColorCol.DataPropertyName = "vZonaHtmlColor"
        Me.VendedorColorCol.HeaderText = "Zona Color"
        Me.VendedorColorCol.Name = "VendedorColorCol"
        Me.VendedorColorCol.ReadOnly = True
        Me.VendedorColorCol.ToolTipText = "Color de la zona"
        Me.VendedorColorCol.Visible = False
        '
        'VendedorCheckColorCol
        '
        Me.VendedorCheckColorCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.VendedorCheckColorCol.DataPropertyName = "vCheckColorZona"
        Me.VendedorCheckColorCol.HeaderText = "Ver Zona"
        Me.VendedorCheckColorCol.Name = "VendedorCheckColorCol"
        Me.VendedorCheckColorCol.ReadOnly = True
        Me.VendedorCheckColorCol.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.VendedorCheckColorCol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.VendedorCheckColorCol.Width = 76
        '
        'cmsVendedorZona
        '
        Me.cmsVendedorZona.Name = "cmsVendedorZona"
        Me.cmsVendedorZona.Size = New System.Drawing.Size(61, 4)
        '
        'gbxPedidosZonasVarias
        '
        Me.gbxPedidosZonasVarias.Controls.Add(Me.dgvPedidosZonasVarias)
        Me.gbxPedidosZonasVarias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxPedidosZonasVarias.Location = New System.Drawing.Point(0, 0)
        Me.gbxPedidosZonasVarias.Name = "gbxPedidosZonasVarias"
        Me.gbxPedidosZonasVarias.Size = New System.Drawing.Size(495, 165)
        Me.gbxPedidosZonasVarias.TabIndex = 3
        Me.gbxPedidosZonasVarias.TabStop = False
        Me.gbxPedidosZonasVarias.Text = "Pedidos:"
        '
        'dgvPedidosZonasVarias
        '
        Me.dgvPedidosZonasVarias.AllowUserToAddRows = False
        Me.dgvPedidosZonasVarias.AllowUserToDeleteRows = False
        Me.dgvPedidosZonasVarias.AllowUserToOrderColumns = True
        Me.dgvPedidosZonasVarias.AllowUserToResizeRows = False
        Me.dgvPedidosZonasVarias.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvPedidosZonasVarias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPedidosZonasVarias.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id, Me.PedidoMostrarDireccionCol, Me.colFechaHora, Me.colIngresoEgreso, Me.PedidoNroCol, Me.PedidoClienteCol, Me.PedidoDireccionCol, Me.colDirecPedido, Me.PedidoTieneGPSCol, Me.colCantArticulos, Me.colPedidoVendedor, Me.colTotalPedido})
        Me.dgvPedidosZonasVarias.ContextMenuStrip = Me.cmsPedido
        Me.dgvPedidosZonasVarias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPedidosZonasVarias.Location = New System.Drawing.Point(3, 16)
        Me.dgvPedidosZonasVarias.Name = "dgvPedidosZonasVarias"
        Me.dgvPedidosZonasVarias.ReadOnly = True
        Me.dgvPedidosZonasVarias.RowHeadersVisible = False
        Me.dgvPedidosZonasVarias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPedidosZonasVarias.Size = New System.Drawing.Size(489, 146)
        Me.dgvPedidosZonasVarias.TabIndex = 0
        '
        'cmsPedido
        '
        Me.cmsPedido.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnModificarDireccion, Me.ExportarToolStripMenuItem})
        Me.cmsPedido.Name = "cmsPedido"
        Me.cmsPedido.Size = New System.Drawing.Size(179, 48)
        '
        'btnModificarDireccion
        '
        Me.btnModificarDireccion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSeleccionarEnElMapa, Me.btnTomarUbicacionDelPedido})
        Me.btnModificarDireccion.Name = "btnModificarDireccion"
        Me.btnModificarDireccion.Size = New System.Drawing.Size(178, 22)
        Me.btnModificarDireccion.Text = "Modificar Dirección"
        '
        'btnSeleccionarEnElMapa
        '
        Me.btnSeleccionarEnElMapa.Name = "btnSeleccionarEnElMapa"
        Me.btnSeleccionarEnElMapa.Size = New System.Drawing.Size(221, 22)
        Me.btnSeleccionarEnElMapa.Text = "Seleccionar en el mapa"
        '
        'btnTomarUbicacionDelPedido
        '
        Me.btnTomarUbicacionDelPedido.Name = "btnTomarUbicacionDelPedido"
        Me.btnTomarUbicacionDelPedido.Size = New System.Drawing.Size(221, 22)
        Me.btnTomarUbicacionDelPedido.Text = "Tomar ubicación del pedido"
        '
        'ExportarToolStripMenuItem
        '
        Me.ExportarToolStripMenuItem.Image = Global.modLogistica.My.Resources.Resources.excel
        Me.ExportarToolStripMenuItem.Name = "ExportarToolStripMenuItem"
        Me.ExportarToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.ExportarToolStripMenuItem.Text = "Exportar"
        '
        'gbxFiltros
        '
        Me.gbxFiltros.Controls.Add(Me.gbxInfoVisitas)
        Me.gbxFiltros.Controls.Add(Me.lklMasInfo)
        Me.gbxFiltros.Controls.Add(Me.Label4)
        Me.gbxFiltros.Controls.Add(Me.cbxVendedorZona)
        Me.gbxFiltros.Controls.Add(Me.dtpHasta)
        Me.gbxFiltros.Controls.Add(Me.dtpDesde)
        Me.gbxFiltros.Controls.Add(Me.Label2)
        Me.gbxFiltros.Controls.Add(Me.Label1)
        Me.gbxFiltros.Controls.Add(Me.btnBuscar)
        Me.gbxFiltros.Location = New System.Drawing.Point(3, 3)
        Me.gbxFiltros.Name = "gbxFiltros"
        Me.gbxFiltros.Size = New System.Drawing.Size(364, 79)
        Me.gbxFiltros.TabIndex = 0
        Me.gbxFiltros.TabStop = False
        Me.gbxFiltros.Text = "Filtros de búsqueda "
        '
        'gbxInfoVisitas
        '
        Me.gbxInfoVisitas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxInfoVisitas.Controls.Add(Me.Label3)
        Me.gbxInfoVisitas.Controls.Add(Me.btnClientAVisitar)
        Me.gbxInfoVisitas.Location = New System.Drawing.Point(534, 9)
        Me.gbxInfoVisitas.Name = "gbxInfoVisitas"
        Me.gbxInfoVisitas.Size = New System.Drawing.Size(168, 36)
        Me.gbxInfoVisitas.TabIndex = 22
        Me.gbxInfoVisitas.TabStop = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(129, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Ver Información de Visitas"
        '
        'btnClientAVisitar
        '
        Me.btnClientAVisitar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClientAVisitar.Image = Global.modLogistica.My.Resources.Resources.eye
        Me.btnClientAVisitar.Location = New System.Drawing.Point(137, 10)
        Me.btnClientAVisitar.Name = "btnClientAVisitar"
        Me.btnClientAVisitar.Size = New System.Drawing.Size(25, 19)
        Me.btnClientAVisitar.TabIndex = 18
        Me.btnClientAVisitar.UseVisualStyleBackColor = True
        '
        'lklMasInfo
        '
        Me.lklMasInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lklMasInfo.AutoSize = True
        Me.lklMasInfo.Location = New System.Drawing.Point(646, 51)
        Me.lklMasInfo.Name = "lklMasInfo"
        Me.lklMasInfo.Size = New System.Drawing.Size(50, 13)
        Me.lklMasInfo.TabIndex = 21
        Me.lklMasInfo.TabStop = True
        Me.lklMasInfo.Text = "Más info."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Agrupar por:"
        '
        'cbxVendedorZona
        '
        Me.cbxVendedorZona.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxVendedorZona.FormattingEnabled = True
        Me.cbxVendedorZona.Location = New System.Drawing.Point(74, 48)
        Me.cbxVendedorZona.Name = "cbxVendedorZona"
        Me.cbxVendedorZona.Size = New System.Drawing.Size(166, 21)
        Me.cbxVendedorZona.TabIndex = 7
        '
        'dtpHasta
        '
        Me.dtpHasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpHasta.Location = New System.Drawing.Point(191, 17)
        Me.dtpHasta.Name = "dtpHasta"
        Me.dtpHasta.Size = New System.Drawing.Size(100, 20)
        Me.dtpHasta.TabIndex = 5
        '
        'dtpDesde
        '
        Me.dtpDesde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDesde.Location = New System.Drawing.Point(45, 17)
        Me.dtpDesde.Name = "dtpDesde"
        Me.dtpDesde.Size = New System.Drawing.Size(100, 20)
        Me.dtpDesde.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(151, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Hasta:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Desde:"
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(299, 15)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(60, 23)
        Me.btnBuscar.TabIndex = 3
        Me.btnBuscar.Text = "Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'myMap
        '
        Me.myMap.Bearing = 0!
        Me.myMap.CanDragMap = True
        Me.myMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myMap.EmptyTileColor = System.Drawing.Color.Navy
        Me.myMap.GrayScaleMode = False
        Me.myMap.HelperLineOption = GMap.NET.WindowsForms.HelperLineOptions.DontShow
        Me.myMap.LevelsKeepInMemory = 5
        Me.myMap.Location = New System.Drawing.Point(0, 0)
        Me.myMap.MarkersEnabled = True
        Me.myMap.MaxZoom = 20
        Me.myMap.MinZoom = 2
        Me.myMap.MouseWheelZoomEnabled = True
        Me.myMap.MouseWheelZoomType = GMap.NET.MouseWheelZoomType.MousePositionWithoutCenter
        Me.myMap.Name = "myMap"
        Me.myMap.NegativeMode = False
        Me.myMap.PolygonsEnabled = True
        Me.myMap.RetryLoadTile = 0
        Me.myMap.RoutesEnabled = True
        Me.myMap.ScaleMode = GMap.NET.WindowsForms.ScaleModes.[Integer]
        Me.myMap.SelectedAreaFillColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.myMap.ShowTileGridLines = False
        Me.myMap.Size = New System.Drawing.Size(784, 301)
        Me.myMap.TabIndex = 2
        Me.myMap.Zoom = 14.0R
        '
        'Timer1
        '
        '
        'id
        '
        Me.id.DataPropertyName = "id"
        Me.id.HeaderText = "id"
        Me.id.Name = "id"
        Me.id.ReadOnly = True
        Me.id.Visible = False
        '
        'PedidoMostrarDireccionCol
        '
        Me.PedidoMostrarDireccionCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PedidoMostrarDireccionCol.DataPropertyName = "v_Seleccionado"
        Me.PedidoMostrarDireccionCol.HeaderText = "Chk"
        Me.PedidoMostrarDireccionCol.Name = "PedidoMostrarDireccionCol"
        Me.PedidoMostrarDireccionCol.ReadOnly = True
        Me.PedidoMostrarDireccionCol.ToolTipText = "Mostrar la dirección del cliente"
        Me.PedidoMostrarDireccionCol.Width = 32
        '
        'colFechaHora
        '
        Me.colFechaHora.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colFechaHora.DataPropertyName = "fechahora"
        Me.colFechaHora.HeaderText = "Fecha"
        Me.colFechaHora.Name = "colFechaHora"
        Me.colFechaHora.ReadOnly = True
        Me.colFechaHora.Width = 62
        '
        'colIngresoEgreso
        '
        Me.colIngresoEgreso.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colIngresoEgreso.DataPropertyName = "v_entradaSalida"
        Me.colIngresoEgreso.HeaderText = "E/S"
        Me.colIngresoEgreso.Name = "colIngresoEgreso"
        Me.colIngresoEgreso.ReadOnly = True
        Me.colIngresoEgreso.Visible = False
        Me.colIngresoEgreso.Width = 51
        '
        'PedidoNroCol
        '
        Me.PedidoNroCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PedidoNroCol.DataPropertyName = "nro"
        Me.PedidoNroCol.HeaderText = "Nro"
        Me.PedidoNroCol.Name = "PedidoNroCol"
        Me.PedidoNroCol.ReadOnly = True
        Me.PedidoNroCol.ToolTipText = "Número del pedido"
        Me.PedidoNroCol.Width = 49
        '
        'PedidoClienteCol
        '
        Me.PedidoClienteCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PedidoClienteCol.DataPropertyName = "v_ClienteAyn"
        Me.PedidoClienteCol.HeaderText = "Cliente"
        Me.PedidoClienteCol.Name = "PedidoClienteCol"
        Me.PedidoClienteCol.ReadOnly = True
        Me.PedidoClienteCol.Width = 64
        '
        'PedidoDireccionCol
        '
        Me.PedidoDireccionCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PedidoDireccionCol.DataPropertyName = "vClienteSucursalNombreDireccion"
        Me.PedidoDireccionCol.HeaderText = "Dirección"
        Me.PedidoDireccionCol.Name = "PedidoDireccionCol"
        Me.PedidoDireccionCol.ReadOnly = True
        Me.PedidoDireccionCol.ToolTipText = "Nombre y dirección de la sucursal del cliente"
        Me.PedidoDireccionCol.Width = 77
        '
        'colDirecPedido
        '
        Me.colDirecPedido.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colDirecPedido.DataPropertyName = "vLatLongPedido"
        Me.colDirecPedido.HeaderText = "Direcc. Pedido"
        Me.colDirecPedido.Name = "colDirecPedido"
        Me.colDirecPedido.ReadOnly = True
        Me.colDirecPedido.Width = 102
        '
        'PedidoTieneGPSCol
        '
        Me.PedidoTieneGPSCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PedidoTieneGPSCol.DataPropertyName = "tienePunto"
        Me.PedidoTieneGPSCol.HeaderText = "GPS"
        Me.PedidoTieneGPSCol.Name = "PedidoTieneGPSCol"
        Me.PedidoTieneGPSCol.ReadOnly = True
        Me.PedidoTieneGPSCol.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PedidoTieneGPSCol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.PedidoTieneGPSCol.ToolTipText = "Si el pedido fue o no registrado con un punto GPS"
        Me.PedidoTieneGPSCol.Width = 54
        '
        'colCantArticulos
        '
        Me.colCantArticulos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colCantArticulos.DataPropertyName = "vTotalArticulos"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N0"
        DataGridViewCellStyle14.NullValue = Nothing
        Me.colCantArticulos.DefaultCellStyle = DataGridViewCellStyle14
        Me.colCantArticulos.HeaderText = "Cantidad"
        Me.colCantArticulos.Name = "colCantArticulos"
        Me.colCantArticulos.ReadOnly = True
        Me.colCantArticulos.Width = 74
        '
        'colPedidoVendedor
        '
        Me.colPedidoVendedor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPedidoVendedor.DataPropertyName = "v_Zona"
        Me.colPedidoVendedor.HeaderText = "Zona"
        Me.colPedidoVendedor.Name = "colPedidoVendedor"
        Me.colPedidoVendedor.ReadOnly = True
        Me.colPedidoVendedor.ToolTipText = "Pedido realizado por el Vendedor"
        Me.colPedidoVendedor.Width = 57
        '
        'colTotalPedido
        '
        Me.colTotalPedido.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colTotalPedido.DataPropertyName = "vTotalPedido"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "C2"
        DataGridViewCellStyle16.NullValue = Nothing
        Me.colTotalPedido.DefaultCellStyle = DataGridViewCellStyle16
        Me.colTotalPedido.HeaderText = "Total"
        Me.colTotalPedido.Name = "colTotalPedido"
        Me.colTotalPedido.ReadOnly = True
        Me.colTotalPedido.Width = 56
        '
        'FrmPedidosMapa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.sc)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "FrmPedidosMapa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Puntos en el Mapa"
        Me.sc.Panel1.ResumeLayout(False)
        Me.sc.Panel2.ResumeLayout(False)
        CType(Me.sc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sc.ResumeLayout(False)
        Me.sc2.Panel1.ResumeLayout(False)
        Me.sc2.Panel2.ResumeLayout(False)
        CType(Me.sc2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sc2.ResumeLayout(False)
        Me.gbxVendedores.ResumeLayout(False)
        CType(Me.dgvVendedorZona, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPedidosZonasVarias.ResumeLayout(False)
        CType(Me.dgvPedidosZonasVarias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsPedido.ResumeLayout(False)
        Me.gbxFiltros.ResumeLayout(False)
        Me.gbxFiltros.PerformLayout()
        Me.gbxInfoVisitas.ResumeLayout(False)
        Me.gbxInfoVisitas.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sc As System.Windows.Forms.SplitContainer
    Friend WithEvents gbxVendedores As System.Windows.Forms.GroupBox
    Friend WithEvents gbxFiltros As System.Windows.Forms.GroupBox
    Friend WithEvents dtpHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents myMap As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents dgvPedidosZonasVarias As System.Windows.Forms.DataGridView
    Friend WithEvents dgvVendedorZona As System.Windows.Forms.DataGridView
    Friend WithEvents sc2 As System.Windows.Forms.SplitContainer
    Friend WithEvents cbxVendedorZona As System.Windows.Forms.ComboBox
    Friend WithEvents cmsVendedorZona As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsPedido As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnModificarDireccion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSeleccionarEnElMapa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnTomarUbicacionDelPedido As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ExportarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gbxPedidosZonasVarias As System.Windows.Forms.GroupBox
    Friend WithEvents btnClientAVisitar As System.Windows.Forms.Button
    Friend WithEvents lklMasInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gbxInfoVisitas As System.Windows.Forms.GroupBox
    Friend WithEvents baja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VendedorCheckCol As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents VendedorNombreCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VendedorPedidosConGPSCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VendedorPedidosSinGPSCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VendedorVisitasConGPSCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VendedorVisitasSinGPSCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VendedorZonasCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VendedorColorCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VendedorCheckColorCol As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PedidoMostrarDireccionCol As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colFechaHora As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIngresoEgreso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PedidoNroCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PedidoClienteCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PedidoDireccionCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDirecPedido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PedidoTieneGPSCol As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colCantArticulos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPedidoVendedor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTotalPedido As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
