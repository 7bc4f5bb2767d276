<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgRemitosParaHojaDeRuta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgRemitosParaHojaDeRuta))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnBuscarRemitosExternos = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.linklblHoy = New System.Windows.Forms.LinkLabel()
        Me.linklblSemanaAnterior = New System.Windows.Forms.LinkLabel()
        Me.linklblAyer = New System.Windows.Forms.LinkLabel()
        Me.linklblSemanaActual = New System.Windows.Forms.LinkLabel()
        Me.linklbl3Dias = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpDesde = New System.Windows.Forms.DateTimePicker()
        Me.dtpHasta = New System.Windows.Forms.DateTimePicker()
        Me.clbSucursales = New System.Windows.Forms.CheckedListBox()
        Me.lblSeleccionSucursal = New System.Windows.Forms.Label()
        Me.gbxRemitos = New System.Windows.Forms.GroupBox()
        Me.lblNoSeEncontraronRemitosExternos = New System.Windows.Forms.Label()
        Me.CheckedListBox2 = New System.Windows.Forms.CheckedListBox()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.dgvRemitos = New System.Windows.Forms.DataGridView()
        Me.checkRemitoCol = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.nroRemitoCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nroOECol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sucursalRemitoExtCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clienteRemitoCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.destinoRemitoCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.obsRemitoCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnAgregarRemitos = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar1 = New System.Windows.Forms.Button()
        Me.gbxDetalle = New System.Windows.Forms.GroupBox()
        Me.dgvDetalle = New System.Windows.Forms.DataGridView()
        Me.cantidadRemitoLineaCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.descRemitoLineaCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbxRemitos.SuspendLayout()
        CType(Me.dgvRemitos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxDetalle.SuspendLayout()
        CType(Me.dgvDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.clbSucursales)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblSeleccionSucursal)
        Me.SplitContainer1.Panel1.Controls.Add(Me.gbxRemitos)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnCancelar)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnAgregarRemitos)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnAceptar)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnCancelar1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.gbxDetalle)
        Me.SplitContainer1.Size = New System.Drawing.Size(784, 562)
        Me.SplitContainer1.SplitterDistance = 334
        Me.SplitContainer1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnBuscarRemitosExternos)
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.dtpDesde)
        Me.GroupBox1.Controls.Add(Me.dtpHasta)
        Me.GroupBox1.Location = New System.Drawing.Point(300, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(484, 64)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Período"
        '
        'btnBuscarRemitosExternos
        '
        Me.btnBuscarRemitosExternos.Enabled = False
        Me.btnBuscarRemitosExternos.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarRemitosExternos.ForeColor = System.Drawing.Color.Black
        Me.btnBuscarRemitosExternos.Image = CType(resources.GetObject("btnBuscarRemitosExternos.Image"), System.Drawing.Image)
        Me.btnBuscarRemitosExternos.Location = New System.Drawing.Point(428, 17)
        Me.btnBuscarRemitosExternos.Name = "btnBuscarRemitosExternos"
        Me.btnBuscarRemitosExternos.Size = New System.Drawing.Size(41, 30)
        Me.btnBuscarRemitosExternos.TabIndex = 173
        Me.btnBuscarRemitosExternos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBuscarRemitosExternos.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.95935!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 37.80488!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 27.23577!))
        Me.TableLayoutPanel1.Controls.Add(Me.linklblHoy, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.linklblSemanaAnterior, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.linklblAyer, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.linklblSemanaActual, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.linklbl3Dias, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(261, 44)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'linklblHoy
        '
        Me.linklblHoy.AutoSize = True
        Me.linklblHoy.Enabled = False
        Me.linklblHoy.Location = New System.Drawing.Point(3, 0)
        Me.linklblHoy.Name = "linklblHoy"
        Me.linklblHoy.Size = New System.Drawing.Size(26, 13)
        Me.linklblHoy.TabIndex = 3
        Me.linklblHoy.TabStop = True
        Me.linklblHoy.Text = "Hoy"
        '
        'linklblSemanaAnterior
        '
        Me.linklblSemanaAnterior.AutoSize = True
        Me.linklblSemanaAnterior.Enabled = False
        Me.linklblSemanaAnterior.Location = New System.Drawing.Point(94, 22)
        Me.linklblSemanaAnterior.Name = "linklblSemanaAnterior"
        Me.linklblSemanaAnterior.Size = New System.Drawing.Size(85, 13)
        Me.linklblSemanaAnterior.TabIndex = 7
        Me.linklblSemanaAnterior.TabStop = True
        Me.linklblSemanaAnterior.Text = "Semana Anterior"
        '
        'linklblAyer
        '
        Me.linklblAyer.AutoSize = True
        Me.linklblAyer.Enabled = False
        Me.linklblAyer.Location = New System.Drawing.Point(94, 0)
        Me.linklblAyer.Name = "linklblAyer"
        Me.linklblAyer.Size = New System.Drawing.Size(28, 13)
        Me.linklblAyer.TabIndex = 4
        Me.linklblAyer.TabStop = True
        Me.linklblAyer.Text = "Ayer"
        '
        'linklblSemanaActual
        '
        Me.linklblSemanaActual.AutoSize = True
        Me.linklblSemanaActual.Enabled = False
        Me.linklblSemanaActual.Location = New System.Drawing.Point(3, 22)
        Me.linklblSemanaActual.Name = "linklblSemanaActual"
        Me.linklblSemanaActual.Size = New System.Drawing.Size(79, 13)
        Me.linklblSemanaActual.TabIndex = 6
        Me.linklblSemanaActual.TabStop = True
        Me.linklblSemanaActual.Text = "Semana Actual"
        '
        'linklbl3Dias
        '
        Me.linklbl3Dias.AutoSize = True
        Me.linklbl3Dias.Enabled = False
        Me.linklbl3Dias.Location = New System.Drawing.Point(192, 0)
        Me.linklbl3Dias.Name = "linklbl3Dias"
        Me.linklbl3Dias.Size = New System.Drawing.Size(66, 13)
        Me.linklbl3Dias.TabIndex = 5
        Me.linklbl3Dias.TabStop = True
        Me.linklbl3Dias.Text = "Hace 3 días"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label2.Location = New System.Drawing.Point(273, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 14)
        Me.Label2.TabIndex = 175
        Me.Label2.Text = "Desde"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.SaddleBrown
        Me.Label4.Location = New System.Drawing.Point(276, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 14)
        Me.Label4.TabIndex = 177
        Me.Label4.Text = "Hasta"
        '
        'dtpDesde
        '
        Me.dtpDesde.Enabled = False
        Me.dtpDesde.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDesde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDesde.Location = New System.Drawing.Point(327, 13)
        Me.dtpDesde.Name = "dtpDesde"
        Me.dtpDesde.Size = New System.Drawing.Size(95, 21)
        Me.dtpDesde.TabIndex = 174
        '
        'dtpHasta
        '
        Me.dtpHasta.Enabled = False
        Me.dtpHasta.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpHasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpHasta.Location = New System.Drawing.Point(327, 37)
        Me.dtpHasta.Name = "dtpHasta"
        Me.dtpHasta.Size = New System.Drawing.Size(95, 21)
        Me.dtpHasta.TabIndex = 176
        '
        'clbSucursales
        '
        Me.clbSucursales.FormattingEnabled = True
        Me.clbSucursales.Location = New System.Drawing.Point(103, 1)
        Me.clbSucursales.Name = "clbSucursales"
        Me.clbSucursales.Size = New System.Drawing.Size(191, 64)
        Me.clbSucursales.TabIndex = 2
        '
        'lblSeleccionSucursal
        '
        Me.lblSeleccionSucursal.Location = New System.Drawing.Point(15, 3)
        Me.lblSeleccionSucursal.Name = "lblSeleccionSucursal"
        Me.lblSeleccionSucursal.Size = New System.Drawing.Size(82, 47)
        Me.lblSeleccionSucursal.TabIndex = 1
        Me.lblSeleccionSucursal.Text = "Seleccione las sucursales: "
        Me.lblSeleccionSucursal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbxRemitos
        '
        Me.gbxRemitos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxRemitos.Controls.Add(Me.lblNoSeEncontraronRemitosExternos)
        Me.gbxRemitos.Controls.Add(Me.CheckedListBox2)
        Me.gbxRemitos.Controls.Add(Me.CheckedListBox1)
        Me.gbxRemitos.Controls.Add(Me.dgvRemitos)
        Me.gbxRemitos.Location = New System.Drawing.Point(12, 71)
        Me.gbxRemitos.Name = "gbxRemitos"
        Me.gbxRemitos.Size = New System.Drawing.Size(772, 260)
        Me.gbxRemitos.TabIndex = 0
        Me.gbxRemitos.TabStop = False
        Me.gbxRemitos.Text = "Remitos"
        '
        'lblNoSeEncontraronRemitosExternos
        '
        Me.lblNoSeEncontraronRemitosExternos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoSeEncontraronRemitosExternos.Location = New System.Drawing.Point(242, 88)
        Me.lblNoSeEncontraronRemitosExternos.Name = "lblNoSeEncontraronRemitosExternos"
        Me.lblNoSeEncontraronRemitosExternos.Size = New System.Drawing.Size(244, 50)
        Me.lblNoSeEncontraronRemitosExternos.TabIndex = 3
        Me.lblNoSeEncontraronRemitosExternos.Text = "* No se encontraron remitos externos con los parámetros seleccionados"
        Me.lblNoSeEncontraronRemitosExternos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNoSeEncontraronRemitosExternos.Visible = False
        '
        'CheckedListBox2
        '
        Me.CheckedListBox2.FormattingEnabled = True
        Me.CheckedListBox2.Location = New System.Drawing.Point(144, -41)
        Me.CheckedListBox2.Name = "CheckedListBox2"
        Me.CheckedListBox2.Size = New System.Drawing.Size(265, 34)
        Me.CheckedListBox2.TabIndex = 2
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(653, -28)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(263, 19)
        Me.CheckedListBox1.TabIndex = 1
        '
        'dgvRemitos
        '
        Me.dgvRemitos.AllowUserToAddRows = False
        Me.dgvRemitos.AllowUserToDeleteRows = False
        Me.dgvRemitos.AllowUserToOrderColumns = True
        Me.dgvRemitos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvRemitos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRemitos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.checkRemitoCol, Me.nroRemitoCol, Me.nroOECol, Me.sucursalRemitoExtCol, Me.clienteRemitoCol, Me.destinoRemitoCol, Me.obsRemitoCol})
        Me.dgvRemitos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvRemitos.Location = New System.Drawing.Point(3, 16)
        Me.dgvRemitos.MultiSelect = False
        Me.dgvRemitos.Name = "dgvRemitos"
        Me.dgvRemitos.ReadOnly = True
        Me.dgvRemitos.RowHeadersVisible = False
        Me.dgvRemitos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRemitos.Size = New System.Drawing.Size(766, 241)
        Me.dgvRemitos.TabIndex = 0
        '
        'checkRemitoCol
        '
        Me.checkRemitoCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.checkRemitoCol.DataPropertyName = "v_Seleccionada"
        Me.checkRemitoCol.HeaderText = ""
        Me.checkRemitoCol.Name = "checkRemitoCol"
        Me.checkRemitoCol.ReadOnly = True
        Me.checkRemitoCol.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.checkRemitoCol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.checkRemitoCol.Width = 19
        '
        'nroRemitoCol
        '
        Me.nroRemitoCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.nroRemitoCol.DataPropertyName = "num_remito"
        Me.nroRemitoCol.HeaderText = "Nro"
        Me.nroRemitoCol.Name = "nroRemitoCol"
        Me.nroRemitoCol.ReadOnly = True
        Me.nroRemitoCol.Width = 49
        '
        'nroOECol
        '
        Me.nroOECol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.nroOECol.DataPropertyName = "v_NroOrdenEntrega"
        Me.nroOECol.HeaderText = "Nro Orden"
        Me.nroOECol.Name = "nroOECol"
        Me.nroOECol.ReadOnly = True
        Me.nroOECol.Width = 81
        '
        'sucursalRemitoExtCol
        '
        Me.sucursalRemitoExtCol.DataPropertyName = "v_SucursalEmpresaOrigen"
        Me.sucursalRemitoExtCol.HeaderText = "Sucursal"
        Me.sucursalRemitoExtCol.Name = "sucursalRemitoExtCol"
        Me.sucursalRemitoExtCol.ReadOnly = True
        Me.sucursalRemitoExtCol.Width = 73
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
        'obsRemitoCol
        '
        Me.obsRemitoCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.obsRemitoCol.DataPropertyName = "observaciones"
        Me.obsRemitoCol.HeaderText = "Obs."
        Me.obsRemitoCol.Name = "obsRemitoCol"
        Me.obsRemitoCol.ReadOnly = True
        Me.obsRemitoCol.Width = 54
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Location = New System.Drawing.Point(689, 172)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(69, 40)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnAgregarRemitos
        '
        Me.btnAgregarRemitos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAgregarRemitos.Location = New System.Drawing.Point(589, 172)
        Me.btnAgregarRemitos.Name = "btnAgregarRemitos"
        Me.btnAgregarRemitos.Size = New System.Drawing.Size(73, 40)
        Me.btnAgregarRemitos.TabIndex = 3
        Me.btnAgregarRemitos.Text = "Agregar"
        Me.btnAgregarRemitos.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(780, 403)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar1
        '
        Me.btnCancelar1.Location = New System.Drawing.Point(894, 403)
        Me.btnCancelar1.Name = "btnCancelar1"
        Me.btnCancelar1.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar1.TabIndex = 1
        Me.btnCancelar1.Text = "Cancelar"
        Me.btnCancelar1.UseVisualStyleBackColor = True
        '
        'gbxDetalle
        '
        Me.gbxDetalle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxDetalle.Controls.Add(Me.dgvDetalle)
        Me.gbxDetalle.Location = New System.Drawing.Point(12, 3)
        Me.gbxDetalle.Name = "gbxDetalle"
        Me.gbxDetalle.Size = New System.Drawing.Size(517, 218)
        Me.gbxDetalle.TabIndex = 0
        Me.gbxDetalle.TabStop = False
        Me.gbxDetalle.Text = "Detalle"
        '
        'dgvDetalle
        '
        Me.dgvDetalle.AllowUserToAddRows = False
        Me.dgvDetalle.AllowUserToDeleteRows = False
        Me.dgvDetalle.AllowUserToOrderColumns = True
        Me.dgvDetalle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvDetalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetalle.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cantidadRemitoLineaCol, Me.descRemitoLineaCol})
        Me.dgvDetalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDetalle.Location = New System.Drawing.Point(3, 16)
        Me.dgvDetalle.MultiSelect = False
        Me.dgvDetalle.Name = "dgvDetalle"
        Me.dgvDetalle.ReadOnly = True
        Me.dgvDetalle.RowHeadersVisible = False
        Me.dgvDetalle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalle.Size = New System.Drawing.Size(511, 199)
        Me.dgvDetalle.TabIndex = 0
        '
        'cantidadRemitoLineaCol
        '
        Me.cantidadRemitoLineaCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cantidadRemitoLineaCol.DataPropertyName = "cantidad"
        DataGridViewCellStyle1.Format = "N2"
        DataGridViewCellStyle1.NullValue = "0"
        Me.cantidadRemitoLineaCol.DefaultCellStyle = DataGridViewCellStyle1
        Me.cantidadRemitoLineaCol.HeaderText = "#C"
        Me.cantidadRemitoLineaCol.Name = "cantidadRemitoLineaCol"
        Me.cantidadRemitoLineaCol.ReadOnly = True
        Me.cantidadRemitoLineaCol.ToolTipText = "Cantidad a entregar"
        Me.cantidadRemitoLineaCol.Width = 46
        '
        'descRemitoLineaCol
        '
        Me.descRemitoLineaCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.descRemitoLineaCol.DataPropertyName = "descripcion"
        Me.descRemitoLineaCol.HeaderText = "Producto"
        Me.descRemitoLineaCol.Name = "descRemitoLineaCol"
        Me.descRemitoLineaCol.ReadOnly = True
        Me.descRemitoLineaCol.Width = 75
        '
        'DlgRemitosParaHojaDeRuta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "DlgRemitosParaHojaDeRuta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Remitos generados por otras sucursales "
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.gbxRemitos.ResumeLayout(False)
        CType(Me.dgvRemitos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxDetalle.ResumeLayout(False)
        CType(Me.dgvDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblSeleccionSucursal As System.Windows.Forms.Label
    Friend WithEvents gbxRemitos As System.Windows.Forms.GroupBox
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents dgvRemitos As System.Windows.Forms.DataGridView
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar1 As System.Windows.Forms.Button
    Friend WithEvents gbxDetalle As System.Windows.Forms.GroupBox
    Friend WithEvents dgvDetalle As System.Windows.Forms.DataGridView
    Friend WithEvents CheckedListBox2 As System.Windows.Forms.CheckedListBox
    Friend WithEvents clbSucursales As System.Windows.Forms.CheckedListBox
    Friend WithEvents linklblHoy As System.Windows.Forms.LinkLabel
    Friend WithEvents cantidadRemitoLineaCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents descRemitoLineaCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents linklblSemanaAnterior As System.Windows.Forms.LinkLabel
    Friend WithEvents linklblSemanaActual As System.Windows.Forms.LinkLabel
    Friend WithEvents linklbl3Dias As System.Windows.Forms.LinkLabel
    Friend WithEvents linklblAyer As System.Windows.Forms.LinkLabel
    Friend WithEvents btnAgregarRemitos As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents checkRemitoCol As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents nroRemitoCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nroOECol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sucursalRemitoExtCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clienteRemitoCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents destinoRemitoCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents obsRemitoCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnBuscarRemitosExternos As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblNoSeEncontraronRemitosExternos As Label
End Class
