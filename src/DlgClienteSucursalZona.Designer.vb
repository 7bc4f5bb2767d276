<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DlgClienteSucursalZona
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
        Me.btnOk = New System.Windows.Forms.Button()
        Me.dgvClientesZonas = New System.Windows.Forms.DataGridView()
        Me.colIdZonaCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClienteZona = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDireccClienteZona = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRadioClienteZona = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZonaClienteZona = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblVendedor = New System.Windows.Forms.Label()
        Me.dgvZonas = New System.Windows.Forms.DataGridView()
        Me.colIdZona = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNombreZona = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescripcionZona = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCodigoZona = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvClientes = New System.Windows.Forms.DataGridView()
        Me.colIdCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colApeyNomCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDireccCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZonaCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtColorClientesVisitados = New System.Windows.Forms.TextBox()
        Me.lblZonas = New System.Windows.Forms.Label()
        Me.lblClientes = New System.Windows.Forms.Label()
        CType(Me.dgvClientesZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvZonas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvClientes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(710, 535)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(62, 23)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "Aceptar"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'dgvClientesZonas
        '
        Me.dgvClientesZonas.AllowUserToAddRows = False
        Me.dgvClientesZonas.AllowUserToDeleteRows = False
        Me.dgvClientesZonas.AllowUserToOrderColumns = True
        Me.dgvClientesZonas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvClientesZonas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvClientesZonas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIdZonaCliente, Me.colClienteZona, Me.colDireccClienteZona, Me.colRadioClienteZona, Me.colZonaClienteZona})
        Me.dgvClientesZonas.Location = New System.Drawing.Point(0, 28)
        Me.dgvClientesZonas.Name = "dgvClientesZonas"
        Me.dgvClientesZonas.ReadOnly = True
        Me.dgvClientesZonas.RowHeadersVisible = False
        Me.dgvClientesZonas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvClientesZonas.Size = New System.Drawing.Size(764, 242)
        Me.dgvClientesZonas.TabIndex = 2
        '
        'colIdZonaCliente
        '
        Me.colIdZonaCliente.DataPropertyName = "id"
        Me.colIdZonaCliente.HeaderText = "id"
        Me.colIdZonaCliente.Name = "colIdZonaCliente"
        Me.colIdZonaCliente.ReadOnly = True
        Me.colIdZonaCliente.Visible = False
        '
        'colClienteZona
        '
        Me.colClienteZona.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClienteZona.DataPropertyName = "vClienteAyN"
        Me.colClienteZona.HeaderText = "Cliente"
        Me.colClienteZona.Name = "colClienteZona"
        Me.colClienteZona.ReadOnly = True
        Me.colClienteZona.Width = 64
        '
        'colDireccClienteZona
        '
        Me.colDireccClienteZona.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDireccClienteZona.DataPropertyName = "direccion"
        Me.colDireccClienteZona.HeaderText = "Direccion"
        Me.colDireccClienteZona.Name = "colDireccClienteZona"
        Me.colDireccClienteZona.ReadOnly = True
        Me.colDireccClienteZona.Width = 77
        '
        'colRadioClienteZona
        '
        Me.colRadioClienteZona.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colRadioClienteZona.DataPropertyName = "radio"
        Me.colRadioClienteZona.HeaderText = "Radio"
        Me.colRadioClienteZona.Name = "colRadioClienteZona"
        Me.colRadioClienteZona.ReadOnly = True
        Me.colRadioClienteZona.Width = 60
        '
        'colZonaClienteZona
        '
        Me.colZonaClienteZona.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colZonaClienteZona.DataPropertyName = "vZonaNombre"
        Me.colZonaClienteZona.HeaderText = "Zona"
        Me.colZonaClienteZona.Name = "colZonaClienteZona"
        Me.colZonaClienteZona.ReadOnly = True
        Me.colZonaClienteZona.Width = 57
        '
        'lblVendedor
        '
        Me.lblVendedor.AutoSize = True
        Me.lblVendedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendedor.Location = New System.Drawing.Point(12, 8)
        Me.lblVendedor.Name = "lblVendedor"
        Me.lblVendedor.Size = New System.Drawing.Size(150, 17)
        Me.lblVendedor.TabIndex = 6
        Me.lblVendedor.Text = "Vendedor: Juan Perez"
        '
        'dgvZonas
        '
        Me.dgvZonas.AllowUserToAddRows = False
        Me.dgvZonas.AllowUserToDeleteRows = False
        Me.dgvZonas.AllowUserToOrderColumns = True
        Me.dgvZonas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvZonas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvZonas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIdZona, Me.colNombreZona, Me.colDescripcionZona, Me.colCodigoZona})
        Me.dgvZonas.Location = New System.Drawing.Point(0, 24)
        Me.dgvZonas.Name = "dgvZonas"
        Me.dgvZonas.ReadOnly = True
        Me.dgvZonas.RowHeadersVisible = False
        Me.dgvZonas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvZonas.Size = New System.Drawing.Size(370, 191)
        Me.dgvZonas.TabIndex = 7
        '
        'colIdZona
        '
        Me.colIdZona.DataPropertyName = "id"
        Me.colIdZona.HeaderText = "id"
        Me.colIdZona.Name = "colIdZona"
        Me.colIdZona.ReadOnly = True
        Me.colIdZona.Visible = False
        '
        'colNombreZona
        '
        Me.colNombreZona.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colNombreZona.DataPropertyName = "nombre"
        Me.colNombreZona.HeaderText = "Nombre"
        Me.colNombreZona.Name = "colNombreZona"
        Me.colNombreZona.ReadOnly = True
        Me.colNombreZona.Width = 69
        '
        'colDescripcionZona
        '
        Me.colDescripcionZona.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDescripcionZona.DataPropertyName = "descripcion"
        Me.colDescripcionZona.HeaderText = "Direccion"
        Me.colDescripcionZona.Name = "colDescripcionZona"
        Me.colDescripcionZona.ReadOnly = True
        Me.colDescripcionZona.Width = 77
        '
        'colCodigoZona
        '
        Me.colCodigoZona.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCodigoZona.DataPropertyName = "codigo"
        Me.colCodigoZona.HeaderText = "Radio"
        Me.colCodigoZona.Name = "colCodigoZona"
        Me.colCodigoZona.ReadOnly = True
        Me.colCodigoZona.Width = 60
        '
        'dgvClientes
        '
        Me.dgvClientes.AllowUserToAddRows = False
        Me.dgvClientes.AllowUserToDeleteRows = False
        Me.dgvClientes.AllowUserToOrderColumns = True
        Me.dgvClientes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvClientes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvClientes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIdCliente, Me.colApeyNomCliente, Me.colDireccCliente, Me.colZonaCliente})
        Me.dgvClientes.Location = New System.Drawing.Point(0, 24)
        Me.dgvClientes.Name = "dgvClientes"
        Me.dgvClientes.ReadOnly = True
        Me.dgvClientes.RowHeadersVisible = False
        Me.dgvClientes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvClientes.Size = New System.Drawing.Size(386, 191)
        Me.dgvClientes.TabIndex = 8
        '
        'colIdCliente
        '
        Me.colIdCliente.DataPropertyName = "id"
        Me.colIdCliente.HeaderText = "id"
        Me.colIdCliente.Name = "colIdCliente"
        Me.colIdCliente.ReadOnly = True
        Me.colIdCliente.Visible = False
        '
        'colApeyNomCliente
        '
        Me.colApeyNomCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colApeyNomCliente.DataPropertyName = "vClienteAyN"
        Me.colApeyNomCliente.HeaderText = "Cliente"
        Me.colApeyNomCliente.Name = "colApeyNomCliente"
        Me.colApeyNomCliente.ReadOnly = True
        Me.colApeyNomCliente.Width = 64
        '
        'colDireccCliente
        '
        Me.colDireccCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDireccCliente.DataPropertyName = "direccion"
        Me.colDireccCliente.HeaderText = "Direccion"
        Me.colDireccCliente.Name = "colDireccCliente"
        Me.colDireccCliente.ReadOnly = True
        Me.colDireccCliente.Width = 77
        '
        'colZonaCliente
        '
        Me.colZonaCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colZonaCliente.DataPropertyName = "vZonaNombre"
        Me.colZonaCliente.HeaderText = "Zona"
        Me.colZonaCliente.Name = "colZonaCliente"
        Me.colZonaCliente.ReadOnly = True
        Me.colZonaCliente.Width = 57
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblZonas)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvZonas)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvClientes)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblClientes)
        Me.SplitContainer1.Size = New System.Drawing.Size(764, 215)
        Me.SplitContainer1.SplitterDistance = 370
        Me.SplitContainer1.SplitterWidth = 8
        Me.SplitContainer1.TabIndex = 9
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer2.Location = New System.Drawing.Point(8, 28)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.txtColorClientesVisitados)
        Me.SplitContainer2.Panel2.Controls.Add(Me.dgvClientesZonas)
        Me.SplitContainer2.Size = New System.Drawing.Size(764, 501)
        Me.SplitContainer2.SplitterDistance = 215
        Me.SplitContainer2.SplitterWidth = 8
        Me.SplitContainer2.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(672, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Clientes Visitados"
        '
        'txtColorClientesVisitados
        '
        Me.txtColorClientesVisitados.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtColorClientesVisitados.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtColorClientesVisitados.Location = New System.Drawing.Point(650, 9)
        Me.txtColorClientesVisitados.Name = "txtColorClientesVisitados"
        Me.txtColorClientesVisitados.Size = New System.Drawing.Size(16, 13)
        Me.txtColorClientesVisitados.TabIndex = 13
        '
        'lblZonas
        '
        Me.lblZonas.AutoSize = True
        Me.lblZonas.Location = New System.Drawing.Point(4, 8)
        Me.lblZonas.Name = "lblZonas"
        Me.lblZonas.Size = New System.Drawing.Size(144, 13)
        Me.lblZonas.TabIndex = 11
        Me.lblZonas.Text = "Zonas con frecuencia el día:"
        '
        'lblClientes
        '
        Me.lblClientes.AutoSize = True
        Me.lblClientes.Location = New System.Drawing.Point(3, 8)
        Me.lblClientes.Name = "lblClientes"
        Me.lblClientes.Size = New System.Drawing.Size(151, 13)
        Me.lblClientes.TabIndex = 5
        Me.lblClientes.Text = "Clientes con frecuencia el día:"
        '
        'DlgClienteSucursalZona
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Controls.Add(Me.lblVendedor)
        Me.Controls.Add(Me.btnOk)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgClienteSucursalZona"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Vendedor:"
        CType(Me.dgvClientesZonas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvZonas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvClientes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnOk As Windows.Forms.Button
    Friend WithEvents dgvClientesZonas As Windows.Forms.DataGridView
    Friend WithEvents lblVendedor As Windows.Forms.Label
    Friend WithEvents dgvZonas As Windows.Forms.DataGridView
    Friend WithEvents dgvClientes As Windows.Forms.DataGridView
    Friend WithEvents SplitContainer1 As Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As Windows.Forms.SplitContainer
    Friend WithEvents colIdZonaCliente As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colClienteZona As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDireccClienteZona As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRadioClienteZona As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZonaClienteZona As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIdZona As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNombreZona As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescripcionZona As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCodigoZona As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIdCliente As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colApeyNomCliente As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDireccCliente As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZonaCliente As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblZonas As Windows.Forms.Label
    Friend WithEvents txtColorClientesVisitados As Windows.Forms.TextBox
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents lblClientes As Windows.Forms.Label
End Class
