<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmHojaDeRuta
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmHojaDeRuta))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlTurnoHR = New System.Windows.Forms.Panel()
        Me.dtpTurnoHastaHR = New System.Windows.Forms.DateTimePicker()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.dtpTurnoDesdeHR = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.lblSucNro = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvFactAsignados = New System.Windows.Forms.DataGridView()
        Me.lblAsignados = New System.Windows.Forms.Label()
        Me.lbFacturaNoasignada = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblCantBultos = New System.Windows.Forms.Label()
        Me.lblCantProd = New System.Windows.Forms.Label()
        Me.lbFacturaAsignada = New System.Windows.Forms.Label()
        Me.dgvFactNoAsignados = New System.Windows.Forms.DataGridView()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnAsignar = New System.Windows.Forms.Button()
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnAsignarTodo = New System.Windows.Forms.Button()
        Me.btnEliminarTodo = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlTurnoEntrega = New System.Windows.Forms.Panel()
        Me.pnlTurnos = New System.Windows.Forms.Panel()
        Me.dtpTurnoDesde = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dtpTurnoHasta = New System.Windows.Forms.DateTimePicker()
        Me.lblTurnos = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ckbEntregas = New System.Windows.Forms.CheckBox()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.lblZonasVendedor = New System.Windows.Forms.Label()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.cbxZona = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbxChofer = New System.Windows.Forms.ComboBox()
        Me.cbxVehiculo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.botGrabar = New System.Windows.Forms.Button()
        Me.erpError = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tlpAsignadoOrdenarPor = New System.Windows.Forms.TableLayoutPanel()
        Me.lblOrdenarPor = New System.Windows.Forms.Label()
        Me.cbxOrdenComprobante = New System.Windows.Forms.ComboBox()
        Me.colNroFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNroRemito = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClienteFcatura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDomicilioCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZonaCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.columFechaEntrega = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cantProductos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cantBultos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.v_zona = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFacturaNro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNroOE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AyN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDomicilio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZona = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFechaEntrega = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCanProd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCantBultos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel2.SuspendLayout()
        Me.pnlTurnoHR.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.dgvFactAsignados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvFactNoAsignados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.pnlTurnoEntrega.SuspendLayout()
        Me.pnlTurnos.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.erpError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpAsignadoOrdenarPor.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Panel2.Controls.Add(Me.pnlTurnoHR)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.TableLayoutPanel4)
        Me.Panel2.Controls.Add(Me.lblSucNro)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.dtpFecha)
        Me.Panel2.Controls.Add(Me.txtNumero)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Controls.Add(Me.cbxChofer)
        Me.Panel2.Controls.Add(Me.cbxVehiculo)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(953, 505)
        Me.Panel2.TabIndex = 9
        '
        'pnlTurnoHR
        '
        Me.pnlTurnoHR.Controls.Add(Me.dtpTurnoHastaHR)
        Me.pnlTurnoHR.Controls.Add(Me.Label11)
        Me.pnlTurnoHR.Controls.Add(Me.Label10)
        Me.pnlTurnoHR.Controls.Add(Me.dtpTurnoDesdeHR)
        Me.pnlTurnoHR.Location = New System.Drawing.Point(399, 3)
        Me.pnlTurnoHR.Name = "pnlTurnoHR"
        Me.pnlTurnoHR.Size = New System.Drawing.Size(227, 28)
        Me.pnlTurnoHR.TabIndex = 208
        Me.pnlTurnoHR.Visible = False
        '
        'dtpTurnoHastaHR
        '
        Me.dtpTurnoHastaHR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpTurnoHastaHR.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpTurnoHastaHR.Location = New System.Drawing.Point(150, 3)
        Me.dtpTurnoHastaHR.Name = "dtpTurnoHastaHR"
        Me.dtpTurnoHastaHR.Size = New System.Drawing.Size(73, 21)
        Me.dtpTurnoHastaHR.TabIndex = 206
        Me.dtpTurnoHastaHR.Value = New Date(2020, 12, 11, 15, 57, 0, 0)
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(131, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(13, 13)
        Me.Label11.TabIndex = 207
        Me.Label11.Text = "a"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label10.Location = New System.Drawing.Point(4, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Turno:"
        '
        'dtpTurnoDesdeHR
        '
        Me.dtpTurnoDesdeHR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpTurnoDesdeHR.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpTurnoDesdeHR.Location = New System.Drawing.Point(52, 3)
        Me.dtpTurnoDesdeHR.Name = "dtpTurnoDesdeHR"
        Me.dtpTurnoDesdeHR.Size = New System.Drawing.Size(73, 21)
        Me.dtpTurnoDesdeHR.TabIndex = 205
        Me.dtpTurnoDesdeHR.Value = New Date(2020, 12, 11, 15, 57, 0, 0)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(94, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(10, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "-"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.btnAceptar, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnCancelar, 1, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(774, 25)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(170, 29)
        Me.TableLayoutPanel4.TabIndex = 20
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
        'lblSucNro
        '
        Me.lblSucNro.AutoSize = True
        Me.lblSucNro.ForeColor = System.Drawing.Color.White
        Me.lblSucNro.Location = New System.Drawing.Point(65, 9)
        Me.lblSucNro.Name = "lblSucNro"
        Me.lblSucNro.Size = New System.Drawing.Size(31, 13)
        Me.lblSucNro.TabIndex = 19
        Me.lblSucNro.Text = "0001"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label6.Location = New System.Drawing.Point(231, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Fecha:"
        '
        'dtpFecha
        '
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha.Location = New System.Drawing.Point(277, 6)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(89, 20)
        Me.dtpFecha.TabIndex = 16
        '
        'txtNumero
        '
        Me.txtNumero.Enabled = False
        Me.txtNumero.Location = New System.Drawing.Point(110, 6)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(115, 20)
        Me.txtNumero.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Número:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel3)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 60)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(944, 442)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Comprobantes"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.22222!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.555555!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.22222!))
        Me.TableLayoutPanel3.Controls.Add(Me.dgvFactAsignados, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.lblAsignados, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lbFacturaNoasignada, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel1, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.dgvFactNoAsignados, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel1, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 22.53886!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 77.46114!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(938, 423)
        Me.TableLayoutPanel3.TabIndex = 13
        '
        'dgvFactAsignados
        '
        Me.dgvFactAsignados.AllowUserToAddRows = False
        Me.dgvFactAsignados.AllowUserToDeleteRows = False
        Me.dgvFactAsignados.AllowUserToOrderColumns = True
        Me.dgvFactAsignados.AllowUserToResizeRows = False
        Me.dgvFactAsignados.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.dgvFactAsignados.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFactAsignados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvFactAsignados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFactAsignados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNroFactura, Me.colNroRemito, Me.colClienteFcatura, Me.colDomicilioCliente, Me.colZonaCliente, Me.columFechaEntrega, Me.cantProductos, Me.cantBultos, Me.v_zona})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFactAsignados.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvFactAsignados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvFactAsignados.Location = New System.Drawing.Point(497, 90)
        Me.dgvFactAsignados.MultiSelect = False
        Me.dgvFactAsignados.Name = "dgvFactAsignados"
        Me.dgvFactAsignados.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFactAsignados.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvFactAsignados.RowHeadersVisible = False
        Me.dgvFactAsignados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFactAsignados.Size = New System.Drawing.Size(438, 293)
        Me.dgvFactAsignados.TabIndex = 18
        '
        'lblAsignados
        '
        Me.lblAsignados.AutoSize = True
        Me.lblAsignados.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblAsignados.Location = New System.Drawing.Point(497, 73)
        Me.lblAsignados.Margin = New System.Windows.Forms.Padding(3, 0, 3, 1)
        Me.lblAsignados.Name = "lblAsignados"
        Me.lblAsignados.Size = New System.Drawing.Size(438, 13)
        Me.lblAsignados.TabIndex = 15
        Me.lblAsignados.Text = "Asignados"
        '
        'lbFacturaNoasignada
        '
        Me.lbFacturaNoasignada.AutoSize = True
        Me.lbFacturaNoasignada.Location = New System.Drawing.Point(3, 386)
        Me.lbFacturaNoasignada.Name = "lbFacturaNoasignada"
        Me.lbFacturaNoasignada.Size = New System.Drawing.Size(39, 13)
        Me.lbFacturaNoasignada.TabIndex = 20
        Me.lbFacturaNoasignada.Text = "Label6"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblCantBultos)
        Me.Panel1.Controls.Add(Me.lblCantProd)
        Me.Panel1.Controls.Add(Me.lbFacturaAsignada)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(497, 389)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(438, 31)
        Me.Panel1.TabIndex = 22
        '
        'lblCantBultos
        '
        Me.lblCantBultos.AutoSize = True
        Me.lblCantBultos.Location = New System.Drawing.Point(244, 18)
        Me.lblCantBultos.Name = "lblCantBultos"
        Me.lblCantBultos.Size = New System.Drawing.Size(39, 13)
        Me.lblCantBultos.TabIndex = 23
        Me.lblCantBultos.Text = "Label6"
        '
        'lblCantProd
        '
        Me.lblCantProd.AutoSize = True
        Me.lblCantProd.Location = New System.Drawing.Point(3, 18)
        Me.lblCantProd.Name = "lblCantProd"
        Me.lblCantProd.Size = New System.Drawing.Size(39, 13)
        Me.lblCantProd.TabIndex = 22
        Me.lblCantProd.Text = "Label6"
        '
        'lbFacturaAsignada
        '
        Me.lbFacturaAsignada.AutoSize = True
        Me.lbFacturaAsignada.Location = New System.Drawing.Point(3, 0)
        Me.lbFacturaAsignada.Name = "lbFacturaAsignada"
        Me.lbFacturaAsignada.Size = New System.Drawing.Size(39, 13)
        Me.lbFacturaAsignada.TabIndex = 21
        Me.lbFacturaAsignada.Text = "Label6"
        '
        'dgvFactNoAsignados
        '
        Me.dgvFactNoAsignados.AllowUserToAddRows = False
        Me.dgvFactNoAsignados.AllowUserToDeleteRows = False
        Me.dgvFactNoAsignados.AllowUserToOrderColumns = True
        Me.dgvFactNoAsignados.AllowUserToResizeRows = False
        Me.dgvFactNoAsignados.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFactNoAsignados.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dgvFactNoAsignados.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.dgvFactNoAsignados.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFactNoAsignados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvFactNoAsignados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFactNoAsignados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFacturaNro, Me.colNroOE, Me.AyN, Me.colDomicilio, Me.colZona, Me.colFechaEntrega, Me.colCanProd, Me.colCantBultos})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFactNoAsignados.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgvFactNoAsignados.Location = New System.Drawing.Point(3, 90)
        Me.dgvFactNoAsignados.MultiSelect = False
        Me.dgvFactNoAsignados.Name = "dgvFactNoAsignados"
        Me.dgvFactNoAsignados.ReadOnly = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFactNoAsignados.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvFactNoAsignados.RowHeadersVisible = False
        Me.dgvFactNoAsignados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFactNoAsignados.Size = New System.Drawing.Size(436, 293)
        Me.dgvFactNoAsignados.TabIndex = 17
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnAsignar, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnEliminar, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnUp, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDown, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAsignarTodo, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnEliminarTodo, 0, 4)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(445, 90)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(46, 285)
        Me.TableLayoutPanel1.TabIndex = 19
        '
        'btnAsignar
        '
        Me.btnAsignar.Image = CType(resources.GetObject("btnAsignar.Image"), System.Drawing.Image)
        Me.btnAsignar.Location = New System.Drawing.Point(3, 3)
        Me.btnAsignar.Name = "btnAsignar"
        Me.btnAsignar.Size = New System.Drawing.Size(40, 30)
        Me.btnAsignar.TabIndex = 13
        Me.btnAsignar.UseVisualStyleBackColor = True
        '
        'btnEliminar
        '
        Me.btnEliminar.Image = CType(resources.GetObject("btnEliminar.Image"), System.Drawing.Image)
        Me.btnEliminar.Location = New System.Drawing.Point(3, 41)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(40, 30)
        Me.btnEliminar.TabIndex = 17
        Me.btnEliminar.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.Location = New System.Drawing.Point(3, 214)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(40, 30)
        Me.btnUp.TabIndex = 20
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.Location = New System.Drawing.Point(3, 251)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(40, 30)
        Me.btnDown.TabIndex = 21
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnAsignarTodo
        '
        Me.btnAsignarTodo.Image = CType(resources.GetObject("btnAsignarTodo.Image"), System.Drawing.Image)
        Me.btnAsignarTodo.Location = New System.Drawing.Point(3, 110)
        Me.btnAsignarTodo.Name = "btnAsignarTodo"
        Me.btnAsignarTodo.Size = New System.Drawing.Size(40, 30)
        Me.btnAsignarTodo.TabIndex = 18
        Me.btnAsignarTodo.UseVisualStyleBackColor = True
        '
        'btnEliminarTodo
        '
        Me.btnEliminarTodo.Image = CType(resources.GetObject("btnEliminarTodo.Image"), System.Drawing.Image)
        Me.btnEliminarTodo.Location = New System.Drawing.Point(3, 147)
        Me.btnEliminarTodo.Name = "btnEliminarTodo"
        Me.btnEliminarTodo.Size = New System.Drawing.Size(40, 30)
        Me.btnEliminarTodo.TabIndex = 19
        Me.btnEliminarTodo.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 64.90826!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.09174!))
        Me.TableLayoutPanel2.Controls.Add(Me.cbxOrdenComprobante, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.pnlTurnoEntrega, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel5, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.tlpAsignadoOrdenarPor, 0, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 64.86487!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.13514!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(436, 81)
        Me.TableLayoutPanel2.TabIndex = 14
        '
        'pnlTurnoEntrega
        '
        Me.pnlTurnoEntrega.Controls.Add(Me.pnlTurnos)
        Me.pnlTurnoEntrega.Controls.Add(Me.ckbEntregas)
        Me.pnlTurnoEntrega.Controls.Add(Me.btnBuscar)
        Me.pnlTurnoEntrega.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTurnoEntrega.Location = New System.Drawing.Point(3, 3)
        Me.pnlTurnoEntrega.Name = "pnlTurnoEntrega"
        Me.pnlTurnoEntrega.Size = New System.Drawing.Size(276, 46)
        Me.pnlTurnoEntrega.TabIndex = 207
        Me.pnlTurnoEntrega.Visible = False
        '
        'pnlTurnos
        '
        Me.pnlTurnos.Controls.Add(Me.dtpTurnoDesde)
        Me.pnlTurnos.Controls.Add(Me.Label8)
        Me.pnlTurnos.Controls.Add(Me.dtpTurnoHasta)
        Me.pnlTurnos.Controls.Add(Me.lblTurnos)
        Me.pnlTurnos.Controls.Add(Me.Label9)
        Me.pnlTurnos.Enabled = False
        Me.pnlTurnos.Location = New System.Drawing.Point(3, 18)
        Me.pnlTurnos.Name = "pnlTurnos"
        Me.pnlTurnos.Size = New System.Drawing.Size(235, 27)
        Me.pnlTurnos.TabIndex = 205
        '
        'dtpTurnoDesde
        '
        Me.dtpTurnoDesde.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpTurnoDesde.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpTurnoDesde.Location = New System.Drawing.Point(64, 2)
        Me.dtpTurnoDesde.Name = "dtpTurnoDesde"
        Me.dtpTurnoDesde.Size = New System.Drawing.Size(76, 21)
        Me.dtpTurnoDesde.TabIndex = 204
        Me.dtpTurnoDesde.Value = New Date(2020, 12, 11, 15, 57, 0, 0)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(40, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(19, 13)
        Me.Label8.TabIndex = 202
        Me.Label8.Text = "de"
        '
        'dtpTurnoHasta
        '
        Me.dtpTurnoHasta.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpTurnoHasta.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpTurnoHasta.Location = New System.Drawing.Point(159, 2)
        Me.dtpTurnoHasta.Name = "dtpTurnoHasta"
        Me.dtpTurnoHasta.Size = New System.Drawing.Size(73, 21)
        Me.dtpTurnoHasta.TabIndex = 201
        '
        'lblTurnos
        '
        Me.lblTurnos.AutoSize = True
        Me.lblTurnos.ForeColor = System.Drawing.Color.White
        Me.lblTurnos.Location = New System.Drawing.Point(3, 6)
        Me.lblTurnos.Name = "lblTurnos"
        Me.lblTurnos.Size = New System.Drawing.Size(38, 13)
        Me.lblTurnos.TabIndex = 11
        Me.lblTurnos.Text = "Turno:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(142, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 13)
        Me.Label9.TabIndex = 203
        Me.Label9.Text = "a"
        '
        'ckbEntregas
        '
        Me.ckbEntregas.AutoSize = True
        Me.ckbEntregas.ForeColor = System.Drawing.Color.White
        Me.ckbEntregas.Location = New System.Drawing.Point(3, 2)
        Me.ckbEntregas.Name = "ckbEntregas"
        Me.ckbEntregas.Size = New System.Drawing.Size(68, 17)
        Me.ckbEntregas.TabIndex = 206
        Me.ckbEntregas.Text = "Entregas"
        Me.ckbEntregas.UseVisualStyleBackColor = True
        '
        'btnBuscar
        '
        Me.btnBuscar.Enabled = False
        Me.btnBuscar.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscar.ForeColor = System.Drawing.Color.Black
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"), System.Drawing.Image)
        Me.btnBuscar.Location = New System.Drawing.Point(240, 18)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(25, 25)
        Me.btnBuscar.TabIndex = 203
        Me.btnBuscar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'lblZonasVendedor
        '
        Me.lblZonasVendedor.AutoSize = True
        Me.lblZonasVendedor.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblZonasVendedor.Location = New System.Drawing.Point(3, 11)
        Me.lblZonasVendedor.Name = "lblZonasVendedor"
        Me.lblZonasVendedor.Size = New System.Drawing.Size(192, 13)
        Me.lblZonasVendedor.TabIndex = 12
        Me.lblZonasVendedor.Text = "No asignados"
        Me.lblZonasVendedor.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.cbxZona, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(285, 3)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 2
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 39.13044!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.86956!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(148, 46)
        Me.TableLayoutPanel5.TabIndex = 208
        '
        'cbxZona
        '
        Me.cbxZona.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxZona.FormattingEnabled = True
        Me.cbxZona.Location = New System.Drawing.Point(3, 21)
        Me.cbxZona.Name = "cbxZona"
        Me.cbxZona.Size = New System.Drawing.Size(142, 21)
        Me.cbxZona.TabIndex = 17
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label5.Location = New System.Drawing.Point(3, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(142, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Zona:"
        '
        'cbxChofer
        '
        Me.cbxChofer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxChofer.FormattingEnabled = True
        Me.cbxChofer.Location = New System.Drawing.Point(451, 33)
        Me.cbxChofer.Name = "cbxChofer"
        Me.cbxChofer.Size = New System.Drawing.Size(296, 21)
        Me.cbxChofer.TabIndex = 12
        '
        'cbxVehiculo
        '
        Me.cbxVehiculo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxVehiculo.FormattingEnabled = True
        Me.cbxVehiculo.Location = New System.Drawing.Point(70, 33)
        Me.cbxVehiculo.Name = "cbxVehiculo"
        Me.cbxVehiculo.Size = New System.Drawing.Size(296, 21)
        Me.cbxVehiculo.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(12, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Vehiculo:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(400, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Chofer:"
        '
        'botGrabar
        '
        Me.botGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.botGrabar.Location = New System.Drawing.Point(833, 60)
        Me.botGrabar.Name = "botGrabar"
        Me.botGrabar.Size = New System.Drawing.Size(114, 26)
        Me.botGrabar.TabIndex = 18
        Me.botGrabar.Text = "Guardar"
        Me.botGrabar.UseVisualStyleBackColor = True
        '
        'erpError
        '
        Me.erpError.ContainerControl = Me
        '
        'tlpAsignadoOrdenarPor
        '
        Me.tlpAsignadoOrdenarPor.ColumnCount = 2
        Me.tlpAsignadoOrdenarPor.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 72.10145!))
        Me.tlpAsignadoOrdenarPor.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 27.89855!))
        Me.tlpAsignadoOrdenarPor.Controls.Add(Me.lblZonasVendedor, 0, 0)
        Me.tlpAsignadoOrdenarPor.Controls.Add(Me.lblOrdenarPor, 1, 0)
        Me.tlpAsignadoOrdenarPor.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpAsignadoOrdenarPor.Location = New System.Drawing.Point(3, 55)
        Me.tlpAsignadoOrdenarPor.Margin = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.tlpAsignadoOrdenarPor.Name = "tlpAsignadoOrdenarPor"
        Me.tlpAsignadoOrdenarPor.RowCount = 1
        Me.tlpAsignadoOrdenarPor.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpAsignadoOrdenarPor.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpAsignadoOrdenarPor.Size = New System.Drawing.Size(276, 24)
        Me.tlpAsignadoOrdenarPor.TabIndex = 209
        '
        'lblOrdenarPor
        '
        Me.lblOrdenarPor.AutoSize = True
        Me.lblOrdenarPor.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblOrdenarPor.Location = New System.Drawing.Point(198, 11)
        Me.lblOrdenarPor.Margin = New System.Windows.Forms.Padding(0)
        Me.lblOrdenarPor.Name = "lblOrdenarPor"
        Me.lblOrdenarPor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOrdenarPor.Size = New System.Drawing.Size(78, 13)
        Me.lblOrdenarPor.TabIndex = 13
        Me.lblOrdenarPor.Text = "Ordenar por:"
        Me.lblOrdenarPor.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'cbxOrdenComprobante
        '
        Me.cbxOrdenComprobante.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cbxOrdenComprobante.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxOrdenComprobante.FormattingEnabled = True
        Me.cbxOrdenComprobante.Items.AddRange(New Object() {"Nro. Factura", "Fecha Entrega"})
        Me.cbxOrdenComprobante.Location = New System.Drawing.Point(285, 60)
        Me.cbxOrdenComprobante.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.cbxOrdenComprobante.Name = "cbxOrdenComprobante"
        Me.cbxOrdenComprobante.Size = New System.Drawing.Size(148, 21)
        Me.cbxOrdenComprobante.TabIndex = 210
        '
        'colNroFactura
        '
        Me.colNroFactura.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colNroFactura.DataPropertyName = "v_Comprobante"
        Me.colNroFactura.HeaderText = "Nro Factura"
        Me.colNroFactura.Name = "colNroFactura"
        Me.colNroFactura.ReadOnly = True
        Me.colNroFactura.Width = 88
        '
        'colNroRemito
        '
        Me.colNroRemito.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colNroRemito.DataPropertyName = "vNroRemito"
        Me.colNroRemito.HeaderText = "Nro Remito"
        Me.colNroRemito.Name = "colNroRemito"
        Me.colNroRemito.ReadOnly = True
        Me.colNroRemito.Width = 85
        '
        'colClienteFcatura
        '
        Me.colClienteFcatura.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colClienteFcatura.DataPropertyName = "v_ClienteAyN"
        Me.colClienteFcatura.HeaderText = "Cliente"
        Me.colClienteFcatura.Name = "colClienteFcatura"
        Me.colClienteFcatura.ReadOnly = True
        Me.colClienteFcatura.Width = 64
        '
        'colDomicilioCliente
        '
        Me.colDomicilioCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colDomicilioCliente.DataPropertyName = "vDireccCliente"
        Me.colDomicilioCliente.HeaderText = "Domicilio"
        Me.colDomicilioCliente.Name = "colDomicilioCliente"
        Me.colDomicilioCliente.ReadOnly = True
        Me.colDomicilioCliente.Width = 74
        '
        'colZonaCliente
        '
        Me.colZonaCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colZonaCliente.DataPropertyName = "v_Zona"
        Me.colZonaCliente.HeaderText = "Zona"
        Me.colZonaCliente.Name = "colZonaCliente"
        Me.colZonaCliente.ReadOnly = True
        Me.colZonaCliente.Width = 57
        '
        'columFechaEntrega
        '
        Me.columFechaEntrega.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.columFechaEntrega.DataPropertyName = "vStrFechaEntrega"
        Me.columFechaEntrega.HeaderText = "Fecha Entrega"
        Me.columFechaEntrega.Name = "columFechaEntrega"
        Me.columFechaEntrega.ReadOnly = True
        Me.columFechaEntrega.Width = 102
        '
        'cantProductos
        '
        Me.cantProductos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.cantProductos.DataPropertyName = "vCantProductos"
        Me.cantProductos.HeaderText = "# Productos"
        Me.cantProductos.Name = "cantProductos"
        Me.cantProductos.ReadOnly = True
        Me.cantProductos.Width = 90
        '
        'cantBultos
        '
        Me.cantBultos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.cantBultos.DataPropertyName = "vCantBultos"
        Me.cantBultos.HeaderText = "# Bultos"
        Me.cantBultos.Name = "cantBultos"
        Me.cantBultos.ReadOnly = True
        Me.cantBultos.Width = 71
        '
        'v_zona
        '
        Me.v_zona.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.v_zona.DataPropertyName = "v_Zona"
        Me.v_zona.HeaderText = "Zona"
        Me.v_zona.Name = "v_zona"
        Me.v_zona.ReadOnly = True
        Me.v_zona.Width = 57
        '
        'colFacturaNro
        '
        Me.colFacturaNro.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colFacturaNro.DataPropertyName = "nro_factura"
        Me.colFacturaNro.HeaderText = "Nro Factura"
        Me.colFacturaNro.Name = "colFacturaNro"
        Me.colFacturaNro.ReadOnly = True
        Me.colFacturaNro.Width = 88
        '
        'colNroOE
        '
        Me.colNroOE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colNroOE.DataPropertyName = "vNroOE"
        Me.colNroOE.HeaderText = "Nro. OE"
        Me.colNroOE.Name = "colNroOE"
        Me.colNroOE.ReadOnly = True
        Me.colNroOE.Width = 70
        '
        'AyN
        '
        Me.AyN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.AyN.DataPropertyName = "vEntidadApeYNom"
        Me.AyN.HeaderText = "Cliente"
        Me.AyN.Name = "AyN"
        Me.AyN.ReadOnly = True
        Me.AyN.Width = 64
        '
        'colDomicilio
        '
        Me.colDomicilio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colDomicilio.DataPropertyName = "vDireccCliente"
        Me.colDomicilio.HeaderText = "Domicilio"
        Me.colDomicilio.Name = "colDomicilio"
        Me.colDomicilio.ReadOnly = True
        Me.colDomicilio.Width = 74
        '
        'colZona
        '
        Me.colZona.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colZona.DataPropertyName = "vZonaCliente"
        Me.colZona.HeaderText = "Zona"
        Me.colZona.Name = "colZona"
        Me.colZona.ReadOnly = True
        Me.colZona.Width = 57
        '
        'colFechaEntrega
        '
        Me.colFechaEntrega.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colFechaEntrega.DataPropertyName = "vStrFechaEntregaOE"
        Me.colFechaEntrega.HeaderText = "Fecha Entrega"
        Me.colFechaEntrega.Name = "colFechaEntrega"
        Me.colFechaEntrega.ReadOnly = True
        Me.colFechaEntrega.Width = 102
        '
        'colCanProd
        '
        Me.colCanProd.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colCanProd.DataPropertyName = "vCantProductos"
        Me.colCanProd.HeaderText = "# Productos"
        Me.colCanProd.Name = "colCanProd"
        Me.colCanProd.ReadOnly = True
        Me.colCanProd.Width = 90
        '
        'colCantBultos
        '
        Me.colCantBultos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colCantBultos.DataPropertyName = "vCantBultos"
        Me.colCantBultos.HeaderText = "# Bultos"
        Me.colCantBultos.Name = "colCantBultos"
        Me.colCantBultos.ReadOnly = True
        Me.colCantBultos.Width = 71
        '
        'FrmHojaDeRuta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(953, 505)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "FrmHojaDeRuta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Hoja de Ruta"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlTurnoHR.ResumeLayout(False)
        Me.pnlTurnoHR.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.dgvFactAsignados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgvFactNoAsignados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.pnlTurnoEntrega.ResumeLayout(False)
        Me.pnlTurnoEntrega.PerformLayout()
        Me.pnlTurnos.ResumeLayout(False)
        Me.pnlTurnos.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        CType(Me.erpError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpAsignadoOrdenarPor.ResumeLayout(False)
        Me.tlpAsignadoOrdenarPor.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cbxZona As System.Windows.Forms.ComboBox
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents lblAsignados As System.Windows.Forms.Label
    Friend WithEvents btnAsignar As System.Windows.Forms.Button
    Friend WithEvents cbxChofer As System.Windows.Forms.ComboBox
    Friend WithEvents cbxVehiculo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dgvFactAsignados As System.Windows.Forms.DataGridView
    Friend WithEvents dgvFactNoAsignados As System.Windows.Forms.DataGridView
    Friend WithEvents lbFacturaNoasignada As System.Windows.Forms.Label
    Friend WithEvents lbFacturaAsignada As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dtpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnEliminarTodo As System.Windows.Forms.Button
    Friend WithEvents btnAsignarTodo As System.Windows.Forms.Button
    Friend WithEvents botGrabar As System.Windows.Forms.Button
    Friend WithEvents lblSucNro As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblCantBultos As System.Windows.Forms.Label
    Friend WithEvents lblCantProd As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents pnlTurnos As System.Windows.Forms.Panel
    Friend WithEvents dtpTurnoDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dtpTurnoHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTurnos As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ckbEntregas As System.Windows.Forms.CheckBox
    Friend WithEvents pnlTurnoEntrega As Panel
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents dtpTurnoHastaHR As DateTimePicker
    Friend WithEvents dtpTurnoDesdeHR As DateTimePicker
    Friend WithEvents pnlTurnoHR As Panel
    Friend WithEvents lblZonasVendedor As Label
    Friend WithEvents erpError As ErrorProvider
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbxOrdenComprobante As System.Windows.Forms.ComboBox
    Friend WithEvents tlpAsignadoOrdenarPor As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblOrdenarPor As System.Windows.Forms.Label
    Friend WithEvents colNroFactura As DataGridViewTextBoxColumn
    Friend WithEvents colNroRemito As DataGridViewTextBoxColumn
    Friend WithEvents colClienteFcatura As DataGridViewTextBoxColumn
    Friend WithEvents colDomicilioCliente As DataGridViewTextBoxColumn
    Friend WithEvents colZonaCliente As DataGridViewTextBoxColumn
    Friend WithEvents columFechaEntrega As DataGridViewTextBoxColumn
    Friend WithEvents cantProductos As DataGridViewTextBoxColumn
    Friend WithEvents cantBultos As DataGridViewTextBoxColumn
    Friend WithEvents v_zona As DataGridViewTextBoxColumn
    Friend WithEvents colFacturaNro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNroOE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AyN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDomicilio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZona As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFechaEntrega As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCanProd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCantBultos As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
