<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAgendaRuta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAgendaRuta))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.btoNuevo = New System.Windows.Forms.ToolStripButton()
        Me.btoModificar = New System.Windows.Forms.ToolStripButton()
        Me.btoEliminar = New System.Windows.Forms.ToolStripButton()
        Me.btoGuardar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.txtAgendaBusqueda = New System.Windows.Forms.ToolStripTextBox()
        Me.btoBuscar = New System.Windows.Forms.ToolStripButton()
        Me.dgvAgendaRuta = New System.Windows.Forms.DataGridView()
        Me.dgvDiasCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvHoraCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvInicioCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvFinCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvVehiculoCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.nudHora = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkLstDias = New System.Windows.Forms.CheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbxVechiculos = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpInicio = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgvAgendaZonaLinea = New System.Windows.Forms.DataGridView()
        Me.dgvZonaCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colorCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColHorario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmtAgendaLinea = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AgregarZonaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModificarHoraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgvAgendaRuta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudHora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAgendaZonaLinea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmtAgendaLinea.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvAgendaRuta)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(639, 564)
        Me.SplitContainer1.SplitterDistance = 344
        Me.SplitContainer1.TabIndex = 0
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btoNuevo, Me.btoModificar, Me.btoEliminar, Me.btoGuardar, Me.btnCancelar})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 319)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(639, 25)
        Me.ToolStrip2.TabIndex = 2
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'btoNuevo
        '
        Me.btoNuevo.Image = CType(resources.GetObject("btoNuevo.Image"), System.Drawing.Image)
        Me.btoNuevo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btoNuevo.Name = "btoNuevo"
        Me.btoNuevo.Size = New System.Drawing.Size(62, 22)
        Me.btoNuevo.Text = "&Nuevo"
        '
        'btoModificar
        '
        Me.btoModificar.Image = CType(resources.GetObject("btoModificar.Image"), System.Drawing.Image)
        Me.btoModificar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btoModificar.Name = "btoModificar"
        Me.btoModificar.Size = New System.Drawing.Size(78, 22)
        Me.btoModificar.Text = "&Modificar"
        '
        'btoEliminar
        '
        Me.btoEliminar.Image = CType(resources.GetObject("btoEliminar.Image"), System.Drawing.Image)
        Me.btoEliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btoEliminar.Name = "btoEliminar"
        Me.btoEliminar.Size = New System.Drawing.Size(70, 22)
        Me.btoEliminar.Text = "&Eliminar"
        '
        'btoGuardar
        '
        Me.btoGuardar.Image = CType(resources.GetObject("btoGuardar.Image"), System.Drawing.Image)
        Me.btoGuardar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btoGuardar.Name = "btoGuardar"
        Me.btoGuardar.Size = New System.Drawing.Size(69, 22)
        Me.btoGuardar.Text = "&Guardar"
        '
        'btnCancelar
        '
        Me.btnCancelar.ForeColor = System.Drawing.Color.Black
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(73, 22)
        Me.btnCancelar.Text = "Cancelar"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.txtAgendaBusqueda, Me.btoBuscar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(639, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(48, 22)
        Me.ToolStripLabel1.Text = "Agenda"
        '
        'txtAgendaBusqueda
        '
        Me.txtAgendaBusqueda.Name = "txtAgendaBusqueda"
        Me.txtAgendaBusqueda.Size = New System.Drawing.Size(200, 25)
        '
        'btoBuscar
        '
        Me.btoBuscar.Image = CType(resources.GetObject("btoBuscar.Image"), System.Drawing.Image)
        Me.btoBuscar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btoBuscar.Name = "btoBuscar"
        Me.btoBuscar.Size = New System.Drawing.Size(62, 22)
        Me.btoBuscar.Text = "Buscar"
        '
        'dgvAgendaRuta
        '
        Me.dgvAgendaRuta.AllowUserToAddRows = False
        Me.dgvAgendaRuta.AllowUserToDeleteRows = False
        Me.dgvAgendaRuta.AllowUserToOrderColumns = True
        Me.dgvAgendaRuta.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAgendaRuta.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvAgendaRuta.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAgendaRuta.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvDiasCol, Me.dgvHoraCol, Me.dgvInicioCol, Me.dgvFinCol, Me.dgvVehiculoCol})
        Me.dgvAgendaRuta.Location = New System.Drawing.Point(6, 28)
        Me.dgvAgendaRuta.Name = "dgvAgendaRuta"
        Me.dgvAgendaRuta.ReadOnly = True
        Me.dgvAgendaRuta.RowHeadersVisible = False
        Me.dgvAgendaRuta.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAgendaRuta.Size = New System.Drawing.Size(633, 288)
        Me.dgvAgendaRuta.TabIndex = 1
        '
        'dgvDiasCol
        '
        Me.dgvDiasCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvDiasCol.DataPropertyName = "dias"
        Me.dgvDiasCol.HeaderText = "Dias"
        Me.dgvDiasCol.Name = "dgvDiasCol"
        Me.dgvDiasCol.ReadOnly = True
        Me.dgvDiasCol.Width = 53
        '
        'dgvHoraCol
        '
        Me.dgvHoraCol.DataPropertyName = "hora"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.dgvHoraCol.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvHoraCol.HeaderText = "Hora"
        Me.dgvHoraCol.Name = "dgvHoraCol"
        Me.dgvHoraCol.ReadOnly = True
        '
        'dgvInicioCol
        '
        Me.dgvInicioCol.DataPropertyName = "inicio"
        Me.dgvInicioCol.HeaderText = "Inicio"
        Me.dgvInicioCol.Name = "dgvInicioCol"
        Me.dgvInicioCol.ReadOnly = True
        '
        'dgvFinCol
        '
        Me.dgvFinCol.DataPropertyName = "fin"
        Me.dgvFinCol.HeaderText = "Fin"
        Me.dgvFinCol.Name = "dgvFinCol"
        Me.dgvFinCol.ReadOnly = True
        '
        'dgvVehiculoCol
        '
        Me.dgvVehiculoCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvVehiculoCol.DataPropertyName = "vVehiculo"
        Me.dgvVehiculoCol.HeaderText = "Vehiculo"
        Me.dgvVehiculoCol.Name = "dgvVehiculoCol"
        Me.dgvVehiculoCol.ReadOnly = True
        Me.dgvVehiculoCol.Width = 73
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cbxVechiculos)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer2.Panel1.Controls.Add(Me.dtpInicio)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.dgvAgendaZonaLinea)
        Me.SplitContainer2.Size = New System.Drawing.Size(639, 216)
        Me.SplitContainer2.SplitterDistance = 295
        Me.SplitContainer2.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtCodigo)
        Me.GroupBox1.Controls.Add(Me.nudHora)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.chkLstDias)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(261, 131)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Dias:"
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(92, 15)
        Me.txtCodigo.MaxLength = 20
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(152, 20)
        Me.txtCodigo.TabIndex = 0
        '
        'nudHora
        '
        Me.nudHora.Location = New System.Drawing.Point(186, 103)
        Me.nudHora.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.nudHora.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudHora.Name = "nudHora"
        Me.nudHora.Size = New System.Drawing.Size(58, 20)
        Me.nudHora.TabIndex = 2
        Me.nudHora.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 109)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Hora Generacion:"
        '
        'chkLstDias
        '
        Me.chkLstDias.CheckOnClick = True
        Me.chkLstDias.FormattingEnabled = True
        Me.chkLstDias.Items.AddRange(New Object() {"LUNES", "MARTES", "MIÉRCOLES", "JUEVES", "VIERNES", "SÁBADO", "DOMINGO"})
        Me.chkLstDias.Location = New System.Drawing.Point(92, 48)
        Me.chkLstDias.Name = "chkLstDias"
        Me.chkLstDias.Size = New System.Drawing.Size(152, 49)
        Me.chkLstDias.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Codigo:"
        '
        'cbxVechiculos
        '
        Me.cbxVechiculos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxVechiculos.DropDownWidth = 250
        Me.cbxVechiculos.FormattingEnabled = True
        Me.cbxVechiculos.Location = New System.Drawing.Point(106, 171)
        Me.cbxVechiculos.Name = "cbxVechiculos"
        Me.cbxVechiculos.Size = New System.Drawing.Size(152, 21)
        Me.cbxVechiculos.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 174)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Vehiculo:"
        '
        'dtpInicio
        '
        Me.dtpInicio.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInicio.Location = New System.Drawing.Point(148, 146)
        Me.dtpInicio.Name = "dtpInicio"
        Me.dtpInicio.Size = New System.Drawing.Size(110, 20)
        Me.dtpInicio.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 150)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Iniciar:"
        '
        'dgvAgendaZonaLinea
        '
        Me.dgvAgendaZonaLinea.AllowUserToAddRows = False
        Me.dgvAgendaZonaLinea.AllowUserToDeleteRows = False
        Me.dgvAgendaZonaLinea.AllowUserToOrderColumns = True
        Me.dgvAgendaZonaLinea.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvAgendaZonaLinea.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAgendaZonaLinea.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvZonaCol, Me.colorCol, Me.ColHorario})
        Me.dgvAgendaZonaLinea.ContextMenuStrip = Me.cmtAgendaLinea
        Me.dgvAgendaZonaLinea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ErrorProvider1.SetIconAlignment(Me.dgvAgendaZonaLinea, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Me.dgvAgendaZonaLinea.Location = New System.Drawing.Point(0, 0)
        Me.dgvAgendaZonaLinea.Name = "dgvAgendaZonaLinea"
        Me.dgvAgendaZonaLinea.ReadOnly = True
        Me.dgvAgendaZonaLinea.RowHeadersVisible = False
        Me.dgvAgendaZonaLinea.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAgendaZonaLinea.Size = New System.Drawing.Size(340, 216)
        Me.dgvAgendaZonaLinea.TabIndex = 0
        '
        'dgvZonaCol
        '
        Me.dgvZonaCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgvZonaCol.DataPropertyName = "vZonaNombre"
        Me.dgvZonaCol.HeaderText = "Zona"
        Me.dgvZonaCol.Name = "dgvZonaCol"
        Me.dgvZonaCol.ReadOnly = True
        '
        'colorCol
        '
        Me.colorCol.DataPropertyName = "vZonaColor"
        Me.colorCol.HeaderText = "Color"
        Me.colorCol.Name = "colorCol"
        Me.colorCol.ReadOnly = True
        '
        'ColHorario
        '
        Me.ColHorario.DataPropertyName = "horario"
        DataGridViewCellStyle2.Format = "t"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.ColHorario.DefaultCellStyle = DataGridViewCellStyle2
        Me.ColHorario.HeaderText = "Horario"
        Me.ColHorario.Name = "ColHorario"
        Me.ColHorario.ReadOnly = True
        '
        'cmtAgendaLinea
        '
        Me.cmtAgendaLinea.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgregarZonaToolStripMenuItem, Me.ModificarHoraToolStripMenuItem, Me.EliminarToolStripMenuItem})
        Me.cmtAgendaLinea.Name = "cmtAgendaLinea"
        Me.cmtAgendaLinea.Size = New System.Drawing.Size(155, 70)
        '
        'AgregarZonaToolStripMenuItem
        '
        Me.AgregarZonaToolStripMenuItem.Name = "AgregarZonaToolStripMenuItem"
        Me.AgregarZonaToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.AgregarZonaToolStripMenuItem.Text = "Agregar Zona"
        '
        'ModificarHoraToolStripMenuItem
        '
        Me.ModificarHoraToolStripMenuItem.Name = "ModificarHoraToolStripMenuItem"
        Me.ModificarHoraToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.ModificarHoraToolStripMenuItem.Text = "Modificar Hora"
        '
        'EliminarToolStripMenuItem
        '
        Me.EliminarToolStripMenuItem.Name = "EliminarToolStripMenuItem"
        Me.EliminarToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.EliminarToolStripMenuItem.Text = "Eliminar"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'FrmAgendaRuta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.ClientSize = New System.Drawing.Size(639, 564)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FrmAgendaRuta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Agenda de Ruta"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgvAgendaRuta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudHora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAgendaZonaLinea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmtAgendaLinea.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents dgvAgendaRuta As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvAgendaZonaLinea As System.Windows.Forms.DataGridView
    Friend WithEvents btoNuevo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btoModificar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btoGuardar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btoEliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtAgendaBusqueda As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btoBuscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbxVechiculos As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpInicio As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkLstDias As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmtAgendaLinea As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EliminarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgregarZonaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents nudHora As System.Windows.Forms.NumericUpDown
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvZonaCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colorCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColHorario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvDiasCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvHoraCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvInicioCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvFinCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvVehiculoCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ModificarHoraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
