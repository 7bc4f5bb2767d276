<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmHojaRutaAlrero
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
        Me.gbxHojasRuta = New System.Windows.Forms.GroupBox()
        Me.dgvHojasRuta = New System.Windows.Forms.DataGridView()
        Me.colFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmNro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmVehiculo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmChofer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbxFiltros = New System.Windows.Forms.GroupBox()
        Me.dtpHasta = New System.Windows.Forms.DateTimePicker()
        Me.dtpDesde = New System.Windows.Forms.DateTimePicker()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.lblHasta = New System.Windows.Forms.Label()
        Me.lblDesde = New System.Windows.Forms.Label()
        Me.SplitContainerHojaRutaSuit = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerMapHRC = New System.Windows.Forms.SplitContainer()
        Me.myMap = New GMap.NET.WindowsForms.GMapControl()
        Me.SplitContainerHRCyUbicacion = New System.Windows.Forms.SplitContainer()
        Me.gbxComprobantesHojaRuta = New System.Windows.Forms.GroupBox()
        Me.dgvComprobantesHoja = New System.Windows.Forms.DataGridView()
        Me.clmNroFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmFechaVisita = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmNombreCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmDireccion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmLatCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmLngCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmVisited_lat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmVisited_lng = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmEstado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbxUbicacionCliente = New System.Windows.Forms.GroupBox()
        Me.lblDireccionCliente = New System.Windows.Forms.Label()
        Me.picUbicacionVisitada = New System.Windows.Forms.PictureBox()
        Me.picUbicacionCliente = New System.Windows.Forms.PictureBox()
        Me.btnEstablecerUbicacion = New System.Windows.Forms.Button()
        Me.lblUbicacionVisitada = New System.Windows.Forms.Label()
        Me.lblUbicacionCliente = New System.Windows.Forms.Label()
        Me.gbxHojasRuta.SuspendLayout()
        CType(Me.dgvHojasRuta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxFiltros.SuspendLayout()
        CType(Me.SplitContainerHojaRutaSuit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHojaRutaSuit.Panel1.SuspendLayout()
        Me.SplitContainerHojaRutaSuit.Panel2.SuspendLayout()
        Me.SplitContainerHojaRutaSuit.SuspendLayout()
        CType(Me.SplitContainerMapHRC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMapHRC.Panel1.SuspendLayout()
        Me.SplitContainerMapHRC.Panel2.SuspendLayout()
        Me.SplitContainerMapHRC.SuspendLayout()
        CType(Me.SplitContainerHRCyUbicacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerHRCyUbicacion.Panel1.SuspendLayout()
        Me.SplitContainerHRCyUbicacion.Panel2.SuspendLayout()
        Me.SplitContainerHRCyUbicacion.SuspendLayout()
        Me.gbxComprobantesHojaRuta.SuspendLayout()
        CType(Me.dgvComprobantesHoja, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxUbicacionCliente.SuspendLayout()
        CType(Me.picUbicacionVisitada, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUbicacionCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbxHojasRuta
        '
        Me.gbxHojasRuta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gbxHojasRuta.AutoSize = True
        Me.gbxHojasRuta.Controls.Add(Me.dgvHojasRuta)
        Me.gbxHojasRuta.Location = New System.Drawing.Point(4, 100)
        Me.gbxHojasRuta.Name = "gbxHojasRuta"
        Me.gbxHojasRuta.Size = New System.Drawing.Size(248, 468)
        Me.gbxHojasRuta.TabIndex = 1
        Me.gbxHojasRuta.TabStop = False
        Me.gbxHojasRuta.Text = "Hojas de ruta"
        '
        'dgvHojasRuta
        '
        Me.dgvHojasRuta.AllowUserToAddRows = False
        Me.dgvHojasRuta.AllowUserToDeleteRows = False
        Me.dgvHojasRuta.AllowUserToOrderColumns = True
        Me.dgvHojasRuta.AllowUserToResizeRows = False
        Me.dgvHojasRuta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvHojasRuta.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvHojasRuta.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvHojasRuta.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvHojasRuta.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFecha, Me.clmNro, Me.clmVehiculo, Me.clmChofer})
        Me.dgvHojasRuta.Location = New System.Drawing.Point(6, 19)
        Me.dgvHojasRuta.MultiSelect = False
        Me.dgvHojasRuta.Name = "dgvHojasRuta"
        Me.dgvHojasRuta.ReadOnly = True
        Me.dgvHojasRuta.RowHeadersVisible = False
        Me.dgvHojasRuta.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHojasRuta.Size = New System.Drawing.Size(242, 439)
        Me.dgvHojasRuta.TabIndex = 0
        '
        'colFecha
        '
        Me.colFecha.DataPropertyName = "fechahora"
        Me.colFecha.HeaderText = "Fecha"
        Me.colFecha.Name = "colFecha"
        Me.colFecha.ReadOnly = True
        Me.colFecha.Width = 62
        '
        'clmNro
        '
        Me.clmNro.DataPropertyName = "nro"
        Me.clmNro.HeaderText = "Nro. Hoja de Ruta"
        Me.clmNro.Name = "clmNro"
        Me.clmNro.ReadOnly = True
        Me.clmNro.Width = 87
        '
        'clmVehiculo
        '
        Me.clmVehiculo.DataPropertyName = "vVehiculoChapa"
        Me.clmVehiculo.HeaderText = "Vehículo"
        Me.clmVehiculo.Name = "clmVehiculo"
        Me.clmVehiculo.ReadOnly = True
        Me.clmVehiculo.Width = 75
        '
        'clmChofer
        '
        Me.clmChofer.DataPropertyName = "vChoferNombre"
        Me.clmChofer.HeaderText = "Chofer"
        Me.clmChofer.Name = "clmChofer"
        Me.clmChofer.ReadOnly = True
        Me.clmChofer.Width = 63
        '
        'gbxFiltros
        '
        Me.gbxFiltros.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gbxFiltros.Controls.Add(Me.dtpHasta)
        Me.gbxFiltros.Controls.Add(Me.dtpDesde)
        Me.gbxFiltros.Controls.Add(Me.btnBuscar)
        Me.gbxFiltros.Controls.Add(Me.lblHasta)
        Me.gbxFiltros.Controls.Add(Me.lblDesde)
        Me.gbxFiltros.Location = New System.Drawing.Point(4, 10)
        Me.gbxFiltros.Name = "gbxFiltros"
        Me.gbxFiltros.Size = New System.Drawing.Size(248, 84)
        Me.gbxFiltros.TabIndex = 0
        Me.gbxFiltros.TabStop = False
        Me.gbxFiltros.Text = "Filtros de búsqueda"
        '
        'dtpHasta
        '
        Me.dtpHasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpHasta.Location = New System.Drawing.Point(67, 45)
        Me.dtpHasta.Name = "dtpHasta"
        Me.dtpHasta.Size = New System.Drawing.Size(100, 20)
        Me.dtpHasta.TabIndex = 179
        '
        'dtpDesde
        '
        Me.dtpDesde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDesde.Location = New System.Drawing.Point(67, 19)
        Me.dtpDesde.Name = "dtpDesde"
        Me.dtpDesde.Size = New System.Drawing.Size(100, 20)
        Me.dtpDesde.TabIndex = 178
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(183, 25)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(27, 37)
        Me.btnBuscar.TabIndex = 177
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'lblHasta
        '
        Me.lblHasta.AutoSize = True
        Me.lblHasta.Location = New System.Drawing.Point(24, 49)
        Me.lblHasta.Name = "lblHasta"
        Me.lblHasta.Size = New System.Drawing.Size(38, 13)
        Me.lblHasta.TabIndex = 1
        Me.lblHasta.Text = "Hasta:"
        '
        'lblDesde
        '
        Me.lblDesde.AutoSize = True
        Me.lblDesde.Location = New System.Drawing.Point(21, 25)
        Me.lblDesde.Name = "lblDesde"
        Me.lblDesde.Size = New System.Drawing.Size(41, 13)
        Me.lblDesde.TabIndex = 0
        Me.lblDesde.Text = "Desde:"
        '
        'SplitContainerHojaRutaSuit
        '
        Me.SplitContainerHojaRutaSuit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainerHojaRutaSuit.Location = New System.Drawing.Point(0, 2)
        Me.SplitContainerHojaRutaSuit.Name = "SplitContainerHojaRutaSuit"
        '
        'SplitContainerHojaRutaSuit.Panel1
        '
        Me.SplitContainerHojaRutaSuit.Panel1.Controls.Add(Me.gbxHojasRuta)
        Me.SplitContainerHojaRutaSuit.Panel1.Controls.Add(Me.gbxFiltros)
        '
        'SplitContainerHojaRutaSuit.Panel2
        '
        Me.SplitContainerHojaRutaSuit.Panel2.Controls.Add(Me.SplitContainerMapHRC)
        Me.SplitContainerHojaRutaSuit.Size = New System.Drawing.Size(1000, 566)
        Me.SplitContainerHojaRutaSuit.SplitterDistance = 255
        Me.SplitContainerHojaRutaSuit.SplitterWidth = 8
        Me.SplitContainerHojaRutaSuit.TabIndex = 2
        '
        'SplitContainerMapHRC
        '
        Me.SplitContainerMapHRC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainerMapHRC.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerMapHRC.Name = "SplitContainerMapHRC"
        Me.SplitContainerMapHRC.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerMapHRC.Panel1
        '
        Me.SplitContainerMapHRC.Panel1.Controls.Add(Me.myMap)
        '
        'SplitContainerMapHRC.Panel2
        '
        Me.SplitContainerMapHRC.Panel2.Controls.Add(Me.SplitContainerHRCyUbicacion)
        Me.SplitContainerMapHRC.Size = New System.Drawing.Size(729, 566)
        Me.SplitContainerMapHRC.SplitterDistance = 408
        Me.SplitContainerMapHRC.SplitterWidth = 8
        Me.SplitContainerMapHRC.TabIndex = 0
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
        Me.myMap.Size = New System.Drawing.Size(729, 408)
        Me.myMap.TabIndex = 6
        Me.myMap.Zoom = 14.0R
        '
        'SplitContainerHRCyUbicacion
        '
        Me.SplitContainerHRCyUbicacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerHRCyUbicacion.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerHRCyUbicacion.Name = "SplitContainerHRCyUbicacion"
        '
        'SplitContainerHRCyUbicacion.Panel1
        '
        Me.SplitContainerHRCyUbicacion.Panel1.AutoScroll = True
        Me.SplitContainerHRCyUbicacion.Panel1.Controls.Add(Me.gbxComprobantesHojaRuta)
        '
        'SplitContainerHRCyUbicacion.Panel2
        '
        Me.SplitContainerHRCyUbicacion.Panel2.Controls.Add(Me.gbxUbicacionCliente)
        Me.SplitContainerHRCyUbicacion.Size = New System.Drawing.Size(729, 150)
        Me.SplitContainerHRCyUbicacion.SplitterDistance = 546
        Me.SplitContainerHRCyUbicacion.TabIndex = 0
        '
        'gbxComprobantesHojaRuta
        '
        Me.gbxComprobantesHojaRuta.AutoSize = True
        Me.gbxComprobantesHojaRuta.Controls.Add(Me.dgvComprobantesHoja)
        Me.gbxComprobantesHojaRuta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxComprobantesHojaRuta.Location = New System.Drawing.Point(0, 0)
        Me.gbxComprobantesHojaRuta.Name = "gbxComprobantesHojaRuta"
        Me.gbxComprobantesHojaRuta.Size = New System.Drawing.Size(546, 150)
        Me.gbxComprobantesHojaRuta.TabIndex = 2
        Me.gbxComprobantesHojaRuta.TabStop = False
        Me.gbxComprobantesHojaRuta.Text = "Comprobantes hoja de ruta"
        '
        'dgvComprobantesHoja
        '
        Me.dgvComprobantesHoja.AllowUserToAddRows = False
        Me.dgvComprobantesHoja.AllowUserToDeleteRows = False
        Me.dgvComprobantesHoja.AllowUserToOrderColumns = True
        Me.dgvComprobantesHoja.AllowUserToResizeRows = False
        Me.dgvComprobantesHoja.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvComprobantesHoja.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvComprobantesHoja.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmNroFactura, Me.clmFechaVisita, Me.clmNombreCliente, Me.clmDireccion, Me.clmLatCliente, Me.clmLngCliente, Me.clmVisited_lat, Me.clmVisited_lng, Me.clmEstado})
        Me.dgvComprobantesHoja.Location = New System.Drawing.Point(6, 16)
        Me.dgvComprobantesHoja.Name = "dgvComprobantesHoja"
        Me.dgvComprobantesHoja.ReadOnly = True
        Me.dgvComprobantesHoja.RowHeadersVisible = False
        Me.dgvComprobantesHoja.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvComprobantesHoja.Size = New System.Drawing.Size(534, 115)
        Me.dgvComprobantesHoja.TabIndex = 0
        '
        'clmNroFactura
        '
        Me.clmNroFactura.DataPropertyName = "vNroFactura"
        Me.clmNroFactura.HeaderText = "Nro Factura"
        Me.clmNroFactura.Name = "clmNroFactura"
        Me.clmNroFactura.ReadOnly = True
        '
        'clmFechaVisita
        '
        Me.clmFechaVisita.DataPropertyName = "vVisitedDateAdic"
        Me.clmFechaVisita.HeaderText = "Fecha"
        Me.clmFechaVisita.Name = "clmFechaVisita"
        Me.clmFechaVisita.ReadOnly = True
        Me.clmFechaVisita.ToolTipText = "Fecha y hora en que fue visitado"
        '
        'clmNombreCliente
        '
        Me.clmNombreCliente.DataPropertyName = "v_ClienteAyN"
        Me.clmNombreCliente.HeaderText = "Cliente"
        Me.clmNombreCliente.Name = "clmNombreCliente"
        Me.clmNombreCliente.ReadOnly = True
        '
        'clmDireccion
        '
        Me.clmDireccion.DataPropertyName = "vDireccCliente"
        Me.clmDireccion.HeaderText = "Direccion"
        Me.clmDireccion.Name = "clmDireccion"
        Me.clmDireccion.ReadOnly = True
        '
        'clmLatCliente
        '
        Me.clmLatCliente.DataPropertyName = "vLatCliente"
        Me.clmLatCliente.HeaderText = "Latitud del Cliente"
        Me.clmLatCliente.Name = "clmLatCliente"
        Me.clmLatCliente.ReadOnly = True
        '
        'clmLngCliente
        '
        Me.clmLngCliente.DataPropertyName = "vLngCliente"
        Me.clmLngCliente.HeaderText = "Longitud del Cliente"
        Me.clmLngCliente.Name = "clmLngCliente"
        Me.clmLngCliente.ReadOnly = True
        '
        'clmVisited_lat
        '
        Me.clmVisited_lat.DataPropertyName = "vVisitedLatAdic"
        Me.clmVisited_lat.HeaderText = "Latitud Visitada"
        Me.clmVisited_lat.Name = "clmVisited_lat"
        Me.clmVisited_lat.ReadOnly = True
        '
        'clmVisited_lng
        '
        Me.clmVisited_lng.DataPropertyName = "vVisitedLngAdic"
        Me.clmVisited_lng.HeaderText = "Longitud Visitada"
        Me.clmVisited_lng.Name = "clmVisited_lng"
        Me.clmVisited_lng.ReadOnly = True
        '
        'clmEstado
        '
        Me.clmEstado.DataPropertyName = "estado"
        Me.clmEstado.HeaderText = "Estado"
        Me.clmEstado.Name = "clmEstado"
        Me.clmEstado.ReadOnly = True
        '
        'gbxUbicacionCliente
        '
        Me.gbxUbicacionCliente.Controls.Add(Me.lblDireccionCliente)
        Me.gbxUbicacionCliente.Controls.Add(Me.picUbicacionVisitada)
        Me.gbxUbicacionCliente.Controls.Add(Me.picUbicacionCliente)
        Me.gbxUbicacionCliente.Controls.Add(Me.btnEstablecerUbicacion)
        Me.gbxUbicacionCliente.Controls.Add(Me.lblUbicacionVisitada)
        Me.gbxUbicacionCliente.Controls.Add(Me.lblUbicacionCliente)
        Me.gbxUbicacionCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxUbicacionCliente.Location = New System.Drawing.Point(0, 0)
        Me.gbxUbicacionCliente.Name = "gbxUbicacionCliente"
        Me.gbxUbicacionCliente.Size = New System.Drawing.Size(179, 150)
        Me.gbxUbicacionCliente.TabIndex = 1
        Me.gbxUbicacionCliente.TabStop = False
        Me.gbxUbicacionCliente.Text = "Establecer Ubicación"
        '
        'lblDireccionCliente
        '
        Me.lblDireccionCliente.AutoSize = True
        Me.lblDireccionCliente.Location = New System.Drawing.Point(6, 20)
        Me.lblDireccionCliente.Name = "lblDireccionCliente"
        Me.lblDireccionCliente.Size = New System.Drawing.Size(55, 13)
        Me.lblDireccionCliente.TabIndex = 3
        Me.lblDireccionCliente.Text = "Dirección:"
        '
        'picUbicacionVisitada
        '
        Me.picUbicacionVisitada.Location = New System.Drawing.Point(21, 73)
        Me.picUbicacionVisitada.Name = "picUbicacionVisitada"
        Me.picUbicacionVisitada.Size = New System.Drawing.Size(20, 32)
        Me.picUbicacionVisitada.TabIndex = 2
        Me.picUbicacionVisitada.TabStop = False
        '
        'picUbicacionCliente
        '
        Me.picUbicacionCliente.Location = New System.Drawing.Point(21, 36)
        Me.picUbicacionCliente.Name = "picUbicacionCliente"
        Me.picUbicacionCliente.Size = New System.Drawing.Size(20, 31)
        Me.picUbicacionCliente.TabIndex = 2
        Me.picUbicacionCliente.TabStop = False
        '
        'btnEstablecerUbicacion
        '
        Me.btnEstablecerUbicacion.Enabled = False
        Me.btnEstablecerUbicacion.Location = New System.Drawing.Point(37, 111)
        Me.btnEstablecerUbicacion.Name = "btnEstablecerUbicacion"
        Me.btnEstablecerUbicacion.Size = New System.Drawing.Size(117, 23)
        Me.btnEstablecerUbicacion.TabIndex = 1
        Me.btnEstablecerUbicacion.Text = "Establecer Ubicación"
        Me.btnEstablecerUbicacion.UseVisualStyleBackColor = True
        '
        'lblUbicacionVisitada
        '
        Me.lblUbicacionVisitada.AutoSize = True
        Me.lblUbicacionVisitada.Location = New System.Drawing.Point(47, 82)
        Me.lblUbicacionVisitada.Name = "lblUbicacionVisitada"
        Me.lblUbicacionVisitada.Size = New System.Drawing.Size(95, 13)
        Me.lblUbicacionVisitada.TabIndex = 0
        Me.lblUbicacionVisitada.Text = "Ubicación Visitada"
        '
        'lblUbicacionCliente
        '
        Me.lblUbicacionCliente.AutoSize = True
        Me.lblUbicacionCliente.Location = New System.Drawing.Point(47, 45)
        Me.lblUbicacionCliente.Name = "lblUbicacionCliente"
        Me.lblUbicacionCliente.Size = New System.Drawing.Size(107, 13)
        Me.lblUbicacionCliente.TabIndex = 0
        Me.lblUbicacionCliente.Text = "Ubicación del Cliente"
        '
        'FrmHojaRutaAlrero
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1003, 575)
        Me.Controls.Add(Me.SplitContainerHojaRutaSuit)
        Me.Name = "FrmHojaRutaAlrero"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Geolocalización Hojas  de Ruta Visitadas"
        Me.gbxHojasRuta.ResumeLayout(False)
        CType(Me.dgvHojasRuta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxFiltros.ResumeLayout(False)
        Me.gbxFiltros.PerformLayout()
        Me.SplitContainerHojaRutaSuit.Panel1.ResumeLayout(False)
        Me.SplitContainerHojaRutaSuit.Panel1.PerformLayout()
        Me.SplitContainerHojaRutaSuit.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHojaRutaSuit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHojaRutaSuit.ResumeLayout(False)
        Me.SplitContainerMapHRC.Panel1.ResumeLayout(False)
        Me.SplitContainerMapHRC.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerMapHRC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMapHRC.ResumeLayout(False)
        Me.SplitContainerHRCyUbicacion.Panel1.ResumeLayout(False)
        Me.SplitContainerHRCyUbicacion.Panel1.PerformLayout()
        Me.SplitContainerHRCyUbicacion.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerHRCyUbicacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerHRCyUbicacion.ResumeLayout(False)
        Me.gbxComprobantesHojaRuta.ResumeLayout(False)
        CType(Me.dgvComprobantesHoja, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxUbicacionCliente.ResumeLayout(False)
        Me.gbxUbicacionCliente.PerformLayout()
        CType(Me.picUbicacionVisitada, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUbicacionCliente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxFiltros As System.Windows.Forms.GroupBox
    Friend WithEvents lblDesde As System.Windows.Forms.Label
    Friend WithEvents lblHasta As System.Windows.Forms.Label
    Friend WithEvents gbxHojasRuta As System.Windows.Forms.GroupBox
    Friend WithEvents dgvHojasRuta As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainerHojaRutaSuit As System.Windows.Forms.SplitContainer
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents dtpDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents gbxComprobantesHojaRuta As System.Windows.Forms.GroupBox
    Friend WithEvents dgvComprobantesHoja As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainerMapHRC As System.Windows.Forms.SplitContainer
    Friend WithEvents colFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmNro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmVehiculo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmChofer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gbxUbicacionCliente As System.Windows.Forms.GroupBox
    Friend WithEvents picUbicacionVisitada As System.Windows.Forms.PictureBox
    Friend WithEvents picUbicacionCliente As System.Windows.Forms.PictureBox
    Friend WithEvents btnEstablecerUbicacion As System.Windows.Forms.Button
    Friend WithEvents lblUbicacionVisitada As System.Windows.Forms.Label
    Friend WithEvents lblUbicacionCliente As System.Windows.Forms.Label
    Friend WithEvents SplitContainerHRCyUbicacion As System.Windows.Forms.SplitContainer
    Friend WithEvents myMap As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents lblDireccionCliente As System.Windows.Forms.Label
    Friend WithEvents clmNroFactura As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmFechaVisita As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmNombreCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmDireccion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmLatCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmLngCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmVisited_lat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmVisited_lng As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmEstado As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
