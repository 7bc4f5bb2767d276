<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAdmLogistica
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAdmLogistica))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cbxUsuarios = New System.Windows.Forms.ComboBox()
        Me.btnAsignar = New System.Windows.Forms.Button()
        Me.dgvZonasVendedor = New System.Windows.Forms.DataGridView()
        Me.colZonaCodA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZonaNombreA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvZonas = New System.Windows.Forms.DataGridView()
        Me.colZonaCodigoNA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZonaNombreNoA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.cbxVendedores = New System.Windows.Forms.ComboBox()
        Me.gbxUsuarios = New System.Windows.Forms.GroupBox()
        Me.rbtnConZona = New System.Windows.Forms.RadioButton()
        Me.rbtnSinZona = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.gbxZonasVendedor = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.dgvZonasVendedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxUsuarios.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbxZonasVendedor.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbxUsuarios
        '
        Me.cbxUsuarios.FormattingEnabled = True
        Me.cbxUsuarios.Location = New System.Drawing.Point(336, 46)
        Me.cbxUsuarios.Name = "cbxUsuarios"
        Me.cbxUsuarios.Size = New System.Drawing.Size(259, 21)
        Me.cbxUsuarios.TabIndex = 0
        '
        'btnAsignar
        '
        Me.btnAsignar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAsignar.Image = CType(resources.GetObject("btnAsignar.Image"), System.Drawing.Image)
        Me.btnAsignar.Location = New System.Drawing.Point(5, 3)
        Me.btnAsignar.Name = "btnAsignar"
        Me.btnAsignar.Size = New System.Drawing.Size(33, 30)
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
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvZonasVendedor.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvZonasVendedor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvZonasVendedor.Location = New System.Drawing.Point(3, 16)
        Me.dgvZonasVendedor.Name = "dgvZonasVendedor"
        Me.dgvZonasVendedor.ReadOnly = True
        Me.dgvZonasVendedor.RowHeadersVisible = False
        Me.dgvZonasVendedor.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvZonasVendedor.Size = New System.Drawing.Size(266, 212)
        Me.dgvZonasVendedor.TabIndex = 8
        '
        'colZonaCodA
        '
        Me.colZonaCodA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colZonaCodA.DataPropertyName = "codigo"
        Me.colZonaCodA.HeaderText = "Código"
        Me.colZonaCodA.Name = "colZonaCodA"
        Me.colZonaCodA.ReadOnly = True
        Me.colZonaCodA.Width = 65
        '
        'colZonaNombreA
        '
        Me.colZonaNombreA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colZonaNombreA.DataPropertyName = "nombre"
        Me.colZonaNombreA.HeaderText = "Nombre"
        Me.colZonaNombreA.Name = "colZonaNombreA"
        Me.colZonaNombreA.ReadOnly = True
        Me.colZonaNombreA.Width = 69
        '
        'dgvZonas
        '
        Me.dgvZonas.AllowUserToAddRows = False
        Me.dgvZonas.AllowUserToDeleteRows = False
        Me.dgvZonas.BackgroundColor = System.Drawing.Color.Silver
        Me.dgvZonas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvZonas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvZonas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colZonaCodigoNA, Me.colZonaNombreNoA})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvZonas.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgvZonas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvZonas.Location = New System.Drawing.Point(3, 16)
        Me.dgvZonas.Name = "dgvZonas"
        Me.dgvZonas.ReadOnly = True
        Me.dgvZonas.RowHeadersVisible = False
        Me.dgvZonas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvZonas.Size = New System.Drawing.Size(275, 212)
        Me.dgvZonas.TabIndex = 10
        '
        'colZonaCodigoNA
        '
        Me.colZonaCodigoNA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colZonaCodigoNA.DataPropertyName = "codigo"
        Me.colZonaCodigoNA.HeaderText = "Código"
        Me.colZonaCodigoNA.Name = "colZonaCodigoNA"
        Me.colZonaCodigoNA.ReadOnly = True
        Me.colZonaCodigoNA.Width = 65
        '
        'colZonaNombreNoA
        '
        Me.colZonaNombreNoA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colZonaNombreNoA.DataPropertyName = "nombre"
        Me.colZonaNombreNoA.HeaderText = "Nombre"
        Me.colZonaNombreNoA.Name = "colZonaNombreNoA"
        Me.colZonaNombreNoA.ReadOnly = True
        Me.colZonaNombreNoA.Width = 69
        '
        'btnEliminar
        '
        Me.btnEliminar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEliminar.Image = CType(resources.GetObject("btnEliminar.Image"), System.Drawing.Image)
        Me.btnEliminar.Location = New System.Drawing.Point(5, 39)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(33, 30)
        Me.btnEliminar.TabIndex = 11
        Me.btnEliminar.UseVisualStyleBackColor = True
        '
        'cbxVendedores
        '
        Me.cbxVendedores.FormattingEnabled = True
        Me.cbxVendedores.Location = New System.Drawing.Point(6, 46)
        Me.cbxVendedores.Name = "cbxVendedores"
        Me.cbxVendedores.Size = New System.Drawing.Size(259, 21)
        Me.cbxVendedores.TabIndex = 12
        '
        'gbxUsuarios
        '
        Me.gbxUsuarios.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxUsuarios.Controls.Add(Me.rbtnConZona)
        Me.gbxUsuarios.Controls.Add(Me.rbtnSinZona)
        Me.gbxUsuarios.Controls.Add(Me.cbxVendedores)
        Me.gbxUsuarios.Controls.Add(Me.cbxUsuarios)
        Me.gbxUsuarios.Location = New System.Drawing.Point(3, 3)
        Me.gbxUsuarios.Name = "gbxUsuarios"
        Me.gbxUsuarios.Size = New System.Drawing.Size(616, 73)
        Me.gbxUsuarios.TabIndex = 13
        Me.gbxUsuarios.TabStop = False
        Me.gbxUsuarios.Text = "Usuarios"
        '
        'rbtnConZona
        '
        Me.rbtnConZona.AutoSize = True
        Me.rbtnConZona.Checked = True
        Me.rbtnConZona.Location = New System.Drawing.Point(6, 23)
        Me.rbtnConZona.Name = "rbtnConZona"
        Me.rbtnConZona.Size = New System.Drawing.Size(75, 17)
        Me.rbtnConZona.TabIndex = 14
        Me.rbtnConZona.TabStop = True
        Me.rbtnConZona.Text = "Con zonas"
        Me.rbtnConZona.UseVisualStyleBackColor = True
        '
        'rbtnSinZona
        '
        Me.rbtnSinZona.AutoSize = True
        Me.rbtnSinZona.Location = New System.Drawing.Point(336, 23)
        Me.rbtnSinZona.Name = "rbtnSinZona"
        Me.rbtnSinZona.Size = New System.Drawing.Size(71, 17)
        Me.rbtnSinZona.TabIndex = 13
        Me.rbtnSinZona.Text = "Sin zonas"
        Me.rbtnSinZona.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.btnAsignar)
        Me.Panel1.Controls.Add(Me.btnEliminar)
        Me.Panel1.Location = New System.Drawing.Point(281, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(45, 72)
        Me.Panel1.TabIndex = 15
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.dgvZonas)
        Me.GroupBox1.Location = New System.Drawing.Point(332, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(281, 231)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Zonas No Asignadas"
        '
        'gbxZonasVendedor
        '
        Me.gbxZonasVendedor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxZonasVendedor.Controls.Add(Me.dgvZonasVendedor)
        Me.gbxZonasVendedor.Location = New System.Drawing.Point(3, 3)
        Me.gbxZonasVendedor.Name = "gbxZonasVendedor"
        Me.gbxZonasVendedor.Size = New System.Drawing.Size(272, 231)
        Me.gbxZonasVendedor.TabIndex = 17
        Me.gbxZonasVendedor.TabStop = False
        Me.gbxZonasVendedor.Text = "Zonas Vendedor 1"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.12987!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 8.279221!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 46.42857!))
        Me.TableLayoutPanel1.Controls.Add(Me.gbxZonasVendedor, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 82)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(616, 237)
        Me.TableLayoutPanel1.TabIndex = 18
        '
        'FrmAdmLogistica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(620, 319)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.gbxUsuarios)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmAdmLogistica"
        CType(Me.dgvZonasVendedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvZonas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxUsuarios.ResumeLayout(False)
        Me.gbxUsuarios.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.gbxZonasVendedor.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxUsuarios As System.Windows.Forms.ComboBox
    Friend WithEvents btnAsignar As System.Windows.Forms.Button
    Friend WithEvents dgvZonasVendedor As System.Windows.Forms.DataGridView
    Friend WithEvents dgvZonas As System.Windows.Forms.DataGridView
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents cbxVendedores As System.Windows.Forms.ComboBox
    Friend WithEvents gbxUsuarios As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnConZona As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnSinZona As System.Windows.Forms.RadioButton
    Friend WithEvents colZonaCodA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZonaNombreA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZonaCodigoNA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZonaNombreNoA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents gbxZonasVendedor As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
