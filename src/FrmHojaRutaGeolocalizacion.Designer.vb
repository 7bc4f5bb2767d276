<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmHojaRutaGeolocalizacion
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmHojaRutaGeolocalizacion))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.spcHR = New System.Windows.Forms.SplitContainer()
        Me.spcGeneral = New System.Windows.Forms.SplitContainer()
        Me.gbxCabecera = New System.Windows.Forms.GroupBox()
        Me.lblSucNro = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbxChofer = New System.Windows.Forms.ComboBox()
        Me.cbxVehiculo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnReordenarHR = New System.Windows.Forms.Button()
        Me.btnReiniciarHR = New System.Windows.Forms.Button()
        Me.cbxZona = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.spcSubGeneral = New System.Windows.Forms.SplitContainer()
        Me.dgvComprobantes = New System.Windows.Forms.DataGridView()
        Me.cmsComprobantes = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnVerDetalle = New System.Windows.Forms.ToolStripMenuItem()
        Me.myMap = New GMap.NET.WindowsForms.GMapControl()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.gbxTotalizadores = New System.Windows.Forms.GroupBox()
        Me.lblInfoTotalVolumen = New System.Windows.Forms.Label()
        Me.lblTotalVolumen = New System.Windows.Forms.Label()
        Me.lblInfoTotalVisitas = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblInfoTotalPeso = New System.Windows.Forms.Label()
        Me.lblTotalPeso = New System.Windows.Forms.Label()
        Me.colID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colOrden = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNroComprobante = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDomicilio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZona = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCantProd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTotalPeso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTotalVolumen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.spcHR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcHR.Panel1.SuspendLayout()
        Me.spcHR.Panel2.SuspendLayout()
        Me.spcHR.SuspendLayout()
        CType(Me.spcGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcGeneral.Panel1.SuspendLayout()
        Me.spcGeneral.Panel2.SuspendLayout()
        Me.spcGeneral.SuspendLayout()
        Me.gbxCabecera.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.spcSubGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcSubGeneral.Panel1.SuspendLayout()
        Me.spcSubGeneral.Panel2.SuspendLayout()
        Me.spcSubGeneral.SuspendLayout()
        CType(Me.dgvComprobantes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsComprobantes.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.gbxTotalizadores.SuspendLayout()
        Me.SuspendLayout()
        '
        'spcHR
        '
        Me.spcHR.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spcHR.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcHR.IsSplitterFixed = True
        Me.spcHR.Location = New System.Drawing.Point(0, 2)
        Me.spcHR.Name = "spcHR"
        Me.spcHR.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcHR.Panel1
        '
        Me.spcHR.Panel1.Controls.Add(Me.spcGeneral)
        '
        'spcHR.Panel2
        '
        Me.spcHR.Panel2.Controls.Add(Me.spcSubGeneral)
        Me.spcHR.Size = New System.Drawing.Size(801, 619)
        Me.spcHR.SplitterDistance = 109
        Me.spcHR.SplitterWidth = 8
        Me.spcHR.TabIndex = 2
        '
        'spcGeneral
        '
        Me.spcGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcGeneral.Location = New System.Drawing.Point(0, 0)
        Me.spcGeneral.Name = "spcGeneral"
        Me.spcGeneral.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcGeneral.Panel1
        '
        Me.spcGeneral.Panel1.Controls.Add(Me.gbxCabecera)
        '
        'spcGeneral.Panel2
        '
        Me.spcGeneral.Panel2.Controls.Add(Me.Panel1)
        Me.spcGeneral.Size = New System.Drawing.Size(801, 109)
        Me.spcGeneral.SplitterDistance = 70
        Me.spcGeneral.SplitterWidth = 6
        Me.spcGeneral.TabIndex = 185
        '
        'gbxCabecera
        '
        Me.gbxCabecera.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxCabecera.Controls.Add(Me.lblSucNro)
        Me.gbxCabecera.Controls.Add(Me.Label6)
        Me.gbxCabecera.Controls.Add(Me.dtpFecha)
        Me.gbxCabecera.Controls.Add(Me.txtNumero)
        Me.gbxCabecera.Controls.Add(Me.Label2)
        Me.gbxCabecera.Controls.Add(Me.cbxChofer)
        Me.gbxCabecera.Controls.Add(Me.cbxVehiculo)
        Me.gbxCabecera.Controls.Add(Me.Label1)
        Me.gbxCabecera.Controls.Add(Me.Label3)
        Me.gbxCabecera.Location = New System.Drawing.Point(3, 3)
        Me.gbxCabecera.Name = "gbxCabecera"
        Me.gbxCabecera.Size = New System.Drawing.Size(795, 65)
        Me.gbxCabecera.TabIndex = 0
        Me.gbxCabecera.TabStop = False
        Me.gbxCabecera.Text = "Hoja de Ruta"
        '
        'lblSucNro
        '
        Me.lblSucNro.AutoSize = True
        Me.lblSucNro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSucNro.Location = New System.Drawing.Point(436, 22)
        Me.lblSucNro.Name = "lblSucNro"
        Me.lblSucNro.Size = New System.Drawing.Size(31, 13)
        Me.lblSucNro.TabIndex = 188
        Me.lblSucNro.Text = "0001"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(605, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 187
        Me.Label6.Text = "Fecha:"
        '
        'dtpFecha
        '
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha.Location = New System.Drawing.Point(648, 18)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(89, 20)
        Me.dtpFecha.TabIndex = 186
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(476, 18)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(115, 20)
        Me.txtNumero.TabIndex = 185
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(383, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 184
        Me.Label2.Text = "Número:"
        '
        'cbxChofer
        '
        Me.cbxChofer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxChofer.FormattingEnabled = True
        Me.cbxChofer.Location = New System.Drawing.Point(65, 40)
        Me.cbxChofer.Name = "cbxChofer"
        Me.cbxChofer.Size = New System.Drawing.Size(296, 21)
        Me.cbxChofer.TabIndex = 181
        '
        'cbxVehiculo
        '
        Me.cbxVehiculo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxVehiculo.FormattingEnabled = True
        Me.cbxVehiculo.Location = New System.Drawing.Point(65, 16)
        Me.cbxVehiculo.Name = "cbxVehiculo"
        Me.cbxVehiculo.Size = New System.Drawing.Size(296, 21)
        Me.cbxVehiculo.TabIndex = 180
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(7, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 178
        Me.Label1.Text = "Vehiculo:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(17, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 179
        Me.Label3.Text = "Chofer:"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnReordenarHR)
        Me.Panel1.Controls.Add(Me.btnReiniciarHR)
        Me.Panel1.Controls.Add(Me.cbxZona)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(801, 33)
        Me.Panel1.TabIndex = 8
        '
        'btnReordenarHR
        '
        Me.btnReordenarHR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReordenarHR.Image = CType(resources.GetObject("btnReordenarHR.Image"), System.Drawing.Image)
        Me.btnReordenarHR.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReordenarHR.Location = New System.Drawing.Point(584, 3)
        Me.btnReordenarHR.Name = "btnReordenarHR"
        Me.btnReordenarHR.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.btnReordenarHR.Size = New System.Drawing.Size(103, 23)
        Me.btnReordenarHR.TabIndex = 185
        Me.btnReordenarHR.Text = "Reordenar HR"
        Me.btnReordenarHR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnReordenarHR.UseVisualStyleBackColor = True
        '
        'btnReiniciarHR
        '
        Me.btnReiniciarHR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReiniciarHR.Image = CType(resources.GetObject("btnReiniciarHR.Image"), System.Drawing.Image)
        Me.btnReiniciarHR.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReiniciarHR.Location = New System.Drawing.Point(693, 3)
        Me.btnReiniciarHR.Name = "btnReiniciarHR"
        Me.btnReiniciarHR.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.btnReiniciarHR.Size = New System.Drawing.Size(93, 23)
        Me.btnReiniciarHR.TabIndex = 184
        Me.btnReiniciarHR.Text = "Reiniciar HR"
        Me.btnReiniciarHR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnReiniciarHR.UseVisualStyleBackColor = True
        '
        'cbxZona
        '
        Me.cbxZona.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbxZona.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxZona.FormattingEnabled = True
        Me.cbxZona.Location = New System.Drawing.Point(68, 4)
        Me.cbxZona.Name = "cbxZona"
        Me.cbxZona.Size = New System.Drawing.Size(296, 21)
        Me.cbxZona.TabIndex = 182
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(23, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 183
        Me.Label5.Text = "Zona:"
        '
        'spcSubGeneral
        '
        Me.spcSubGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcSubGeneral.Location = New System.Drawing.Point(0, 0)
        Me.spcSubGeneral.Name = "spcSubGeneral"
        '
        'spcSubGeneral.Panel1
        '
        Me.spcSubGeneral.Panel1.Controls.Add(Me.dgvComprobantes)
        '
        'spcSubGeneral.Panel2
        '
        Me.spcSubGeneral.Panel2.Controls.Add(Me.myMap)
        Me.spcSubGeneral.Size = New System.Drawing.Size(801, 502)
        Me.spcSubGeneral.SplitterDistance = 239
        Me.spcSubGeneral.TabIndex = 2
        '
        'dgvComprobantes
        '
        Me.dgvComprobantes.AllowUserToAddRows = False
        Me.dgvComprobantes.AllowUserToDeleteRows = False
        Me.dgvComprobantes.AllowUserToOrderColumns = True
        Me.dgvComprobantes.AllowUserToResizeRows = False
        Me.dgvComprobantes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvComprobantes.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvComprobantes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvComprobantes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colID, Me.colCheck, Me.colOrden, Me.colNroComprobante, Me.colCliente, Me.colDomicilio, Me.colZona, Me.colCantProd, Me.colTotalPeso, Me.colTotalVolumen})
        Me.dgvComprobantes.ContextMenuStrip = Me.cmsComprobantes
        Me.dgvComprobantes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvComprobantes.Location = New System.Drawing.Point(0, 0)
        Me.dgvComprobantes.MultiSelect = False
        Me.dgvComprobantes.Name = "dgvComprobantes"
        Me.dgvComprobantes.RowHeadersVisible = False
        Me.dgvComprobantes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvComprobantes.Size = New System.Drawing.Size(239, 502)
        Me.dgvComprobantes.TabIndex = 1
        '
        'cmsComprobantes
        '
        Me.cmsComprobantes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnVerDetalle})
        Me.cmsComprobantes.Name = "cmsRemitos"
        Me.cmsComprobantes.Size = New System.Drawing.Size(130, 26)
        '
        'btnVerDetalle
        '
        Me.btnVerDetalle.Name = "btnVerDetalle"
        Me.btnVerDetalle.Size = New System.Drawing.Size(129, 22)
        Me.btnVerDetalle.Text = "Ver Detalle"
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
        Me.myMap.Size = New System.Drawing.Size(558, 502)
        Me.myMap.TabIndex = 8
        Me.myMap.Zoom = 14.0R
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.btnAceptar, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnCancelar, 1, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(621, 692)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(170, 29)
        Me.TableLayoutPanel4.TabIndex = 21
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAceptar.Location = New System.Drawing.Point(3, 3)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(78, 23)
        Me.btnAceptar.TabIndex = 0
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(88, 3)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(78, 23)
        Me.btnCancelar.TabIndex = 1
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'gbxTotalizadores
        '
        Me.gbxTotalizadores.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbxTotalizadores.Controls.Add(Me.lblInfoTotalVolumen)
        Me.gbxTotalizadores.Controls.Add(Me.lblTotalVolumen)
        Me.gbxTotalizadores.Controls.Add(Me.lblInfoTotalVisitas)
        Me.gbxTotalizadores.Controls.Add(Me.Label7)
        Me.gbxTotalizadores.Controls.Add(Me.lblInfoTotalPeso)
        Me.gbxTotalizadores.Controls.Add(Me.lblTotalPeso)
        Me.gbxTotalizadores.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxTotalizadores.Location = New System.Drawing.Point(0, 627)
        Me.gbxTotalizadores.Name = "gbxTotalizadores"
        Me.gbxTotalizadores.Size = New System.Drawing.Size(399, 94)
        Me.gbxTotalizadores.TabIndex = 184
        Me.gbxTotalizadores.TabStop = False
        Me.gbxTotalizadores.Text = "Totalizadores"
        '
        'lblInfoTotalVolumen
        '
        Me.lblInfoTotalVolumen.AutoSize = True
        Me.lblInfoTotalVolumen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoTotalVolumen.Location = New System.Drawing.Point(107, 27)
        Me.lblInfoTotalVolumen.Name = "lblInfoTotalVolumen"
        Me.lblInfoTotalVolumen.Size = New System.Drawing.Size(96, 13)
        Me.lblInfoTotalVolumen.TabIndex = 5
        Me.lblInfoTotalVolumen.Text = "Info Total Volumen"
        '
        'lblTotalVolumen
        '
        Me.lblTotalVolumen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalVolumen.AutoSize = True
        Me.lblTotalVolumen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalVolumen.Location = New System.Drawing.Point(9, 27)
        Me.lblTotalVolumen.Name = "lblTotalVolumen"
        Me.lblTotalVolumen.Size = New System.Drawing.Size(92, 13)
        Me.lblTotalVolumen.TabIndex = 4
        Me.lblTotalVolumen.Text = "Total Volumen:"
        Me.lblTotalVolumen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfoTotalVisitas
        '
        Me.lblInfoTotalVisitas.AutoSize = True
        Me.lblInfoTotalVisitas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoTotalVisitas.Location = New System.Drawing.Point(107, 70)
        Me.lblInfoTotalVisitas.Name = "lblInfoTotalVisitas"
        Me.lblInfoTotalVisitas.Size = New System.Drawing.Size(85, 13)
        Me.lblInfoTotalVisitas.TabIndex = 3
        Me.lblInfoTotalVisitas.Text = "Info Total Visitas"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(11, 70)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Total a Visitar:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfoTotalPeso
        '
        Me.lblInfoTotalPeso.AutoSize = True
        Me.lblInfoTotalPeso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoTotalPeso.Location = New System.Drawing.Point(107, 49)
        Me.lblInfoTotalPeso.Name = "lblInfoTotalPeso"
        Me.lblInfoTotalPeso.Size = New System.Drawing.Size(84, 13)
        Me.lblInfoTotalPeso.TabIndex = 1
        Me.lblInfoTotalPeso.Text = "Info Total Pesos"
        '
        'lblTotalPeso
        '
        Me.lblTotalPeso.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalPeso.AutoSize = True
        Me.lblTotalPeso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPeso.Location = New System.Drawing.Point(23, 49)
        Me.lblTotalPeso.Name = "lblTotalPeso"
        Me.lblTotalPeso.Size = New System.Drawing.Size(78, 13)
        Me.lblTotalPeso.TabIndex = 0
        Me.lblTotalPeso.Text = "Total Pesos:"
        Me.lblTotalPeso.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'colID
        '
        Me.colID.DataPropertyName = "id"
        Me.colID.HeaderText = "id"
        Me.colID.Name = "colID"
        Me.colID.Visible = False
        Me.colID.Width = 21
        '
        'colCheck
        '
        Me.colCheck.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colCheck.DataPropertyName = "v_Seleccionada"
        Me.colCheck.HeaderText = ""
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Width = 5
        '
        'colOrden
        '
        Me.colOrden.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.colOrden.DataPropertyName = "vAdicOrdenVisita"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "N0"
        DataGridViewCellStyle1.NullValue = "0"
        Me.colOrden.DefaultCellStyle = DataGridViewCellStyle1
        Me.colOrden.HeaderText = "Orden"
        Me.colOrden.Name = "colOrden"
        Me.colOrden.ToolTipText = "Orden de Visita"
        Me.colOrden.Width = 61
        '
        'colNroComprobante
        '
        Me.colNroComprobante.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colNroComprobante.DataPropertyName = "vNroComprobante"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colNroComprobante.DefaultCellStyle = DataGridViewCellStyle2
        Me.colNroComprobante.HeaderText = "Nro. Comprob."
        Me.colNroComprobante.Name = "colNroComprobante"
        Me.colNroComprobante.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'colCliente
        '
        Me.colCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colCliente.DataPropertyName = "vStrSucursalCliente"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colCliente.DefaultCellStyle = DataGridViewCellStyle3
        Me.colCliente.HeaderText = "Cliente / Sucursal"
        Me.colCliente.Name = "colCliente"
        Me.colCliente.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCliente.Width = 106
        '
        'colDomicilio
        '
        Me.colDomicilio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colDomicilio.DataPropertyName = "vDireccion"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colDomicilio.DefaultCellStyle = DataGridViewCellStyle4
        Me.colDomicilio.HeaderText = "Dirección"
        Me.colDomicilio.Name = "colDomicilio"
        Me.colDomicilio.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDomicilio.Width = 77
        '
        'colZona
        '
        Me.colZona.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colZona.DataPropertyName = "vZona"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colZona.DefaultCellStyle = DataGridViewCellStyle5
        Me.colZona.HeaderText = "Zona"
        Me.colZona.Name = "colZona"
        Me.colZona.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colZona.Width = 57
        '
        'colCantProd
        '
        Me.colCantProd.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colCantProd.DataPropertyName = "vCant"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colCantProd.DefaultCellStyle = DataGridViewCellStyle6
        Me.colCantProd.HeaderText = "#"
        Me.colCantProd.Name = "colCantProd"
        Me.colCantProd.ToolTipText = "Cant. Implicada"
        Me.colCantProd.Width = 39
        '
        'colTotalPeso
        '
        Me.colTotalPeso.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colTotalPeso.DataPropertyName = "vTotalPropPeso"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.colTotalPeso.DefaultCellStyle = DataGridViewCellStyle7
        Me.colTotalPeso.HeaderText = "Peso"
        Me.colTotalPeso.Name = "colTotalPeso"
        Me.colTotalPeso.ToolTipText = "Total Peso"
        Me.colTotalPeso.Width = 56
        '
        'colTotalVolumen
        '
        Me.colTotalVolumen.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colTotalVolumen.DataPropertyName = "vTotalPropVolumen"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.colTotalVolumen.DefaultCellStyle = DataGridViewCellStyle8
        Me.colTotalVolumen.HeaderText = "Volumen"
        Me.colTotalVolumen.Name = "colTotalVolumen"
        Me.colTotalVolumen.Width = 73
        '
        'FrmHojaRutaGeolocalizacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(803, 741)
        Me.Controls.Add(Me.spcHR)
        Me.Controls.Add(Me.gbxTotalizadores)
        Me.Controls.Add(Me.TableLayoutPanel4)
        Me.Name = "FrmHojaRutaGeolocalizacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Geolocalización Hojas  de Ruta Visitadas"
        Me.spcHR.Panel1.ResumeLayout(False)
        Me.spcHR.Panel2.ResumeLayout(False)
        CType(Me.spcHR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcHR.ResumeLayout(False)
        Me.spcGeneral.Panel1.ResumeLayout(False)
        Me.spcGeneral.Panel2.ResumeLayout(False)
        CType(Me.spcGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcGeneral.ResumeLayout(False)
        Me.gbxCabecera.ResumeLayout(False)
        Me.gbxCabecera.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.spcSubGeneral.Panel1.ResumeLayout(False)
        Me.spcSubGeneral.Panel2.ResumeLayout(False)
        CType(Me.spcSubGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcSubGeneral.ResumeLayout(False)
        CType(Me.dgvComprobantes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsComprobantes.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.gbxTotalizadores.ResumeLayout(False)
        Me.gbxTotalizadores.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents spcHR As SplitContainer
    Friend WithEvents spcSubGeneral As SplitContainer
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents btnAceptar As Button
    Friend WithEvents btnCancelar As Button
    Friend WithEvents gbxTotalizadores As GroupBox
    Friend WithEvents lblInfoTotalVisitas As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lblInfoTotalPeso As Label
    Friend WithEvents lblTotalPeso As Label
    Friend WithEvents dgvComprobantes As DataGridView
    Friend WithEvents myMap As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents spcGeneral As SplitContainer
    Friend WithEvents gbxCabecera As GroupBox
    Friend WithEvents lblSucNro As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents dtpFecha As DateTimePicker
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cbxChofer As ComboBox
    Friend WithEvents cbxVehiculo As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cbxZona As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmsComprobantes As ContextMenuStrip
    Friend WithEvents btnVerDetalle As ToolStripMenuItem
    Friend WithEvents lblInfoTotalVolumen As Label
    Friend WithEvents lblTotalVolumen As Label
    Friend WithEvents btnReiniciarHR As Button
    Friend WithEvents btnReordenarHR As Button
    Friend WithEvents colID As DataGridViewTextBoxColumn
    Friend WithEvents colCheck As DataGridViewCheckBoxColumn
    Friend WithEvents colOrden As DataGridViewTextBoxColumn
    Friend WithEvents colNroComprobante As DataGridViewTextBoxColumn
    Friend WithEvents colCliente As DataGridViewTextBoxColumn
    Friend WithEvents colDomicilio As DataGridViewTextBoxColumn
    Friend WithEvents colZona As DataGridViewTextBoxColumn
    Friend WithEvents colCantProd As DataGridViewTextBoxColumn
    Friend WithEvents colTotalPeso As DataGridViewTextBoxColumn
    Friend WithEvents colTotalVolumen As DataGridViewTextBoxColumn
End Class
