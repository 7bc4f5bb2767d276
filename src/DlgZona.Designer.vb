<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgZona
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
        Dim DataGridViewCellStyle134 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgZona))
        Dim DataGridViewCellStyle135 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.txtZonaBusqueda = New System.Windows.Forms.ToolStripTextBox()
        Me.dgvZona = New System.Windows.Forms.DataGridView()
        Me.cmsZona = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnNuevaZona = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnModificarZona = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnBajaZona = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnFrecuenciaVisitas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnZonas = New System.Windows.Forms.Button()
        Me.chkVerBajas = New System.Windows.Forms.CheckBox()
        Me.ocupacionDataGridView = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fecha_celebracion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImporteDataGridView = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colColor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colChofer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZonaDefecto = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgvZona, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsZona.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(466, 372)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(547, 372)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 2
        Me.btnCancelar.Text = "&Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.txtZonaBusqueda})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(634, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(70, 22)
        Me.ToolStripLabel1.Text = "Filtrar Zona:"
        '
        'txtZonaBusqueda
        '
        Me.txtZonaBusqueda.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtZonaBusqueda.Name = "txtZonaBusqueda"
        Me.txtZonaBusqueda.Size = New System.Drawing.Size(200, 25)
        '
        'dgvZona
        '
        Me.dgvZona.AllowUserToAddRows = False
        Me.dgvZona.AllowUserToDeleteRows = False
        Me.dgvZona.AllowUserToOrderColumns = True
        Me.dgvZona.AllowUserToResizeRows = False
        Me.dgvZona.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvZona.BackgroundColor = System.Drawing.Color.Silver
        Me.dgvZona.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvZona.ColumnHeadersHeight = 29
        Me.dgvZona.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ocupacionDataGridView, Me.fecha_celebracion, Me.colDescripcion, Me.ImporteDataGridView, Me.colColor, Me.colChofer, Me.colZonaDefecto})
        Me.dgvZona.ContextMenuStrip = Me.cmsZona
        DataGridViewCellStyle134.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle134.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle134.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle134.ForeColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle134.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle134.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle134.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvZona.DefaultCellStyle = DataGridViewCellStyle134
        Me.dgvZona.Location = New System.Drawing.Point(0, 28)
        Me.dgvZona.MultiSelect = False
        Me.dgvZona.Name = "dgvZona"
        Me.dgvZona.ReadOnly = True
        Me.dgvZona.RowHeadersVisible = False
        Me.dgvZona.RowHeadersWidth = 51
        Me.dgvZona.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvZona.Size = New System.Drawing.Size(634, 338)
        Me.dgvZona.TabIndex = 4
        '
        'cmsZona
        '
        Me.cmsZona.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsZona.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNuevaZona, Me.btnModificarZona, Me.btnBajaZona, Me.ToolStripSeparator1, Me.btnFrecuenciaVisitas})
        Me.cmsZona.Name = "cmsZona"
        Me.cmsZona.Size = New System.Drawing.Size(188, 114)
        '
        'btnNuevaZona
        '
        Me.btnNuevaZona.Image = CType(resources.GetObject("btnNuevaZona.Image"), System.Drawing.Image)
        Me.btnNuevaZona.Name = "btnNuevaZona"
        Me.btnNuevaZona.Size = New System.Drawing.Size(187, 26)
        Me.btnNuevaZona.Text = "Nueva Zona"
        '
        'btnModificarZona
        '
        Me.btnModificarZona.Image = CType(resources.GetObject("btnModificarZona.Image"), System.Drawing.Image)
        Me.btnModificarZona.Name = "btnModificarZona"
        Me.btnModificarZona.Size = New System.Drawing.Size(187, 26)
        Me.btnModificarZona.Text = "Modificar Zona"
        '
        'btnBajaZona
        '
        Me.btnBajaZona.Image = CType(resources.GetObject("btnBajaZona.Image"), System.Drawing.Image)
        Me.btnBajaZona.Name = "btnBajaZona"
        Me.btnBajaZona.Size = New System.Drawing.Size(187, 26)
        Me.btnBajaZona.Text = "Dar de baja"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(184, 6)
        '
        'btnFrecuenciaVisitas
        '
        Me.btnFrecuenciaVisitas.Image = My.Resources.Resources.cuentas
        Me.btnFrecuenciaVisitas.Name = "btnFrecuenciaVisitas"
        Me.btnFrecuenciaVisitas.Size = New System.Drawing.Size(187, 26)
        Me.btnFrecuenciaVisitas.Text = "Frecuencia de Visitas"
        '
        'btnZonas
        '
        Me.btnZonas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZonas.Location = New System.Drawing.Point(596, 0)
        Me.btnZonas.Name = "btnZonas"
        Me.btnZonas.Size = New System.Drawing.Size(26, 26)
        Me.btnZonas.TabIndex = 28
        Me.btnZonas.UseVisualStyleBackColor = True
        '
        'chkVerBajas
        '
        Me.chkVerBajas.AutoSize = True
        Me.chkVerBajas.Location = New System.Drawing.Point(298, 5)
        Me.chkVerBajas.Name = "chkVerBajas"
        Me.chkVerBajas.Size = New System.Drawing.Size(143, 17)
        Me.chkVerBajas.TabIndex = 29
        Me.chkVerBajas.Text = "Ver zonas dadas de baja"
        Me.chkVerBajas.UseVisualStyleBackColor = True
        '
        'ocupacionDataGridView
        '
        Me.ocupacionDataGridView.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.ocupacionDataGridView.DataPropertyName = "nombre"
        Me.ocupacionDataGridView.HeaderText = "Nombre"
        Me.ocupacionDataGridView.MinimumWidth = 6
        Me.ocupacionDataGridView.Name = "ocupacionDataGridView"
        Me.ocupacionDataGridView.ReadOnly = True
        Me.ocupacionDataGridView.Width = 69
        '
        'fecha_celebracion
        '
        Me.fecha_celebracion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.fecha_celebracion.DataPropertyName = "codigo"
        Me.fecha_celebracion.HeaderText = "Código"
        Me.fecha_celebracion.MinimumWidth = 6
        Me.fecha_celebracion.Name = "fecha_celebracion"
        Me.fecha_celebracion.ReadOnly = True
        Me.fecha_celebracion.Width = 65
        '
        'colDescripcion
        '
        Me.colDescripcion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDescripcion.DataPropertyName = "descripcion"
        Me.colDescripcion.HeaderText = "Descripcion"
        Me.colDescripcion.MinimumWidth = 6
        Me.colDescripcion.Name = "colDescripcion"
        Me.colDescripcion.ReadOnly = True
        '
        'ImporteDataGridView
        '
        Me.ImporteDataGridView.DataPropertyName = "importe"
        DataGridViewCellStyle135.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle135.Format = "C2"
        DataGridViewCellStyle135.NullValue = Nothing
        Me.ImporteDataGridView.DefaultCellStyle = DataGridViewCellStyle135
        Me.ImporteDataGridView.HeaderText = "Importe"
        Me.ImporteDataGridView.MinimumWidth = 6
        Me.ImporteDataGridView.Name = "ImporteDataGridView"
        Me.ImporteDataGridView.ReadOnly = True
        Me.ImporteDataGridView.Visible = False
        Me.ImporteDataGridView.Width = 125
        '
        'colColor
        '
        Me.colColor.DataPropertyName = "HtmlColor"
        Me.colColor.HeaderText = "Color"
        Me.colColor.MinimumWidth = 6
        Me.colColor.Name = "colColor"
        Me.colColor.ReadOnly = True
        Me.colColor.Width = 125
        '
        'colChofer
        '
        Me.colChofer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colChofer.DataPropertyName = "vChoferApeyNom"
        Me.colChofer.HeaderText = "Chofer"
        Me.colChofer.Name = "colChofer"
        Me.colChofer.ReadOnly = True
        Me.colChofer.Width = 63
        '
        'colZonaDefecto
        '
        Me.colZonaDefecto.DataPropertyName = "vEsZonaDefecto"
        Me.colZonaDefecto.HeaderText = "Por defecto"
        Me.colZonaDefecto.Name = "colZonaDefecto"
        Me.colZonaDefecto.ReadOnly = True
        Me.colZonaDefecto.ToolTipText = "Zona que el sistema propone al dar de alta un domicilio sin elegir zona"
        Me.colZonaDefecto.Width = 75
        '
        'DlgZona
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 407)
        Me.Controls.Add(Me.chkVerBajas)
        Me.Controls.Add(Me.btnZonas)
        Me.Controls.Add(Me.dgvZona)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Name = "DlgZona"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Administrar Zona"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgvZona, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsZona.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtZonaBusqueda As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents dgvZona As System.Windows.Forms.DataGridView
    Friend WithEvents btnZonas As System.Windows.Forms.Button
    Friend WithEvents cmsZona As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnNuevaZona As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnModificarZona As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnBajaZona As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkVerBajas As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnFrecuenciaVisitas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ocupacionDataGridView As DataGridViewTextBoxColumn
    Friend WithEvents fecha_celebracion As DataGridViewTextBoxColumn
    Friend WithEvents colDescripcion As DataGridViewTextBoxColumn
    Friend WithEvents ImporteDataGridView As DataGridViewTextBoxColumn
    Friend WithEvents colColor As DataGridViewTextBoxColumn
    Friend WithEvents colChofer As DataGridViewTextBoxColumn
    Friend WithEvents colZonaDefecto As DataGridViewCheckBoxColumn
End Class
