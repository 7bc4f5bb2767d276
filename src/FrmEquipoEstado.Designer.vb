<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEquipoEstado
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.spcTodo = New System.Windows.Forms.SplitContainer()
        Me.dgvEquipoEstado = New System.Windows.Forms.DataGridView()
        Me.colFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblHasta = New System.Windows.Forms.Label()
        Me.lblDesde = New System.Windows.Forms.Label()
        Me.dtpHasta = New System.Windows.Forms.DateTimePicker()
        Me.dtpDesde = New System.Windows.Forms.DateTimePicker()
        Me.lblEquipo = New System.Windows.Forms.Label()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.lblProximoServicio = New System.Windows.Forms.Label()
        Me.dtpProximoServicio = New System.Windows.Forms.DateTimePicker()
        Me.flpCampos = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblObservaciones = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.pbxEquipo = New System.Windows.Forms.PictureBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.spcTodo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcTodo.Panel1.SuspendLayout()
        Me.spcTodo.Panel2.SuspendLayout()
        Me.spcTodo.SuspendLayout()
        CType(Me.dgvEquipoEstado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxEquipo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'spcTodo
        '
        Me.spcTodo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcTodo.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcTodo.IsSplitterFixed = True
        Me.spcTodo.Location = New System.Drawing.Point(0, 0)
        Me.spcTodo.Name = "spcTodo"
        Me.spcTodo.Panel1.Controls.Add(Me.dgvEquipoEstado)
        Me.spcTodo.Panel1.Controls.Add(Me.lblHasta)
        Me.spcTodo.Panel1.Controls.Add(Me.lblDesde)
        Me.spcTodo.Panel1.Controls.Add(Me.dtpHasta)
        Me.spcTodo.Panel1.Controls.Add(Me.dtpDesde)
        Me.spcTodo.Panel2.Controls.Add(Me.lblEquipo)
        Me.spcTodo.Panel2.Controls.Add(Me.lblFecha)
        Me.spcTodo.Panel2.Controls.Add(Me.lblProximoServicio)
        Me.spcTodo.Panel2.Controls.Add(Me.dtpProximoServicio)
        Me.spcTodo.Panel2.Controls.Add(Me.flpCampos)
        Me.spcTodo.Panel2.Controls.Add(Me.lblObservaciones)
        Me.spcTodo.Panel2.Controls.Add(Me.txtObservaciones)
        Me.spcTodo.Panel2.Controls.Add(Me.pbxEquipo)
        Me.spcTodo.Panel2.Controls.Add(Me.btnAceptar)
        Me.spcTodo.Panel2.Controls.Add(Me.btnCancelar)
        Me.spcTodo.Size = New System.Drawing.Size(700, 420)
        Me.spcTodo.SplitterDistance = 180
        Me.spcTodo.SplitterWidth = 8
        Me.spcTodo.TabIndex = 0
        '
        'dgvEquipoEstado
        '
        Me.dgvEquipoEstado.AllowUserToAddRows = False
        Me.dgvEquipoEstado.AllowUserToDeleteRows = False
        Me.dgvEquipoEstado.AllowUserToResizeRows = False
        Me.dgvEquipoEstado.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvEquipoEstado.AutoGenerateColumns = False
        Me.dgvEquipoEstado.ColumnHeadersVisible = False
        Me.dgvEquipoEstado.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFecha})
        Me.dgvEquipoEstado.Location = New System.Drawing.Point(11, 117)
        Me.dgvEquipoEstado.MultiSelect = False
        Me.dgvEquipoEstado.Name = "dgvEquipoEstado"
        Me.dgvEquipoEstado.ReadOnly = True
        Me.dgvEquipoEstado.RowHeadersVisible = False
        Me.dgvEquipoEstado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEquipoEstado.Size = New System.Drawing.Size(159, 295)
        Me.dgvEquipoEstado.TabIndex = 2
        '
        'colFecha
        '
        Me.colFecha.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFecha.DataPropertyName = "fechahora"
        DataGridViewCellStyle1.Format = "g"
        Me.colFecha.DefaultCellStyle = DataGridViewCellStyle1
        Me.colFecha.HeaderText = "Fecha"
        Me.colFecha.Name = "colFecha"
        Me.colFecha.ReadOnly = True
        '
        'lblDesde
        '
        Me.lblDesde.AutoSize = True
        Me.lblDesde.Location = New System.Drawing.Point(20, 23)
        Me.lblDesde.Name = "lblDesde"
        Me.lblDesde.Text = "Desde:"
        '
        'dtpDesde
        '
        Me.dtpDesde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDesde.Location = New System.Drawing.Point(19, 42)
        Me.dtpDesde.Name = "dtpDesde"
        Me.dtpDesde.Size = New System.Drawing.Size(112, 20)
        Me.dtpDesde.TabIndex = 0
        '
        'lblHasta
        '
        Me.lblHasta.AutoSize = True
        Me.lblHasta.Location = New System.Drawing.Point(20, 67)
        Me.lblHasta.Name = "lblHasta"
        Me.lblHasta.Text = "Hasta:"
        '
        'dtpHasta
        '
        Me.dtpHasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpHasta.Location = New System.Drawing.Point(19, 86)
        Me.dtpHasta.Name = "dtpHasta"
        Me.dtpHasta.Size = New System.Drawing.Size(112, 20)
        Me.dtpHasta.TabIndex = 1
        '
        'lblEquipo
        '
        Me.lblEquipo.AutoSize = True
        Me.lblEquipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblEquipo.Location = New System.Drawing.Point(11, 12)
        Me.lblEquipo.Name = "lblEquipo"
        Me.lblEquipo.Text = "Equipo"
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(11, 38)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Text = "Fecha"
        '
        'lblProximoServicio
        '
        Me.lblProximoServicio.AutoSize = True
        Me.lblProximoServicio.Location = New System.Drawing.Point(11, 67)
        Me.lblProximoServicio.Name = "lblProximoServicio"
        Me.lblProximoServicio.Text = "Próximo servicio:"
        '
        'dtpProximoServicio
        '
        Me.dtpProximoServicio.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpProximoServicio.Location = New System.Drawing.Point(110, 63)
        Me.dtpProximoServicio.Name = "dtpProximoServicio"
        Me.dtpProximoServicio.ShowCheckBox = True
        Me.dtpProximoServicio.Size = New System.Drawing.Size(130, 20)
        Me.dtpProximoServicio.TabIndex = 3
        '
        'flpCampos
        '
        Me.flpCampos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpCampos.AutoScroll = True
        Me.flpCampos.Location = New System.Drawing.Point(11, 95)
        Me.flpCampos.Name = "flpCampos"
        Me.flpCampos.Size = New System.Drawing.Size(380, 210)
        Me.flpCampos.TabIndex = 4
        '
        'lblObservaciones
        '
        Me.lblObservaciones.AutoSize = True
        Me.lblObservaciones.Location = New System.Drawing.Point(11, 312)
        Me.lblObservaciones.Name = "lblObservaciones"
        Me.lblObservaciones.Text = "Observaciones:"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObservaciones.Location = New System.Drawing.Point(11, 330)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(490, 80)
        Me.txtObservaciones.TabIndex = 5
        Me.txtObservaciones.Tag = "observaciones"
        '
        'pbxEquipo
        '
        Me.pbxEquipo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbxEquipo.Location = New System.Drawing.Point(400, 95)
        Me.pbxEquipo.Name = "pbxEquipo"
        Me.pbxEquipo.Size = New System.Drawing.Size(100, 100)
        Me.pbxEquipo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbxEquipo.TabStop = False
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(345, 36)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 10
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(426, 36)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 11
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'FrmEquipoEstado
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(700, 420)
        Me.Controls.Add(Me.spcTodo)
        Me.Name = "FrmEquipoEstado"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Estado del Equipo"
        Me.spcTodo.Panel1.ResumeLayout(False)
        Me.spcTodo.Panel1.PerformLayout()
        Me.spcTodo.Panel2.ResumeLayout(False)
        Me.spcTodo.Panel2.PerformLayout()
        CType(Me.spcTodo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcTodo.ResumeLayout(False)
        CType(Me.dgvEquipoEstado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxEquipo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents spcTodo As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvEquipoEstado As System.Windows.Forms.DataGridView
    Friend WithEvents colFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblHasta As System.Windows.Forms.Label
    Friend WithEvents lblDesde As System.Windows.Forms.Label
    Friend WithEvents dtpHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEquipo As System.Windows.Forms.Label
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents lblProximoServicio As System.Windows.Forms.Label
    Friend WithEvents dtpProximoServicio As System.Windows.Forms.DateTimePicker
    Friend WithEvents flpCampos As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents pbxEquipo As System.Windows.Forms.PictureBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
End Class
