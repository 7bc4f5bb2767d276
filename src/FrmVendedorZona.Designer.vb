<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVendedorZona
    Inherits Telerik.WinControls.UI.RadForm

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
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmVendedorZona))
        Me.cbxUsuarios = New System.Windows.Forms.ComboBox()
        Me.lblZonasVendedor = New System.Windows.Forms.Label()
        Me.btnAsignar = New System.Windows.Forms.Button()
        Me.dgvZonasVendedor = New System.Windows.Forms.DataGridView()
        Me.colZonaCodA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZonaNombreA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvZonas = New System.Windows.Forms.DataGridView()
        Me.colZonaCodigoNA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZonaNombreNoA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.cbxVendedores = New System.Windows.Forms.ComboBox()
        Me.gbxUsuarios = New System.Windows.Forms.GroupBox()
        Me.rbtnConZona = New System.Windows.Forms.RadioButton()
        Me.rbtnSinZona = New System.Windows.Forms.RadioButton()
        CType(Me.dgvZonasVendedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxUsuarios.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxUsuarios
        '
        Me.cbxUsuarios.FormattingEnabled = True
        Me.cbxUsuarios.Location = New System.Drawing.Point(327, 46)
        Me.cbxUsuarios.Name = "cbxUsuarios"
        Me.cbxUsuarios.Size = New System.Drawing.Size(259, 21)
        Me.cbxUsuarios.TabIndex = 0
        '
        'lblZonasVendedor
        '
        Me.lblZonasVendedor.AutoSize = True
        Me.lblZonasVendedor.Location = New System.Drawing.Point(12, 82)
        Me.lblZonasVendedor.Name = "lblZonasVendedor"
        Me.lblZonasVendedor.Size = New System.Drawing.Size(101, 13)
        Me.lblZonasVendedor.TabIndex = 5
        Me.lblZonasVendedor.Text = "Zonas Vendedor 1"
        '
        'btnAsignar
        '
        Me.btnAsignar.Image = Global.modLogistica.My.Resources.Resources.add
        Me.btnAsignar.Location = New System.Drawing.Point(293, 98)
        Me.btnAsignar.Name = "btnAsignar"
        Me.btnAsignar.Size = New System.Drawing.Size(34, 30)
        Me.btnAsignar.TabIndex = 6
        Me.btnAsignar.UseVisualStyleBackColor = True
        '
        'dgvZonasVendedor
        '
        Me.dgvZonasVendedor.AllowUserToAddRows = False
        Me.dgvZonasVendedor.AllowUserToDeleteRows = False
        Me.dgvZonasVendedor.BackgroundColor = System.Drawing.Color.Silver
        Me.dgvZonasVendedor.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvZonasVendedor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvZonasVendedor.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colZonaCodA, Me.colZonaNombreA})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvZonasVendedor.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvZonasVendedor.Location = New System.Drawing.Point(12, 98)
        Me.dgvZonasVendedor.Name = "dgvZonasVendedor"
        Me.dgvZonasVendedor.ReadOnly = True
        Me.dgvZonasVendedor.RowHeadersVisible = False
        Me.dgvZonasVendedor.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvZonasVendedor.Size = New System.Drawing.Size(271, 209)
        Me.dgvZonasVendedor.TabIndex = 8
        '
        'colZonaCodA
        '
        Me.colZonaCodA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colZonaCodA.DataPropertyName = "codigo"
        Me.colZonaCodA.HeaderText = "Código"
        Me.colZonaCodA.Name = "colZonaCodA"
        Me.colZonaCodA.ReadOnly = True
        Me.colZonaCodA.Width = 70
        '
        'colZonaNombreA
        '
        Me.colZonaNombreA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colZonaNombreA.DataPropertyName = "nombre"
        Me.colZonaNombreA.HeaderText = "Nombre"
        Me.colZonaNombreA.Name = "colZonaNombreA"
        Me.colZonaNombreA.ReadOnly = True
        Me.colZonaNombreA.Width = 73
        '
        'dgvZonas
        '
        Me.dgvZonas.AllowUserToAddRows = False
        Me.dgvZonas.AllowUserToDeleteRows = False
        Me.dgvZonas.BackgroundColor = System.Drawing.Color.Silver
        Me.dgvZonas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvZonas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvZonas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colZonaCodigoNA, Me.colZonaNombreNoA})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvZonas.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvZonas.Location = New System.Drawing.Point(339, 98)
        Me.dgvZonas.Name = "dgvZonas"
        Me.dgvZonas.ReadOnly = True
        Me.dgvZonas.RowHeadersVisible = False
        Me.dgvZonas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvZonas.Size = New System.Drawing.Size(271, 209)
        Me.dgvZonas.TabIndex = 10
        '
        'colZonaCodigoNA
        '
        Me.colZonaCodigoNA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colZonaCodigoNA.DataPropertyName = "codigo"
        Me.colZonaCodigoNA.HeaderText = "Código"
        Me.colZonaCodigoNA.Name = "colZonaCodigoNA"
        Me.colZonaCodigoNA.ReadOnly = True
        Me.colZonaCodigoNA.Width = 70
        '
        'colZonaNombreNoA
        '
        Me.colZonaNombreNoA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colZonaNombreNoA.DataPropertyName = "nombre"
        Me.colZonaNombreNoA.HeaderText = "Nombre"
        Me.colZonaNombreNoA.Name = "colZonaNombreNoA"
        Me.colZonaNombreNoA.ReadOnly = True
        Me.colZonaNombreNoA.Width = 73
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(336, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Zonas No Asignadas"
        '
        'btnEliminar
        '
        Me.btnEliminar.Image = Global.modLogistica.My.Resources.Resources.borrar
        Me.btnEliminar.Location = New System.Drawing.Point(293, 134)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(34, 30)
        Me.btnEliminar.TabIndex = 11
        Me.btnEliminar.UseVisualStyleBackColor = True
        '
        'cbxVendedores
        '
        Me.cbxVendedores.FormattingEnabled = True
        Me.cbxVendedores.Location = New System.Drawing.Point(12, 46)
        Me.cbxVendedores.Name = "cbxVendedores"
        Me.cbxVendedores.Size = New System.Drawing.Size(259, 21)
        Me.cbxVendedores.TabIndex = 12
        '
        'gbxUsuarios
        '
        Me.gbxUsuarios.Controls.Add(Me.rbtnConZona)
        Me.gbxUsuarios.Controls.Add(Me.rbtnSinZona)
        Me.gbxUsuarios.Controls.Add(Me.cbxVendedores)
        Me.gbxUsuarios.Controls.Add(Me.cbxUsuarios)
        Me.gbxUsuarios.Location = New System.Drawing.Point(12, 3)
        Me.gbxUsuarios.Name = "gbxUsuarios"
        Me.gbxUsuarios.Size = New System.Drawing.Size(607, 73)
        Me.gbxUsuarios.TabIndex = 13
        Me.gbxUsuarios.TabStop = False
        Me.gbxUsuarios.Text = "Usuarios"
        '
        'rbtnConZona
        '
        Me.rbtnConZona.AutoSize = True
        Me.rbtnConZona.Checked = True
        Me.rbtnConZona.Location = New System.Drawing.Point(12, 23)
        Me.rbtnConZona.Name = "rbtnConZona"
        Me.rbtnConZona.Size = New System.Drawing.Size(79, 17)
        Me.rbtnConZona.TabIndex = 14
        Me.rbtnConZona.TabStop = True
        Me.rbtnConZona.Text = "Con zonas"
        Me.rbtnConZona.UseVisualStyleBackColor = True
        '
        'rbtnSinZona
        '
        Me.rbtnSinZona.AutoSize = True
        Me.rbtnSinZona.Location = New System.Drawing.Point(327, 23)
        Me.rbtnSinZona.Name = "rbtnSinZona"
        Me.rbtnSinZona.Size = New System.Drawing.Size(74, 17)
        Me.rbtnSinZona.TabIndex = 13
        Me.rbtnSinZona.Text = "Sin zonas"
        Me.rbtnSinZona.UseVisualStyleBackColor = True
        '
        'FrmUsuarioZona
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(620, 319)
        Me.Controls.Add(Me.gbxUsuarios)
        Me.Controls.Add(Me.btnEliminar)
        Me.Controls.Add(Me.dgvZonas)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dgvZonasVendedor)
        Me.Controls.Add(Me.btnAsignar)
        Me.Controls.Add(Me.lblZonasVendedor)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmUsuarioZona"
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.ForeColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurar Logística"
        CType(Me.dgvZonasVendedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvZonas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxUsuarios.ResumeLayout(False)
        Me.gbxUsuarios.PerformLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbxUsuarios As System.Windows.Forms.ComboBox
    Friend WithEvents lblZonasVendedor As System.Windows.Forms.Label
    Friend WithEvents btnAsignar As System.Windows.Forms.Button
    Friend WithEvents dgvZonasVendedor As System.Windows.Forms.DataGridView
    Friend WithEvents dgvZonas As System.Windows.Forms.DataGridView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents cbxVendedores As System.Windows.Forms.ComboBox
    Friend WithEvents gbxUsuarios As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnConZona As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnSinZona As System.Windows.Forms.RadioButton
    Friend WithEvents colZonaCodA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZonaNombreA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZonaCodigoNA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZonaNombreNoA As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
