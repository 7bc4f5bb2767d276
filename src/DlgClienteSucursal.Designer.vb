<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgClienteSucursal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgClienteSucursal))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.splConBuscador = New System.Windows.Forms.SplitContainer()
        Me.myMap = New GMap.NET.WindowsForms.GMapControl()
        Me.cbxZona = New System.Windows.Forms.ComboBox()
        Me.dgvClienteSucursal = New System.Windows.Forms.DataGridView()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.txtStrBusqueda = New System.Windows.Forms.ToolStripTextBox()
        Me.btnBuscar = New System.Windows.Forms.ToolStripButton()
        Me.lbl = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.colvClienteAyN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nombreCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.direccionCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.radioCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.observacionesCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.zonaCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.splConBuscador, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splConBuscador.Panel1.SuspendLayout()
        Me.splConBuscador.Panel2.SuspendLayout()
        Me.splConBuscador.SuspendLayout()
        CType(Me.dgvClienteSucursal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(585, 587)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Aceptar"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancelar"
        '
        'splConBuscador
        '
        Me.splConBuscador.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splConBuscador.Location = New System.Drawing.Point(2, 2)
        Me.splConBuscador.Name = "splConBuscador"
        Me.splConBuscador.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splConBuscador.Panel1
        '
        Me.splConBuscador.Panel1.Controls.Add(Me.myMap)
        '
        'splConBuscador.Panel2
        '
        Me.splConBuscador.Panel2.Controls.Add(Me.cbxZona)
        Me.splConBuscador.Panel2.Controls.Add(Me.dgvClienteSucursal)
        Me.splConBuscador.Panel2.Controls.Add(Me.ToolStrip1)
        Me.splConBuscador.Size = New System.Drawing.Size(734, 582)
        Me.splConBuscador.SplitterDistance = 386
        Me.splConBuscador.TabIndex = 1
        '
        'myMap
        '
        Me.myMap.Bearing = 0!
        Me.myMap.CanDragMap = True
        Me.myMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myMap.EmptyTileColor = System.Drawing.Color.Navy
        Me.myMap.GrayScaleMode = False
        Me.myMap.HelperLineOption = GMap.NET.WindowsForms.HelperLineOptions.DontShow
        Me.myMap.LevelsKeepInMemory = 5
        Me.myMap.Location = New System.Drawing.Point(0, 0)
        Me.myMap.MarkersEnabled = True
        Me.myMap.MaxZoom = 20
        Me.myMap.MinZoom = 2
        Me.myMap.MouseWheelZoomEnabled = True
        Me.myMap.MouseWheelZoomType = GMap.NET.MouseWheelZoomType.MousePositionWithoutCenter
        Me.myMap.Name = "myMap"
        Me.myMap.NegativeMode = False
        Me.myMap.PolygonsEnabled = True
        Me.myMap.RetryLoadTile = 0
        Me.myMap.RoutesEnabled = True
        Me.myMap.ScaleMode = GMap.NET.WindowsForms.ScaleModes.[Integer]
        Me.myMap.SelectedAreaFillColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.myMap.ShowTileGridLines = False
        Me.myMap.Size = New System.Drawing.Size(734, 386)
        Me.myMap.TabIndex = 2
        Me.myMap.Zoom = 14R
        '
        'cbxZona
        '
        Me.cbxZona.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxZona.FormattingEnabled = True
        Me.cbxZona.Location = New System.Drawing.Point(45, 1)
        Me.cbxZona.Name = "cbxZona"
        Me.cbxZona.Size = New System.Drawing.Size(160, 21)
        Me.cbxZona.TabIndex = 2
        '
        'dgvClienteSucursal
        '
        Me.dgvClienteSucursal.AllowUserToAddRows = False
        Me.dgvClienteSucursal.AllowUserToDeleteRows = False
        Me.dgvClienteSucursal.AllowUserToOrderColumns = True
        Me.dgvClienteSucursal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvClienteSucursal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvClienteSucursal.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colvClienteAyN, Me.nombreCol, Me.direccionCol, Me.radioCol, Me.observacionesCol, Me.zonaCol})
        Me.dgvClienteSucursal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvClienteSucursal.Location = New System.Drawing.Point(0, 25)
        Me.dgvClienteSucursal.Name = "dgvClienteSucursal"
        Me.dgvClienteSucursal.ReadOnly = True
        Me.dgvClienteSucursal.RowHeadersVisible = False
        Me.dgvClienteSucursal.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvClienteSucursal.Size = New System.Drawing.Size(734, 167)
        Me.dgvClienteSucursal.TabIndex = 1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripLabel1, Me.txtStrBusqueda, Me.btnBuscar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(734, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel2.Text = "Zona:"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Margin = New System.Windows.Forms.Padding(170, 1, 0, 2)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(54, 22)
        Me.ToolStripLabel1.Text = "Nombre:"
        '
        'txtStrBusqueda
        '
        Me.txtStrBusqueda.Name = "txtStrBusqueda"
        Me.txtStrBusqueda.Size = New System.Drawing.Size(200, 25)
        '
        'btnBuscar
        '
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"), System.Drawing.Image)
        Me.btnBuscar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(62, 22)
        Me.btnBuscar.Text = "Buscar"
        '
        'lbl
        '
        Me.lbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl.AutoSize = True
        Me.lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl.Location = New System.Drawing.Point(10, 590)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(45, 13)
        Me.lbl.TabIndex = 2
        Me.lbl.Text = "Label1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.Image = CType(resources.GetObject("btnImprimir.Image"), System.Drawing.Image)
        Me.btnImprimir.Location = New System.Drawing.Point(548, 587)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(32, 27)
        Me.btnImprimir.TabIndex = 3
        Me.btnImprimir.Visible = False
        '
        'colvClienteAyN
        '
        Me.colvClienteAyN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colvClienteAyN.DataPropertyName = "vClienteAyN"
        Me.colvClienteAyN.HeaderText = "Cliente"
        Me.colvClienteAyN.Name = "colvClienteAyN"
        Me.colvClienteAyN.ReadOnly = True
        Me.colvClienteAyN.Width = 64
        '
        'nombreCol
        '
        Me.nombreCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.nombreCol.DataPropertyName = "nombre"
        Me.nombreCol.HeaderText = "Nombre"
        Me.nombreCol.Name = "nombreCol"
        Me.nombreCol.ReadOnly = True
        Me.nombreCol.Width = 69
        '
        'direccionCol
        '
        Me.direccionCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.direccionCol.DataPropertyName = "direccion"
        Me.direccionCol.HeaderText = "Direccion"
        Me.direccionCol.Name = "direccionCol"
        Me.direccionCol.ReadOnly = True
        Me.direccionCol.Width = 77
        '
        'radioCol
        '
        Me.radioCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.radioCol.DataPropertyName = "radio"
        Me.radioCol.HeaderText = "Radio"
        Me.radioCol.Name = "radioCol"
        Me.radioCol.ReadOnly = True
        Me.radioCol.Width = 60
        '
        'observacionesCol
        '
        Me.observacionesCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.observacionesCol.DataPropertyName = "observaciones"
        Me.observacionesCol.HeaderText = "Observaciones"
        Me.observacionesCol.Name = "observacionesCol"
        Me.observacionesCol.ReadOnly = True
        Me.observacionesCol.Width = 103
        '
        'zonaCol
        '
        Me.zonaCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.zonaCol.DataPropertyName = "vZonaNombre"
        Me.zonaCol.HeaderText = "Zona"
        Me.zonaCol.Name = "zonaCol"
        Me.zonaCol.ReadOnly = True
        Me.zonaCol.Width = 57
        '
        'DlgClienteSucursal
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(738, 618)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.lbl)
        Me.Controls.Add(Me.splConBuscador)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MinimumSize = New System.Drawing.Size(754, 657)
        Me.Name = "DlgClienteSucursal"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.splConBuscador.Panel1.ResumeLayout(False)
        Me.splConBuscador.Panel2.ResumeLayout(False)
        Me.splConBuscador.Panel2.PerformLayout()
        CType(Me.splConBuscador, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splConBuscador.ResumeLayout(False)
        CType(Me.dgvClienteSucursal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents splConBuscador As SplitContainer
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents txtStrBusqueda As ToolStripTextBox
    Friend WithEvents btnBuscar As ToolStripButton
    Friend WithEvents dgvClienteSucursal As DataGridView
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents cbxZona As ComboBox
    Friend WithEvents lbl As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents btnImprimir As Button
    Friend WithEvents myMap As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents colvClienteAyN As DataGridViewTextBoxColumn
    Friend WithEvents nombreCol As DataGridViewTextBoxColumn
    Friend WithEvents direccionCol As DataGridViewTextBoxColumn
    Friend WithEvents radioCol As DataGridViewTextBoxColumn
    Friend WithEvents observacionesCol As DataGridViewTextBoxColumn
    Friend WithEvents zonaCol As DataGridViewTextBoxColumn
End Class
