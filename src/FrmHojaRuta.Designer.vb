<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmHojaRuta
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dtpHojaRuta = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dgvhojaRuta = New System.Windows.Forms.DataGridView()
        Me.nroCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fechahoraCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vehiculoCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCantClientes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmtHojaRuta = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.VerEnElMapaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgvHojaRutaLinea = New System.Windows.Forms.DataGridView()
        Me.clienteCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.destinoCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.horarioCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsClientesAVisitar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnAgregarComprobante = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEliminarVisita = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.dgvClienteSCircuito = New System.Windows.Forms.DataGridView()
        Me.cmtCliSinRep = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExportarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnArmarReparto = New System.Windows.Forms.Button()
        Me.colVCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDestino = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZonas = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHorarioCliSinRep = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVModalidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVServicios = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvhojaRuta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmtHojaRuta.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvHojaRutaLinea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsClientesAVisitar.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvClienteSCircuito, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmtCliSinRep.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtpHojaRuta
        '
        Me.dtpHojaRuta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpHojaRuta.Location = New System.Drawing.Point(102, 12)
        Me.dtpHojaRuta.Name = "dtpHojaRuta"
        Me.dtpHojaRuta.Size = New System.Drawing.Size(107, 20)
        Me.dtpHojaRuta.TabIndex = 0
        Me.dtpHojaRuta.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Fecha Hoja Ruta"
        Me.Label1.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgvhojaRuta)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(532, 176)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Hojas de Ruta"
        '
        'dgvhojaRuta
        '
        Me.dgvhojaRuta.AllowUserToAddRows = False
        Me.dgvhojaRuta.AllowUserToDeleteRows = False
        Me.dgvhojaRuta.AllowUserToOrderColumns = True
        Me.dgvhojaRuta.AllowUserToResizeRows = False
        Me.dgvhojaRuta.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvhojaRuta.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvhojaRuta.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.nroCol, Me.fechahoraCol, Me.vehiculoCol, Me.colCantClientes})
        Me.dgvhojaRuta.ContextMenuStrip = Me.cmtHojaRuta
        Me.dgvhojaRuta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvhojaRuta.Location = New System.Drawing.Point(3, 16)
        Me.dgvhojaRuta.Name = "dgvhojaRuta"
        Me.dgvhojaRuta.ReadOnly = True
        Me.dgvhojaRuta.RowHeadersVisible = False
        Me.dgvhojaRuta.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvhojaRuta.Size = New System.Drawing.Size(526, 157)
        Me.dgvhojaRuta.TabIndex = 0
        '
        'nroCol
        '
        Me.nroCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.nroCol.DataPropertyName = "nro"
        Me.nroCol.HeaderText = "Nro Hoja"
        Me.nroCol.Name = "nroCol"
        Me.nroCol.ReadOnly = True
        Me.nroCol.Width = 74
        '
        'fechahoraCol
        '
        Me.fechahoraCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.fechahoraCol.DataPropertyName = "fechahora"
        Me.fechahoraCol.HeaderText = "Fecha"
        Me.fechahoraCol.Name = "fechahoraCol"
        Me.fechahoraCol.ReadOnly = True
        Me.fechahoraCol.Width = 62
        '
        'vehiculoCol
        '
        Me.vehiculoCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.vehiculoCol.DataPropertyName = "v_VehiculoDescripcion"
        Me.vehiculoCol.HeaderText = "Vehiculo"
        Me.vehiculoCol.Name = "vehiculoCol"
        Me.vehiculoCol.ReadOnly = True
        Me.vehiculoCol.Width = 73
        '
        'colCantClientes
        '
        Me.colCantClientes.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colCantClientes.DataPropertyName = "vCantClientes"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.Format = "N0"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colCantClientes.DefaultCellStyle = DataGridViewCellStyle1
        Me.colCantClientes.HeaderText = "Clientes"
        Me.colCantClientes.Name = "colCantClientes"
        Me.colCantClientes.ReadOnly = True
        Me.colCantClientes.Width = 69
        '
        'cmtHojaRuta
        '
        Me.cmtHojaRuta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerEnElMapaToolStripMenuItem})
        Me.cmtHojaRuta.Name = "cmsClientesAVisitar"
        Me.cmtHojaRuta.Size = New System.Drawing.Size(153, 26)
        '
        'VerEnElMapaToolStripMenuItem
        '
        Me.VerEnElMapaToolStripMenuItem.Name = "VerEnElMapaToolStripMenuItem"
        Me.VerEnElMapaToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.VerEnElMapaToolStripMenuItem.Text = "Ver en el mapa"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvHojaRutaLinea)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(532, 145)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Clientes a Visitar"
        '
        'dgvHojaRutaLinea
        '
        Me.dgvHojaRutaLinea.AllowUserToAddRows = False
        Me.dgvHojaRutaLinea.AllowUserToDeleteRows = False
        Me.dgvHojaRutaLinea.AllowUserToOrderColumns = True
        Me.dgvHojaRutaLinea.AllowUserToResizeRows = False
        Me.dgvHojaRutaLinea.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvHojaRutaLinea.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvHojaRutaLinea.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clienteCol, Me.destinoCol, Me.horarioCol})
        Me.dgvHojaRutaLinea.ContextMenuStrip = Me.cmsClientesAVisitar
        Me.dgvHojaRutaLinea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvHojaRutaLinea.Location = New System.Drawing.Point(3, 16)
        Me.dgvHojaRutaLinea.Name = "dgvHojaRutaLinea"
        Me.dgvHojaRutaLinea.ReadOnly = True
        Me.dgvHojaRutaLinea.RowHeadersVisible = False
        Me.dgvHojaRutaLinea.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHojaRutaLinea.Size = New System.Drawing.Size(526, 126)
        Me.dgvHojaRutaLinea.TabIndex = 1
        '
        'clienteCol
        '
        Me.clienteCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.clienteCol.DataPropertyName = "v_ClienteAyN"
        Me.clienteCol.HeaderText = "Cliente"
        Me.clienteCol.Name = "clienteCol"
        Me.clienteCol.ReadOnly = True
        Me.clienteCol.Width = 64
        '
        'destinoCol
        '
        Me.destinoCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.destinoCol.DataPropertyName = "vDestino"
        Me.destinoCol.HeaderText = "Destino"
        Me.destinoCol.Name = "destinoCol"
        Me.destinoCol.ReadOnly = True
        Me.destinoCol.Width = 68
        '
        'horarioCol
        '
        Me.horarioCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.horarioCol.DataPropertyName = "horario"
        DataGridViewCellStyle2.Format = "t"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.horarioCol.DefaultCellStyle = DataGridViewCellStyle2
        Me.horarioCol.HeaderText = "Horario"
        Me.horarioCol.Name = "horarioCol"
        Me.horarioCol.ReadOnly = True
        Me.horarioCol.Width = 66
        '
        'cmsClientesAVisitar
        '
        Me.cmsClientesAVisitar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAgregarComprobante, Me.btnEliminarVisita})
        Me.cmsClientesAVisitar.Name = "cmsClientesAVisitar"
        Me.cmsClientesAVisitar.Size = New System.Drawing.Size(149, 48)
        '
        'btnAgregarComprobante
        '
        Me.btnAgregarComprobante.Name = "btnAgregarComprobante"
        Me.btnAgregarComprobante.Size = New System.Drawing.Size(148, 22)
        Me.btnAgregarComprobante.Text = "Agregar Visita"
        '
        'btnEliminarVisita
        '
        Me.btnEliminarVisita.Name = "btnEliminarVisita"
        Me.btnEliminarVisita.Size = New System.Drawing.Size(148, 22)
        Me.btnEliminarVisita.Text = "Eliminar Visita"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.GroupBox2)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainer2.Size = New System.Drawing.Size(532, 290)
        Me.SplitContainer2.SplitterDistance = 145
        Me.SplitContainer2.TabIndex = 2
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.dgvClienteSCircuito)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(532, 141)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Clientes Sin Reparto"
        '
        'dgvClienteSCircuito
        '
        Me.dgvClienteSCircuito.AllowUserToAddRows = False
        Me.dgvClienteSCircuito.AllowUserToDeleteRows = False
        Me.dgvClienteSCircuito.AllowUserToOrderColumns = True
        Me.dgvClienteSCircuito.AllowUserToResizeRows = False
        Me.dgvClienteSCircuito.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvClienteSCircuito.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvClienteSCircuito.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colVCliente, Me.colDestino, Me.colZonas, Me.colHorarioCliSinRep, Me.colVModalidad, Me.colVServicios})
        Me.dgvClienteSCircuito.ContextMenuStrip = Me.cmtCliSinRep
        Me.dgvClienteSCircuito.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvClienteSCircuito.Location = New System.Drawing.Point(3, 16)
        Me.dgvClienteSCircuito.Name = "dgvClienteSCircuito"
        Me.dgvClienteSCircuito.ReadOnly = True
        Me.dgvClienteSCircuito.RowHeadersVisible = False
        Me.dgvClienteSCircuito.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvClienteSCircuito.Size = New System.Drawing.Size(526, 122)
        Me.dgvClienteSCircuito.TabIndex = 2
        '
        'cmtCliSinRep
        '
        Me.cmtCliSinRep.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportarToolStripMenuItem})
        Me.cmtCliSinRep.Name = "cmtCliSinRep"
        Me.cmtCliSinRep.Size = New System.Drawing.Size(118, 26)
        '
        'ExportarToolStripMenuItem
        '
        Me.ExportarToolStripMenuItem.Name = "ExportarToolStripMenuItem"
        Me.ExportarToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.ExportarToolStripMenuItem.Text = "Exportar"
        '
        'btnGenerar
        '
        Me.btnGenerar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerar.Location = New System.Drawing.Point(409, 514)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(128, 23)
        Me.btnGenerar.TabIndex = 5
        Me.btnGenerar.Text = "Generar Hoja de Ruta"
        Me.btnGenerar.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(5, 38)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(532, 470)
        Me.SplitContainer1.SplitterDistance = 176
        Me.SplitContainer1.TabIndex = 6
        '
        'btnArmarReparto
        '
        Me.btnArmarReparto.Location = New System.Drawing.Point(215, 9)
        Me.btnArmarReparto.Name = "btnArmarReparto"
        Me.btnArmarReparto.Size = New System.Drawing.Size(120, 23)
        Me.btnArmarReparto.TabIndex = 2
        Me.btnArmarReparto.Text = "Armar Hoja de Ruta"
        Me.btnArmarReparto.UseVisualStyleBackColor = True
        Me.btnArmarReparto.Visible = False
        '
        'colVCliente
        '
        Me.colVCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colVCliente.DataPropertyName = "vCliente"
        Me.colVCliente.HeaderText = "Cliente"
        Me.colVCliente.Name = "colVCliente"
        Me.colVCliente.ReadOnly = True
        Me.colVCliente.Width = 64
        '
        'colDestino
        '
        Me.colDestino.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colDestino.DataPropertyName = "vDireccion"
        Me.colDestino.HeaderText = "Destino"
        Me.colDestino.Name = "colDestino"
        Me.colDestino.ReadOnly = True
        Me.colDestino.Width = 68
        '
        'colZonas
        '
        Me.colZonas.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colZonas.DataPropertyName = "vZonas"
        Me.colZonas.HeaderText = "Zona"
        Me.colZonas.Name = "colZonas"
        Me.colZonas.ReadOnly = True
        Me.colZonas.Width = 57
        '
        'colHorarioCliSinRep
        '
        Me.colHorarioCliSinRep.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colHorarioCliSinRep.DataPropertyName = "horario"
        DataGridViewCellStyle3.Format = "t"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colHorarioCliSinRep.DefaultCellStyle = DataGridViewCellStyle3
        Me.colHorarioCliSinRep.HeaderText = "Horario"
        Me.colHorarioCliSinRep.Name = "colHorarioCliSinRep"
        Me.colHorarioCliSinRep.ReadOnly = True
        Me.colHorarioCliSinRep.Width = 66
        '
        'colVModalidad
        '
        Me.colVModalidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colVModalidad.DataPropertyName = "vModalidad"
        Me.colVModalidad.HeaderText = "Modalidad"
        Me.colVModalidad.Name = "colVModalidad"
        Me.colVModalidad.ReadOnly = True
        Me.colVModalidad.Width = 81
        '
        'colVServicios
        '
        Me.colVServicios.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colVServicios.DataPropertyName = "vServicios"
        DataGridViewCellStyle4.Format = "t"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.colVServicios.DefaultCellStyle = DataGridViewCellStyle4
        Me.colVServicios.HeaderText = "Servicios"
        Me.colVServicios.Name = "colVServicios"
        Me.colVServicios.ReadOnly = True
        Me.colVServicios.Width = 75
        '
        'FrmHojaRuta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(545, 545)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.btnGenerar)
        Me.Controls.Add(Me.btnArmarReparto)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtpHojaRuta)
        Me.Name = "FrmHojaRuta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Hoja de Ruta"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvhojaRuta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmtHojaRuta.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvHojaRutaLinea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsClientesAVisitar.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgvClienteSCircuito, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmtCliSinRep.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtpHojaRuta As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvhojaRuta As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvHojaRutaLinea As System.Windows.Forms.DataGridView
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
    Friend WithEvents cmsClientesAVisitar As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnAgregarComprobante As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEliminarVisita As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmtHojaRuta As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents VerEnElMapaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents clienteCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents destinoCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents horarioCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnArmarReparto As System.Windows.Forms.Button
    Friend WithEvents nroCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fechahoraCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents vehiculoCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCantClientes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvClienteSCircuito As System.Windows.Forms.DataGridView
    Friend WithEvents cmtCliSinRep As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExportarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colVCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDestino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZonas As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHorarioCliSinRep As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVModalidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVServicios As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
