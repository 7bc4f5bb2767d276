<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmHojaRutaCeramica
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.gbxDatosHojaRuta = New System.Windows.Forms.GroupBox
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker
        Me.tbxNroHojaRuta = New System.Windows.Forms.TextBox
        Me.cbxChofer = New System.Windows.Forms.ComboBox
        Me.lblFecha = New System.Windows.Forms.Label
        Me.cbxVehiculo = New System.Windows.Forms.ComboBox
        Me.lblChofer = New System.Windows.Forms.Label
        Me.lblVehiculo = New System.Windows.Forms.Label
        Me.lblNroHojaRuta = New System.Windows.Forms.Label
        Me.gbxZonas = New System.Windows.Forms.GroupBox
        Me.dgvZonas = New System.Windows.Forms.DataGridView
        Me.checkZonaCol = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.zonaCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.gbxOE = New System.Windows.Forms.GroupBox
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.dgvOE = New System.Windows.Forms.DataGridView
        Me.checkCol = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.NroOECol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.fechaCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clienteOECol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DestinoCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ObservacionesCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sucursalOrigenCOl = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.vendedorOECol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.gbxDetalleOE = New System.Windows.Forms.GroupBox
        Me.dgvDetalleOE = New System.Windows.Forms.DataGridView
        Me.cantidadSeleccionadaCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CantidadCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pendienteCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.descripcionCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmsDetalle = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnSeleccionarCantDetalle = New System.Windows.Forms.ToolStripMenuItem
        Me.gbxRemitos = New System.Windows.Forms.GroupBox
        Me.dgvRemitos = New System.Windows.Forms.DataGridView
        Me.numRemitoCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.nroOERemitoCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clienteRemitoCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.destinoRemitoCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.observacionesRemitoCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmsRemitos = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnEliminarRemito = New System.Windows.Forms.ToolStripMenuItem
        Me.gbxResumen = New System.Windows.Forms.GroupBox
        Me.dgvResumen = New System.Windows.Forms.DataGridView
        Me.totalSeleccionadoCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cantidadEnStockCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cantidadComprometidaCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DescripcionResumenCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnRemitosExternos = New System.Windows.Forms.Button
        Me.btnGuardar = New System.Windows.Forms.Button
        Me.btnVerMapa = New System.Windows.Forms.Button
        Me.gbxDatosHojaRuta.SuspendLayout()
        Me.gbxZonas.SuspendLayout()
        CType(Me.dgvZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxOE.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvOE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.gbxDetalleOE.SuspendLayout()
        CType(Me.dgvDetalleOE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsDetalle.SuspendLayout()
        Me.gbxRemitos.SuspendLayout()
        CType(Me.dgvRemitos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsRemitos.SuspendLayout()
        Me.gbxResumen.SuspendLayout()
        CType(Me.dgvResumen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxDatosHojaRuta
        '
        Me.gbxDatosHojaRuta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxDatosHojaRuta.Controls.Add(Me.dtpFecha)
        Me.gbxDatosHojaRuta.Controls.Add(Me.tbxNroHojaRuta)
        Me.gbxDatosHojaRuta.Controls.Add(Me.cbxChofer)
        Me.gbxDatosHojaRuta.Controls.Add(Me.lblFecha)
        Me.gbxDatosHojaRuta.Controls.Add(Me.cbxVehiculo)
        Me.gbxDatosHojaRuta.Controls.Add(Me.lblChofer)
        Me.gbxDatosHojaRuta.Controls.Add(Me.lblVehiculo)
        Me.gbxDatosHojaRuta.Controls.Add(Me.lblNroHojaRuta)
        Me.gbxDatosHojaRuta.Location = New System.Drawing.Point(12, 12)
        Me.gbxDatosHojaRuta.Name = "gbxDatosHojaRuta"
        Me.gbxDatosHojaRuta.Size = New System.Drawing.Size(655, 82)
        Me.gbxDatosHojaRuta.TabIndex = 1
        Me.gbxDatosHojaRuta.TabStop = False
        Me.gbxDatosHojaRuta.Text = "Datos de la hoja de ruta"
        '
        'dtpFecha
        '
        Me.dtpFecha.Location = New System.Drawing.Point(67, 24)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(196, 20)
        Me.dtpFecha.TabIndex = 5
        '
        'tbxNroHojaRuta
        '
        Me.tbxNroHojaRuta.Enabled = False
        Me.tbxNroHojaRuta.Location = New System.Drawing.Point(67, 53)
        Me.tbxNroHojaRuta.Name = "tbxNroHojaRuta"
        Me.tbxNroHojaRuta.Size = New System.Drawing.Size(196, 20)
        Me.tbxNroHojaRuta.TabIndex = 4
        '
        'cbxChofer
        '
        Me.cbxChofer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxChofer.Location = New System.Drawing.Point(328, 48)
        Me.cbxChofer.Name = "cbxChofer"
        Me.cbxChofer.Size = New System.Drawing.Size(246, 21)
        Me.cbxChofer.TabIndex = 7
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(6, 30)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(43, 13)
        Me.lblFecha.TabIndex = 3
        Me.lblFecha.Text = "Fecha: "
        '
        'cbxVehiculo
        '
        Me.cbxVehiculo.DisplayMember = "v_Descripcion"
        Me.cbxVehiculo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxVehiculo.Location = New System.Drawing.Point(328, 21)
        Me.cbxVehiculo.Name = "cbxVehiculo"
        Me.cbxVehiculo.Size = New System.Drawing.Size(246, 21)
        Me.cbxVehiculo.TabIndex = 6
        '
        'lblChofer
        '
        Me.lblChofer.AutoSize = True
        Me.lblChofer.Location = New System.Drawing.Point(269, 54)
        Me.lblChofer.Name = "lblChofer"
        Me.lblChofer.Size = New System.Drawing.Size(44, 13)
        Me.lblChofer.TabIndex = 2
        Me.lblChofer.Text = "Chofer: "
        '
        'lblVehiculo
        '
        Me.lblVehiculo.AutoSize = True
        Me.lblVehiculo.Location = New System.Drawing.Point(269, 24)
        Me.lblVehiculo.Name = "lblVehiculo"
        Me.lblVehiculo.Size = New System.Drawing.Size(54, 13)
        Me.lblVehiculo.TabIndex = 1
        Me.lblVehiculo.Text = "Vehiculo: "
        '
        'lblNroHojaRuta
        '
        Me.lblNroHojaRuta.AutoSize = True
        Me.lblNroHojaRuta.Location = New System.Drawing.Point(6, 53)
        Me.lblNroHojaRuta.Name = "lblNroHojaRuta"
        Me.lblNroHojaRuta.Size = New System.Drawing.Size(50, 13)
        Me.lblNroHojaRuta.TabIndex = 0
        Me.lblNroHojaRuta.Text = "Número: "
        '
        'gbxZonas
        '
        Me.gbxZonas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxZonas.Controls.Add(Me.dgvZonas)
        Me.gbxZonas.Controls.Add(Me.DataGridView1)
        Me.gbxZonas.Location = New System.Drawing.Point(19, 12)
        Me.gbxZonas.Name = "gbxZonas"
        Me.gbxZonas.Size = New System.Drawing.Size(294, 82)
        Me.gbxZonas.TabIndex = 2
        Me.gbxZonas.TabStop = False
        Me.gbxZonas.Text = "Zonas"
        '
        'dgvZonas
        '
        Me.dgvZonas.AllowUserToAddRows = False
        Me.dgvZonas.AllowUserToDeleteRows = False
        Me.dgvZonas.AllowUserToOrderColumns = True
        Me.dgvZonas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvZonas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvZonas.ColumnHeadersVisible = False
        Me.dgvZonas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.checkZonaCol, Me.zonaCol})
        Me.dgvZonas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvZonas.Location = New System.Drawing.Point(3, 16)
        Me.dgvZonas.Name = "dgvZonas"
        Me.dgvZonas.ReadOnly = True
        Me.dgvZonas.RowHeadersVisible = False
        Me.dgvZonas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvZonas.Size = New System.Drawing.Size(288, 63)
        Me.dgvZonas.TabIndex = 1
        '
        'checkZonaCol
        '
        Me.checkZonaCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.checkZonaCol.HeaderText = ""
        Me.checkZonaCol.Name = "checkZonaCol"
        Me.checkZonaCol.ReadOnly = True
        Me.checkZonaCol.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.checkZonaCol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.checkZonaCol.Width = 5
        '
        'zonaCol
        '
        Me.zonaCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.zonaCol.DataPropertyName = "nombre"
        Me.zonaCol.HeaderText = "Zona"
        Me.zonaCol.Name = "zonaCol"
        Me.zonaCol.ReadOnly = True
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(127, 88)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(158, 86)
        Me.DataGridView1.TabIndex = 0
        '
        'gbxOE
        '
        Me.gbxOE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxOE.Controls.Add(Me.SplitContainer1)
        Me.gbxOE.Location = New System.Drawing.Point(12, 100)
        Me.gbxOE.Name = "gbxOE"
        Me.gbxOE.Size = New System.Drawing.Size(655, 619)
        Me.gbxOE.TabIndex = 3
        Me.gbxOE.TabStop = False
        Me.gbxOE.Text = "Ordenes de entrega pendientes"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvOE)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer1.Size = New System.Drawing.Size(649, 600)
        Me.SplitContainer1.SplitterDistance = 287
        Me.SplitContainer1.TabIndex = 0
        '
        'dgvOE
        '
        Me.dgvOE.AllowUserToAddRows = False
        Me.dgvOE.AllowUserToDeleteRows = False
        Me.dgvOE.AllowUserToOrderColumns = True
        Me.dgvOE.AllowUserToResizeRows = False
        Me.dgvOE.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvOE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOE.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.checkCol, Me.NroOECol, Me.fechaCol, Me.clienteOECol, Me.DestinoCol, Me.ObservacionesCol, Me.sucursalOrigenCOl, Me.vendedorOECol})
        Me.dgvOE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvOE.Location = New System.Drawing.Point(0, 0)
        Me.dgvOE.MultiSelect = False
        Me.dgvOE.Name = "dgvOE"
        Me.dgvOE.ReadOnly = True
        Me.dgvOE.RowHeadersVisible = False
        Me.dgvOE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOE.Size = New System.Drawing.Size(647, 285)
        Me.dgvOE.TabIndex = 0
        '
        'checkCol
        '
        Me.checkCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.checkCol.DataPropertyName = "v_Seleccionada"
        Me.checkCol.HeaderText = ""
        Me.checkCol.Name = "checkCol"
        Me.checkCol.ReadOnly = True
        Me.checkCol.Width = 5
        '
        'NroOECol
        '
        Me.NroOECol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.NroOECol.DataPropertyName = "nro_orden"
        Me.NroOECol.HeaderText = "Nro. Orden"
        Me.NroOECol.Name = "NroOECol"
        Me.NroOECol.ReadOnly = True
        Me.NroOECol.Width = 84
        '
        'fechaCol
        '
        Me.fechaCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.fechaCol.DataPropertyName = "fecha_entrega"
        DataGridViewCellStyle1.Format = "d"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.fechaCol.DefaultCellStyle = DataGridViewCellStyle1
        Me.fechaCol.HeaderText = "Fecha"
        Me.fechaCol.Name = "fechaCol"
        Me.fechaCol.ReadOnly = True
        Me.fechaCol.Width = 62
        '
        'clienteOECol
        '
        Me.clienteOECol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.clienteOECol.DataPropertyName = "v_Cliente"
        Me.clienteOECol.HeaderText = "Cliente"
        Me.clienteOECol.Name = "clienteOECol"
        Me.clienteOECol.ReadOnly = True
        Me.clienteOECol.Width = 64
        '
        'DestinoCol
        '
        Me.DestinoCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DestinoCol.DataPropertyName = "v_DireccionDeClienteSucursal"
        Me.DestinoCol.HeaderText = "Destino"
        Me.DestinoCol.Name = "DestinoCol"
        Me.DestinoCol.ReadOnly = True
        Me.DestinoCol.Width = 68
        '
        'ObservacionesCol
        '
        Me.ObservacionesCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ObservacionesCol.DataPropertyName = "observacion"
        Me.ObservacionesCol.HeaderText = "Observaciones"
        Me.ObservacionesCol.Name = "ObservacionesCol"
        Me.ObservacionesCol.ReadOnly = True
        Me.ObservacionesCol.Width = 103
        '
        'sucursalOrigenCOl
        '
        Me.sucursalOrigenCOl.DataPropertyName = "v_Sucursal"
        Me.sucursalOrigenCOl.HeaderText = "Sucursal"
        Me.sucursalOrigenCOl.Name = "sucursalOrigenCOl"
        Me.sucursalOrigenCOl.ReadOnly = True
        '
        'vendedorOECol
        '
        Me.vendedorOECol.DataPropertyName = "v_Usuario"
        Me.vendedorOECol.HeaderText = "Vendedor"
        Me.vendedorOECol.Name = "vendedorOECol"
        Me.vendedorOECol.ReadOnly = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.gbxDetalleOE)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.gbxRemitos)
        Me.SplitContainer3.Size = New System.Drawing.Size(649, 309)
        Me.SplitContainer3.SplitterDistance = 151
        Me.SplitContainer3.TabIndex = 1
        '
        'gbxDetalleOE
        '
        Me.gbxDetalleOE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxDetalleOE.Controls.Add(Me.dgvDetalleOE)
        Me.gbxDetalleOE.Location = New System.Drawing.Point(0, 3)
        Me.gbxDetalleOE.Name = "gbxDetalleOE"
        Me.gbxDetalleOE.Size = New System.Drawing.Size(647, 143)
        Me.gbxDetalleOE.TabIndex = 0
        Me.gbxDetalleOE.TabStop = False
        Me.gbxDetalleOE.Text = "Detalle"
        '
        'dgvDetalleOE
        '
        Me.dgvDetalleOE.AllowUserToAddRows = False
        Me.dgvDetalleOE.AllowUserToDeleteRows = False
        Me.dgvDetalleOE.AllowUserToOrderColumns = True
        Me.dgvDetalleOE.AllowUserToResizeRows = False
        Me.dgvDetalleOE.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvDetalleOE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetalleOE.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cantidadSeleccionadaCol, Me.CantidadCol, Me.pendienteCol, Me.descripcionCol})
        Me.dgvDetalleOE.ContextMenuStrip = Me.cmsDetalle
        Me.dgvDetalleOE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDetalleOE.Location = New System.Drawing.Point(3, 16)
        Me.dgvDetalleOE.MultiSelect = False
        Me.dgvDetalleOE.Name = "dgvDetalleOE"
        Me.dgvDetalleOE.ReadOnly = True
        Me.dgvDetalleOE.RowHeadersVisible = False
        Me.dgvDetalleOE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalleOE.Size = New System.Drawing.Size(641, 124)
        Me.dgvDetalleOE.TabIndex = 4
        '
        'cantidadSeleccionadaCol
        '
        Me.cantidadSeleccionadaCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.cantidadSeleccionadaCol.DataPropertyName = "CantidadSeleccionada"
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = "0"
        Me.cantidadSeleccionadaCol.DefaultCellStyle = DataGridViewCellStyle2
        Me.cantidadSeleccionadaCol.HeaderText = "#A"
        Me.cantidadSeleccionadaCol.Name = "cantidadSeleccionadaCol"
        Me.cantidadSeleccionadaCol.ReadOnly = True
        Me.cantidadSeleccionadaCol.ToolTipText = "Cantidad Afectada a la Hoja de Ruta"
        Me.cantidadSeleccionadaCol.Width = 46
        '
        'CantidadCol
        '
        Me.CantidadCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.CantidadCol.DataPropertyName = "cantidad"
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = "0"
        Me.CantidadCol.DefaultCellStyle = DataGridViewCellStyle3
        Me.CantidadCol.HeaderText = "# Total"
        Me.CantidadCol.Name = "CantidadCol"
        Me.CantidadCol.ReadOnly = True
        Me.CantidadCol.ToolTipText = "Cantidad total del pedido"
        Me.CantidadCol.Width = 66
        '
        'pendienteCol
        '
        Me.pendienteCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.pendienteCol.DataPropertyName = "v_CantidadPendienteEntregaMenosCantidadSeleccionada"
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = "0"
        Me.pendienteCol.DefaultCellStyle = DataGridViewCellStyle4
        Me.pendienteCol.HeaderText = "#P"
        Me.pendienteCol.Name = "pendienteCol"
        Me.pendienteCol.ReadOnly = True
        Me.pendienteCol.ToolTipText = "Pendiente de Entrega"
        Me.pendienteCol.Width = 46
        '
        'descripcionCol
        '
        Me.descripcionCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.descripcionCol.DataPropertyName = "descripcion"
        Me.descripcionCol.HeaderText = "Descripción"
        Me.descripcionCol.Name = "descripcionCol"
        Me.descripcionCol.ReadOnly = True
        Me.descripcionCol.Width = 88
        '
        'cmsDetalle
        '
        Me.cmsDetalle.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSeleccionarCantDetalle})
        Me.cmsDetalle.Name = "cmsDetalle"
        Me.cmsDetalle.Size = New System.Drawing.Size(184, 26)
        '
        'btnSeleccionarCantDetalle
        '
        Me.btnSeleccionarCantDetalle.Enabled = False
        Me.btnSeleccionarCantDetalle.Name = "btnSeleccionarCantDetalle"
        Me.btnSeleccionarCantDetalle.Size = New System.Drawing.Size(183, 22)
        Me.btnSeleccionarCantDetalle.Text = "Seleccionar cantidad"
        '
        'gbxRemitos
        '
        Me.gbxRemitos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxRemitos.Controls.Add(Me.dgvRemitos)
        Me.gbxRemitos.Location = New System.Drawing.Point(0, 2)
        Me.gbxRemitos.Name = "gbxRemitos"
        Me.gbxRemitos.Size = New System.Drawing.Size(647, 149)
        Me.gbxRemitos.TabIndex = 1
        Me.gbxRemitos.TabStop = False
        Me.gbxRemitos.Text = "Remitos"
        '
        'dgvRemitos
        '
        Me.dgvRemitos.AllowUserToAddRows = False
        Me.dgvRemitos.AllowUserToDeleteRows = False
        Me.dgvRemitos.AllowUserToOrderColumns = True
        Me.dgvRemitos.AllowUserToResizeRows = False
        Me.dgvRemitos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvRemitos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRemitos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.numRemitoCol, Me.nroOERemitoCol, Me.clienteRemitoCol, Me.destinoRemitoCol, Me.observacionesRemitoCol})
        Me.dgvRemitos.ContextMenuStrip = Me.cmsRemitos
        Me.dgvRemitos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvRemitos.Location = New System.Drawing.Point(3, 16)
        Me.dgvRemitos.MultiSelect = False
        Me.dgvRemitos.Name = "dgvRemitos"
        Me.dgvRemitos.ReadOnly = True
        Me.dgvRemitos.RowHeadersVisible = False
        Me.dgvRemitos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRemitos.Size = New System.Drawing.Size(641, 130)
        Me.dgvRemitos.TabIndex = 4
        '
        'numRemitoCol
        '
        Me.numRemitoCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.numRemitoCol.DataPropertyName = "num_remito"
        Me.numRemitoCol.HeaderText = "Nro"
        Me.numRemitoCol.Name = "numRemitoCol"
        Me.numRemitoCol.ReadOnly = True
        Me.numRemitoCol.Width = 49
        '
        'nroOERemitoCol
        '
        Me.nroOERemitoCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.nroOERemitoCol.DataPropertyName = "v_NroOrdenEntrega"
        Me.nroOERemitoCol.HeaderText = "Nro Ord. Entrega"
        Me.nroOERemitoCol.Name = "nroOERemitoCol"
        Me.nroOERemitoCol.ReadOnly = True
        Me.nroOERemitoCol.Width = 103
        '
        'clienteRemitoCol
        '
        Me.clienteRemitoCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.clienteRemitoCol.DataPropertyName = "v_EntidadDestino_AyN"
        Me.clienteRemitoCol.HeaderText = "Cliente"
        Me.clienteRemitoCol.Name = "clienteRemitoCol"
        Me.clienteRemitoCol.ReadOnly = True
        Me.clienteRemitoCol.Width = 64
        '
        'destinoRemitoCol
        '
        Me.destinoRemitoCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.destinoRemitoCol.DataPropertyName = "v_DireccionDestinoDelCliente"
        Me.destinoRemitoCol.HeaderText = "Destino"
        Me.destinoRemitoCol.Name = "destinoRemitoCol"
        Me.destinoRemitoCol.ReadOnly = True
        Me.destinoRemitoCol.Width = 68
        '
        'observacionesRemitoCol
        '
        Me.observacionesRemitoCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.observacionesRemitoCol.DataPropertyName = "observaciones"
        Me.observacionesRemitoCol.HeaderText = "Obs."
        Me.observacionesRemitoCol.Name = "observacionesRemitoCol"
        Me.observacionesRemitoCol.ReadOnly = True
        Me.observacionesRemitoCol.Width = 54
        '
        'cmsRemitos
        '
        Me.cmsRemitos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnEliminarRemito})
        Me.cmsRemitos.Name = "cmsRemitos"
        Me.cmsRemitos.Size = New System.Drawing.Size(151, 26)
        '
        'btnEliminarRemito
        '
        Me.btnEliminarRemito.Name = "btnEliminarRemito"
        Me.btnEliminarRemito.Size = New System.Drawing.Size(150, 22)
        Me.btnEliminarRemito.Text = "Anular Remito"
        '
        'gbxResumen
        '
        Me.gbxResumen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxResumen.Controls.Add(Me.dgvResumen)
        Me.gbxResumen.Location = New System.Drawing.Point(19, 100)
        Me.gbxResumen.Name = "gbxResumen"
        Me.gbxResumen.Size = New System.Drawing.Size(294, 550)
        Me.gbxResumen.TabIndex = 4
        Me.gbxResumen.TabStop = False
        Me.gbxResumen.Text = "Resumen"
        '
        'dgvResumen
        '
        Me.dgvResumen.AllowUserToAddRows = False
        Me.dgvResumen.AllowUserToDeleteRows = False
        Me.dgvResumen.AllowUserToOrderColumns = True
        Me.dgvResumen.AllowUserToResizeRows = False
        Me.dgvResumen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvResumen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResumen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.totalSeleccionadoCol, Me.cantidadEnStockCol, Me.cantidadComprometidaCol, Me.DescripcionResumenCol})
        Me.dgvResumen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvResumen.Location = New System.Drawing.Point(3, 16)
        Me.dgvResumen.Name = "dgvResumen"
        Me.dgvResumen.ReadOnly = True
        Me.dgvResumen.RowHeadersVisible = False
        Me.dgvResumen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvResumen.Size = New System.Drawing.Size(288, 531)
        Me.dgvResumen.TabIndex = 0
        '
        'totalSeleccionadoCol
        '
        Me.totalSeleccionadoCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.totalSeleccionadoCol.DataPropertyName = "totalSeleccionado"
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.totalSeleccionadoCol.DefaultCellStyle = DataGridViewCellStyle5
        Me.totalSeleccionadoCol.HeaderText = "#A"
        Me.totalSeleccionadoCol.Name = "totalSeleccionadoCol"
        Me.totalSeleccionadoCol.ReadOnly = True
        Me.totalSeleccionadoCol.ToolTipText = "Afectado. Cantidad en Hoja de Ruta"
        Me.totalSeleccionadoCol.Width = 46
        '
        'cantidadEnStockCol
        '
        Me.cantidadEnStockCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.cantidadEnStockCol.DataPropertyName = "cantidadEnStock"
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.cantidadEnStockCol.DefaultCellStyle = DataGridViewCellStyle6
        Me.cantidadEnStockCol.HeaderText = "#S"
        Me.cantidadEnStockCol.Name = "cantidadEnStockCol"
        Me.cantidadEnStockCol.ReadOnly = True
        Me.cantidadEnStockCol.ToolTipText = "Stock. Cantidad en existencia."
        Me.cantidadEnStockCol.Width = 46
        '
        'cantidadComprometidaCol
        '
        Me.cantidadComprometidaCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.cantidadComprometidaCol.DataPropertyName = "cantidadComprometida"
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.cantidadComprometidaCol.DefaultCellStyle = DataGridViewCellStyle7
        Me.cantidadComprometidaCol.HeaderText = "#C"
        Me.cantidadComprometidaCol.Name = "cantidadComprometidaCol"
        Me.cantidadComprometidaCol.ReadOnly = True
        Me.cantidadComprometidaCol.ToolTipText = "Comprometido. Cantidad en Ordenes de Entrega Pendientes."
        Me.cantidadComprometidaCol.Width = 46
        '
        'DescripcionResumenCol
        '
        Me.DescripcionResumenCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DescripcionResumenCol.DataPropertyName = "descripcion"
        Me.DescripcionResumenCol.HeaderText = "Descripción"
        Me.DescripcionResumenCol.Name = "DescripcionResumenCol"
        Me.DescripcionResumenCol.ReadOnly = True
        Me.DescripcionResumenCol.Width = 88
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.gbxDatosHojaRuta)
        Me.SplitContainer2.Panel1.Controls.Add(Me.gbxOE)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.gbxResumen)
        Me.SplitContainer2.Panel2.Controls.Add(Me.gbxZonas)
        Me.SplitContainer2.Size = New System.Drawing.Size(1008, 730)
        Me.SplitContainer2.SplitterDistance = 680
        Me.SplitContainer2.TabIndex = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnRemitosExternos)
        Me.GroupBox1.Controls.Add(Me.btnGuardar)
        Me.GroupBox1.Controls.Add(Me.btnVerMapa)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 656)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(286, 63)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'btnRemitosExternos
        '
        Me.btnRemitosExternos.Location = New System.Drawing.Point(6, 8)
        Me.btnRemitosExternos.Name = "btnRemitosExternos"
        Me.btnRemitosExternos.Size = New System.Drawing.Size(75, 52)
        Me.btnRemitosExternos.TabIndex = 7
        Me.btnRemitosExternos.Text = "Buscar remitos externos"
        Me.btnRemitosExternos.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Location = New System.Drawing.Point(194, 8)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(75, 50)
        Me.btnGuardar.TabIndex = 6
        Me.btnGuardar.Text = "Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnVerMapa
        '
        Me.btnVerMapa.Location = New System.Drawing.Point(97, 8)
        Me.btnVerMapa.Name = "btnVerMapa"
        Me.btnVerMapa.Size = New System.Drawing.Size(75, 52)
        Me.btnVerMapa.TabIndex = 5
        Me.btnVerMapa.Text = "Ver Mapa"
        Me.btnVerMapa.UseVisualStyleBackColor = True
        '
        'FrmHojaRutaCeramica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.SplitContainer2)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "FrmHojaRutaCeramica"
        Me.Text = "Hoja de Ruta"
        Me.gbxDatosHojaRuta.ResumeLayout(False)
        Me.gbxDatosHojaRuta.PerformLayout()
        Me.gbxZonas.ResumeLayout(False)
        CType(Me.dgvZonas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxOE.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvOE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.gbxDetalleOE.ResumeLayout(False)
        CType(Me.dgvDetalleOE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsDetalle.ResumeLayout(False)
        Me.gbxRemitos.ResumeLayout(False)
        CType(Me.dgvRemitos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsRemitos.ResumeLayout(False)
        Me.gbxResumen.ResumeLayout(False)
        CType(Me.dgvResumen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxDatosHojaRuta As System.Windows.Forms.GroupBox
    Friend WithEvents dtpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents tbxNroHojaRuta As System.Windows.Forms.TextBox
    Friend WithEvents cbxChofer As System.Windows.Forms.ComboBox
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents cbxVehiculo As System.Windows.Forms.ComboBox
    Friend WithEvents lblChofer As System.Windows.Forms.Label
    Friend WithEvents lblVehiculo As System.Windows.Forms.Label
    Friend WithEvents lblNroHojaRuta As System.Windows.Forms.Label
    Friend WithEvents gbxZonas As System.Windows.Forms.GroupBox
    Friend WithEvents gbxOE As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvOE As System.Windows.Forms.DataGridView
    Friend WithEvents gbxDetalleOE As System.Windows.Forms.GroupBox
    Friend WithEvents dgvDetalleOE As System.Windows.Forms.DataGridView
    Friend WithEvents gbxResumen As System.Windows.Forms.GroupBox
    Friend WithEvents dgvResumen As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnVerMapa As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents gbxRemitos As System.Windows.Forms.GroupBox
    Friend WithEvents dgvRemitos As System.Windows.Forms.DataGridView
    Friend WithEvents cmsRemitos As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnEliminarRemito As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgvZonas As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents checkZonaCol As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents zonaCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmsDetalle As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnSeleccionarCantDetalle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents totalSeleccionadoCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cantidadEnStockCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cantidadComprometidaCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescripcionResumenCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents numRemitoCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nroOERemitoCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clienteRemitoCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents destinoRemitoCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents observacionesRemitoCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnRemitosExternos As System.Windows.Forms.Button
    Friend WithEvents checkCol As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents NroOECol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fechaCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clienteOECol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DestinoCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ObservacionesCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sucursalOrigenCOl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents vendedorOECol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cantidadSeleccionadaCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CantidadCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pendienteCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents descripcionCol As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
