<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEquipo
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
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.spcTodo = New System.Windows.Forms.SplitContainer()
        Me.lklHistorico = New System.Windows.Forms.LinkLabel()
        Me.lklRetornoEquipo = New System.Windows.Forms.LinkLabel()
        Me.lklEstado = New System.Windows.Forms.LinkLabel()
        Me.tsBuscar = New System.Windows.Forms.ToolStrip()
        Me.lblBuscar = New System.Windows.Forms.ToolStripLabel()
        Me.txtbuscar = New System.Windows.Forms.ToolStripTextBox()
        Me.btnBuscar = New System.Windows.Forms.ToolStripButton()
        Me.dgvEquipo = New System.Windows.Forms.DataGridView()
        Me.colId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCodigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCapacidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colModelo_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.spcAbajo = New System.Windows.Forms.SplitContainer()
        Me.gbxEquipo = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCapacidad = New System.Windows.Forms.TextBox()
        Me.cbxMarca = New System.Windows.Forms.ComboBox()
        Me.lblMarca = New System.Windows.Forms.Label()
        Me.cbxModelo = New System.Windows.Forms.ComboBox()
        Me.lblcodigo = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.lbldescripcion = New System.Windows.Forms.Label()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.lblmodelo = New System.Windows.Forms.Label()
        Me.lblSeleccion = New System.Windows.Forms.Label()
        Me.btnCancelarSel = New System.Windows.Forms.Button()
        Me.btnAceptarSel = New System.Windows.Forms.Button()
        Me.tsEquipo = New System.Windows.Forms.ToolStrip()
        Me.btnNuevo = New System.Windows.Forms.ToolStripButton()
        Me.btnModificar = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.spcTodo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcTodo.Panel1.SuspendLayout()
        Me.spcTodo.Panel2.SuspendLayout()
        Me.spcTodo.SuspendLayout()
        Me.tsBuscar.SuspendLayout()
        CType(Me.dgvEquipo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spcAbajo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcAbajo.Panel1.SuspendLayout()
        Me.spcAbajo.Panel2.SuspendLayout()
        Me.spcAbajo.SuspendLayout()
        Me.gbxEquipo.SuspendLayout()
        Me.tsEquipo.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'spcTodo
        '
        Me.spcTodo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcTodo.Location = New System.Drawing.Point(0, 0)
        Me.spcTodo.Name = "spcTodo"
        Me.spcTodo.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcTodo.Panel1
        '
        Me.spcTodo.Panel1.Controls.Add(Me.lklHistorico)
        Me.spcTodo.Panel1.Controls.Add(Me.lklRetornoEquipo)
        Me.spcTodo.Panel1.Controls.Add(Me.lklEstado)
        Me.spcTodo.Panel1.Controls.Add(Me.tsBuscar)
        Me.spcTodo.Panel1.Controls.Add(Me.dgvEquipo)
        '
        'spcTodo.Panel2
        '
        Me.spcTodo.Panel2.Controls.Add(Me.spcAbajo)
        Me.spcTodo.Panel2.Controls.Add(Me.tsEquipo)
        Me.spcTodo.Size = New System.Drawing.Size(620, 491)
        Me.spcTodo.SplitterDistance = 265
        Me.spcTodo.SplitterWidth = 8
        Me.spcTodo.TabIndex = 0
        '
        'lklHistorico
        '
        Me.lklHistorico.AutoSize = True
        Me.lklHistorico.Location = New System.Drawing.Point(119, 35)
        Me.lklHistorico.Name = "lklHistorico"
        Me.lklHistorico.Size = New System.Drawing.Size(63, 17)
        Me.lklHistorico.TabIndex = 10
        Me.lklHistorico.TabStop = True
        Me.lklHistorico.Text = "Histórico"
        '
        'lklRetornoEquipo
        '
        Me.lklRetornoEquipo.AutoSize = True
        Me.lklRetornoEquipo.Enabled = False
        Me.lklRetornoEquipo.Location = New System.Drawing.Point(12, 35)
        Me.lklRetornoEquipo.Name = "lklRetornoEquipo"
        Me.lklRetornoEquipo.Size = New System.Drawing.Size(107, 17)
        Me.lklRetornoEquipo.TabIndex = 9
        Me.lklRetornoEquipo.TabStop = True
        Me.lklRetornoEquipo.Text = "Retorno Equipo"
        '
        'lklEstado
        '
        Me.lklEstado.AutoSize = True
        Me.lklEstado.Location = New System.Drawing.Point(194, 35)
        Me.lklEstado.Name = "lklEstado"
        Me.lklEstado.Size = New System.Drawing.Size(89, 17)
        Me.lklEstado.TabIndex = 8
        Me.lklEstado.TabStop = True
        Me.lklEstado.Text = "Ver Inactivos"
        '
        'tsBuscar
        '
        Me.tsBuscar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsBuscar.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsBuscar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblBuscar, Me.txtbuscar, Me.btnBuscar})
        Me.tsBuscar.Location = New System.Drawing.Point(0, 0)
        Me.tsBuscar.Name = "tsBuscar"
        Me.tsBuscar.Size = New System.Drawing.Size(620, 31)
        Me.tsBuscar.TabIndex = 1
        '
        'lblBuscar
        '
        Me.lblBuscar.Name = "lblBuscar"
        Me.lblBuscar.Size = New System.Drawing.Size(55, 28)
        Me.lblBuscar.Text = "Buscar:"
        '
        'txtbuscar
        '
        Me.txtbuscar.AutoSize = False
        Me.txtbuscar.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtbuscar.Name = "txtbuscar"
        Me.txtbuscar.Size = New System.Drawing.Size(350, 23)
        '
        'btnBuscar
        '
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(29, 28)
        '
        'dgvEquipo
        '
        Me.dgvEquipo.AllowUserToAddRows = False
        Me.dgvEquipo.AllowUserToDeleteRows = False
        Me.dgvEquipo.AllowUserToResizeRows = False
        Me.dgvEquipo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvEquipo.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvEquipo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvEquipo.ColumnHeadersHeight = 29
        Me.dgvEquipo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colId, Me.colCodigo, Me.colCapacidad, Me.colDescripcion, Me.colModelo_id})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvEquipo.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvEquipo.Location = New System.Drawing.Point(9, 64)
        Me.dgvEquipo.MultiSelect = False
        Me.dgvEquipo.Name = "dgvEquipo"
        Me.dgvEquipo.ReadOnly = True
        Me.dgvEquipo.RowHeadersVisible = False
        Me.dgvEquipo.RowHeadersWidth = 51
        Me.dgvEquipo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEquipo.Size = New System.Drawing.Size(608, 197)
        Me.dgvEquipo.TabIndex = 5
        '
        'colId
        '
        Me.colId.DataPropertyName = "id"
        Me.colId.HeaderText = "Id"
        Me.colId.MinimumWidth = 6
        Me.colId.Name = "colId"
        Me.colId.ReadOnly = True
        Me.colId.Visible = False
        Me.colId.Width = 125
        '
        'colCodigo
        '
        Me.colCodigo.DataPropertyName = "codigo"
        Me.colCodigo.HeaderText = "Código"
        Me.colCodigo.MinimumWidth = 6
        Me.colCodigo.Name = "colCodigo"
        Me.colCodigo.ReadOnly = True
        Me.colCodigo.Width = 125
        '
        'colCapacidad
        '
        Me.colCapacidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colCapacidad.DataPropertyName = "capacidad"
        Me.colCapacidad.HeaderText = "Capacidad"
        Me.colCapacidad.MinimumWidth = 6
        Me.colCapacidad.Name = "colCapacidad"
        Me.colCapacidad.ReadOnly = True
        Me.colCapacidad.Width = 104
        '
        'colDescripcion
        '
        Me.colDescripcion.DataPropertyName = "descripcion"
        Me.colDescripcion.HeaderText = "Descripción"
        Me.colDescripcion.MinimumWidth = 6
        Me.colDescripcion.Name = "colDescripcion"
        Me.colDescripcion.ReadOnly = True
        Me.colDescripcion.Width = 250
        '
        'colModelo_id
        '
        Me.colModelo_id.DataPropertyName = "vDescripcionModelo"
        Me.colModelo_id.HeaderText = "Modelo"
        Me.colModelo_id.MinimumWidth = 6
        Me.colModelo_id.Name = "colModelo_id"
        Me.colModelo_id.ReadOnly = True
        Me.colModelo_id.Width = 210
        '
        'spcAbajo
        '
        Me.spcAbajo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcAbajo.Location = New System.Drawing.Point(0, 25)
        Me.spcAbajo.Name = "spcAbajo"
        Me.spcAbajo.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcAbajo.Panel1
        '
        Me.spcAbajo.Panel1.Controls.Add(Me.gbxEquipo)
        '
        'spcAbajo.Panel2
        '
        Me.spcAbajo.Panel2.Controls.Add(Me.lblSeleccion)
        Me.spcAbajo.Panel2.Controls.Add(Me.btnCancelarSel)
        Me.spcAbajo.Panel2.Controls.Add(Me.btnAceptarSel)
        Me.spcAbajo.Size = New System.Drawing.Size(620, 193)
        Me.spcAbajo.SplitterDistance = 127
        Me.spcAbajo.TabIndex = 7
        '
        'gbxEquipo
        '
        Me.gbxEquipo.Controls.Add(Me.Label1)
        Me.gbxEquipo.Controls.Add(Me.txtCapacidad)
        Me.gbxEquipo.Controls.Add(Me.cbxMarca)
        Me.gbxEquipo.Controls.Add(Me.lblMarca)
        Me.gbxEquipo.Controls.Add(Me.cbxModelo)
        Me.gbxEquipo.Controls.Add(Me.lblcodigo)
        Me.gbxEquipo.Controls.Add(Me.txtCodigo)
        Me.gbxEquipo.Controls.Add(Me.lbldescripcion)
        Me.gbxEquipo.Controls.Add(Me.txtDescripcion)
        Me.gbxEquipo.Controls.Add(Me.lblmodelo)
        Me.gbxEquipo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxEquipo.Location = New System.Drawing.Point(0, 0)
        Me.gbxEquipo.Name = "gbxEquipo"
        Me.gbxEquipo.Size = New System.Drawing.Size(620, 127)
        Me.gbxEquipo.TabIndex = 7
        Me.gbxEquipo.TabStop = False
        Me.gbxEquipo.Text = "Equipo"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(251, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 23)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Capacidad:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCapacidad
        '
        Me.txtCapacidad.Location = New System.Drawing.Point(321, 33)
        Me.txtCapacidad.Name = "txtCapacidad"
        Me.txtCapacidad.Size = New System.Drawing.Size(172, 22)
        Me.txtCapacidad.TabIndex = 1
        '
        'cbxMarca
        '
        Me.cbxMarca.FormattingEnabled = True
        Me.cbxMarca.Location = New System.Drawing.Point(79, 102)
        Me.cbxMarca.Name = "cbxMarca"
        Me.cbxMarca.Size = New System.Drawing.Size(215, 24)
        Me.cbxMarca.TabIndex = 3
        '
        'lblMarca
        '
        Me.lblMarca.Location = New System.Drawing.Point(9, 100)
        Me.lblMarca.Name = "lblMarca"
        Me.lblMarca.Size = New System.Drawing.Size(64, 23)
        Me.lblMarca.TabIndex = 16
        Me.lblMarca.Text = "Marca:"
        Me.lblMarca.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxModelo
        '
        Me.cbxModelo.FormattingEnabled = True
        Me.cbxModelo.Location = New System.Drawing.Point(368, 102)
        Me.cbxModelo.Name = "cbxModelo"
        Me.cbxModelo.Size = New System.Drawing.Size(215, 24)
        Me.cbxModelo.TabIndex = 4
        '
        'lblcodigo
        '
        Me.lblcodigo.Location = New System.Drawing.Point(9, 31)
        Me.lblcodigo.Name = "lblcodigo"
        Me.lblcodigo.Size = New System.Drawing.Size(68, 23)
        Me.lblcodigo.TabIndex = 10
        Me.lblcodigo.Text = "Código:"
        Me.lblcodigo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(79, 33)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(172, 22)
        Me.txtCodigo.TabIndex = 0
        '
        'lbldescripcion
        '
        Me.lbldescripcion.Location = New System.Drawing.Point(6, 67)
        Me.lbldescripcion.Name = "lbldescripcion"
        Me.lbldescripcion.Size = New System.Drawing.Size(71, 23)
        Me.lbldescripcion.TabIndex = 12
        Me.lbldescripcion.Text = "Descripción:"
        Me.lbldescripcion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(79, 67)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(504, 22)
        Me.txtDescripcion.TabIndex = 2
        '
        'lblmodelo
        '
        Me.lblmodelo.Location = New System.Drawing.Point(297, 100)
        Me.lblmodelo.Name = "lblmodelo"
        Me.lblmodelo.Size = New System.Drawing.Size(65, 23)
        Me.lblmodelo.TabIndex = 14
        Me.lblmodelo.Text = "Modelo:"
        Me.lblmodelo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSeleccion
        '
        Me.lblSeleccion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSeleccion.AutoEllipsis = True
        Me.lblSeleccion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeleccion.Location = New System.Drawing.Point(6, 28)
        Me.lblSeleccion.Name = "lblSeleccion"
        Me.lblSeleccion.Size = New System.Drawing.Size(377, 13)
        Me.lblSeleccion.TabIndex = 4
        Me.lblSeleccion.Text = "(Seleccione un equipo...)"
        '
        'btnCancelarSel
        '
        Me.btnCancelarSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelarSel.Location = New System.Drawing.Point(499, 23)
        Me.btnCancelarSel.Name = "btnCancelarSel"
        Me.btnCancelarSel.Size = New System.Drawing.Size(84, 23)
        Me.btnCancelarSel.TabIndex = 1
        Me.btnCancelarSel.Text = "&Cancelar"
        Me.btnCancelarSel.UseVisualStyleBackColor = True
        '
        'btnAceptarSel
        '
        Me.btnAceptarSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptarSel.Location = New System.Drawing.Point(408, 23)
        Me.btnAceptarSel.Name = "btnAceptarSel"
        Me.btnAceptarSel.Size = New System.Drawing.Size(85, 23)
        Me.btnAceptarSel.TabIndex = 0
        Me.btnAceptarSel.Text = "&Aceptar"
        Me.btnAceptarSel.UseVisualStyleBackColor = True
        '
        'tsEquipo
        '
        Me.tsEquipo.AutoSize = False
        Me.tsEquipo.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsEquipo.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsEquipo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNuevo, Me.btnModificar, Me.btnEliminar, Me.btnGuardar, Me.btnCancelar})
        Me.tsEquipo.Location = New System.Drawing.Point(0, 0)
        Me.tsEquipo.Name = "tsEquipo"
        Me.tsEquipo.Size = New System.Drawing.Size(620, 25)
        Me.tsEquipo.TabIndex = 6
        '
        'btnNuevo
        '
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(56, 22)
        Me.btnNuevo.Text = "Nuevo"
        Me.btnNuevo.ToolTipText = "Nuevo"
        '
        'btnModificar
        '
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(77, 22)
        Me.btnModificar.Text = "Modificar"
        Me.btnModificar.ToolTipText = "Modificar"
        '
        'btnEliminar
        '
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(91, 22)
        Me.btnEliminar.Text = "Dar de Baja"
        Me.btnEliminar.ToolTipText = "Eliminar"
        '
        'btnGuardar
        '
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(66, 22)
        Me.btnGuardar.Text = "Guardar"
        Me.btnGuardar.ToolTipText = "Guardar"
        '
        'btnCancelar
        '
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(70, 22)
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.ToolTipText = "Cancelar"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'FrmEquipo
        '
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.ClientSize = New System.Drawing.Size(620, 491)
        Me.Controls.Add(Me.spcTodo)
        Me.MinimumSize = New System.Drawing.Size(636, 530)
        Me.Name = "FrmEquipo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Administrar Equipo"
        Me.spcTodo.Panel1.ResumeLayout(False)
        Me.spcTodo.Panel1.PerformLayout()
        Me.spcTodo.Panel2.ResumeLayout(False)
        CType(Me.spcTodo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcTodo.ResumeLayout(False)
        Me.tsBuscar.ResumeLayout(False)
        Me.tsBuscar.PerformLayout()
        CType(Me.dgvEquipo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcAbajo.Panel1.ResumeLayout(False)
        Me.spcAbajo.Panel2.ResumeLayout(False)
        CType(Me.spcAbajo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcAbajo.ResumeLayout(False)
        Me.gbxEquipo.ResumeLayout(False)
        Me.gbxEquipo.PerformLayout()
        Me.tsEquipo.ResumeLayout(False)
        Me.tsEquipo.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents spcTodo As System.Windows.Forms.SplitContainer
    Friend WithEvents tsBuscar As System.Windows.Forms.ToolStrip
    Friend WithEvents lblBuscar As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtbuscar As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btnBuscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsEquipo As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNuevo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnModificar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGuardar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents gbxEquipo As System.Windows.Forms.GroupBox
    Friend WithEvents lblcodigo As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents lbldescripcion As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents lblmodelo As System.Windows.Forms.Label
    Friend WithEvents cbxModelo As System.Windows.Forms.ComboBox
    Friend WithEvents lklHistorico As System.Windows.Forms.LinkLabel
    Friend WithEvents lklEstado As System.Windows.Forms.LinkLabel
    Friend WithEvents lblMarca As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents cbxMarca As System.Windows.Forms.ComboBox
    Friend WithEvents spcAbajo As System.Windows.Forms.SplitContainer
    Friend WithEvents lblSeleccion As System.Windows.Forms.Label
    Friend WithEvents btnCancelarSel As System.Windows.Forms.Button
    Friend WithEvents btnAceptarSel As System.Windows.Forms.Button
    Protected Friend WithEvents dgvEquipo As System.Windows.Forms.DataGridView
    Protected Friend WithEvents lklRetornoEquipo As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCapacidad As System.Windows.Forms.TextBox
    Friend WithEvents colId As DataGridViewTextBoxColumn
    Friend WithEvents colCodigo As DataGridViewTextBoxColumn
    Friend WithEvents colCapacidad As DataGridViewTextBoxColumn
    Friend WithEvents colDescripcion As DataGridViewTextBoxColumn
    Friend WithEvents colModelo_id As DataGridViewTextBoxColumn
End Class
