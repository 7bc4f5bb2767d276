<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAdmHojaRutaBasica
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAdmHojaRutaBasica))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tbcPestanias = New System.Windows.Forms.TabControl()
        Me.tabHojaRuta = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.dgvHojaRuta = New System.Windows.Forms.DataGridView()
        Me.cmsHojaRuta = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnModificarHoja = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEliminar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDespacharHR = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDescargarHR = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLiquidarHR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnHojaCarga = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnProductosDevueltos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnHojaComprobantes = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnComprobanteLiquidacionHR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.AlreroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubirHojaDeRutaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.dgvComprobantesHoja = New System.Windows.Forms.DataGridView()
        Me.colFactura_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.tsAgregarHR = New System.Windows.Forms.ToolStrip()
        Me.tsdRemito = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnAgregarNuevaHR = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAgregarHRVNL = New System.Windows.Forms.ToolStripMenuItem()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lklTodas = New System.Windows.Forms.LinkLabel()
        Me.lklNuevas = New System.Windows.Forms.LinkLabel()
        Me.lklDespachadas = New System.Windows.Forms.LinkLabel()
        Me.lklDescargadas = New System.Windows.Forms.LinkLabel()
        Me.lklLiquidadas = New System.Windows.Forms.LinkLabel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnBuscarHoja = New System.Windows.Forms.Button()
        Me.dtpDesdeHoja = New System.Windows.Forms.DateTimePicker()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.dtpHastaHoja = New System.Windows.Forms.DateTimePicker()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.colNumeroHojaRuta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVehiculo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUsuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.tbcPestanias.SuspendLayout()
        Me.tabHojaRuta.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.dgvHojaRuta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsHojaRuta.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.dgvComprobantesHoja, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.tsAgregarHR.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbcPestanias
        '
        Me.tbcPestanias.Controls.Add(Me.tabHojaRuta)
        Me.tbcPestanias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcPestanias.Location = New System.Drawing.Point(0, 0)
        Me.tbcPestanias.Name = "tbcPestanias"
        Me.tbcPestanias.SelectedIndex = 0
        Me.tbcPestanias.Size = New System.Drawing.Size(925, 561)
        Me.tbcPestanias.TabIndex = 1
        '
        'tabHojaRuta
        '
        Me.tabHojaRuta.BackColor = System.Drawing.Color.Transparent
        Me.tabHojaRuta.Controls.Add(Me.SplitContainer1)
        Me.tabHojaRuta.Controls.Add(Me.GroupBox5)
        Me.tabHojaRuta.Location = New System.Drawing.Point(4, 22)
        Me.tabHojaRuta.Name = "tabHojaRuta"
        Me.tabHojaRuta.Padding = New System.Windows.Forms.Padding(3)
        Me.tabHojaRuta.Size = New System.Drawing.Size(917, 535)
        Me.tabHojaRuta.TabIndex = 8
        Me.tabHojaRuta.Text = "Hojas de ruta"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(4, 48)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox7)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox6)
        Me.SplitContainer1.Size = New System.Drawing.Size(910, 487)
        Me.SplitContainer1.SplitterDistance = 523
        Me.SplitContainer1.SplitterWidth = 8
        Me.SplitContainer1.TabIndex = 67
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.dgvHojaRuta)
        Me.GroupBox7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox7.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox7.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(523, 487)
        Me.GroupBox7.TabIndex = 65
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Hojas de ruta"
        '
        'dgvHojaRuta
        '
        Me.dgvHojaRuta.AllowUserToAddRows = False
        Me.dgvHojaRuta.AllowUserToDeleteRows = False
        Me.dgvHojaRuta.AllowUserToResizeRows = False
        Me.dgvHojaRuta.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvHojaRuta.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNumeroHojaRuta, Me.DataGridViewTextBoxColumn13, Me.colVehiculo, Me.DataGridViewTextBoxColumn15, Me.colUsuario, Me.Column1})
        Me.dgvHojaRuta.ContextMenuStrip = Me.cmsHojaRuta
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(105, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHojaRuta.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvHojaRuta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvHojaRuta.Location = New System.Drawing.Point(3, 18)
        Me.dgvHojaRuta.MultiSelect = False
        Me.dgvHojaRuta.Name = "dgvHojaRuta"
        Me.dgvHojaRuta.ReadOnly = True
        Me.dgvHojaRuta.RowHeadersVisible = False
        Me.dgvHojaRuta.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHojaRuta.Size = New System.Drawing.Size(517, 466)
        Me.dgvHojaRuta.TabIndex = 13
        '
        'cmsHojaRuta
        '
        Me.cmsHojaRuta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnModificarHoja, Me.btnEliminar, Me.ToolStripSeparator3, Me.btnDespacharHR, Me.btnDescargarHR, Me.btnLiquidarHR, Me.ToolStripSeparator4, Me.btnHojaCarga, Me.btnProductosDevueltos, Me.btnHojaComprobantes, Me.btnComprobanteLiquidacionHR, Me.ToolStripSeparator5, Me.AlreroToolStripMenuItem})
        Me.cmsHojaRuta.Name = "cmdHojaRuta"
        Me.cmsHojaRuta.Size = New System.Drawing.Size(233, 242)
        '
        'btnModificarHoja
        '
        Me.btnModificarHoja.Name = "btnModificarHoja"
        Me.btnModificarHoja.Size = New System.Drawing.Size(232, 22)
        Me.btnModificarHoja.Text = "Modificar"
        '
        'btnEliminar
        '
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(232, 22)
        Me.btnEliminar.Text = "Eliminar"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(229, 6)
        '
        'btnDespacharHR
        '
        Me.btnDespacharHR.Image = CType(resources.GetObject("btnDespacharHR.Image"), System.Drawing.Image)
        Me.btnDespacharHR.Name = "btnDespacharHR"
        Me.btnDespacharHR.Size = New System.Drawing.Size(232, 22)
        Me.btnDespacharHR.Text = "A - Despachar HR"
        '
        'btnDescargarHR
        '
        Me.btnDescargarHR.Image = CType(resources.GetObject("btnDescargarHR.Image"), System.Drawing.Image)
        Me.btnDescargarHR.Name = "btnDescargarHR"
        Me.btnDescargarHR.Size = New System.Drawing.Size(232, 22)
        Me.btnDescargarHR.Text = "B - Descargar\Liquidar HR"
        '
        'btnLiquidarHR
        '
        Me.btnLiquidarHR.Image = CType(resources.GetObject("btnLiquidarHR.Image"), System.Drawing.Image)
        Me.btnLiquidarHR.Name = "btnLiquidarHR"
        Me.btnLiquidarHR.Size = New System.Drawing.Size(232, 22)
        Me.btnLiquidarHR.Text = "C - Liquidar $ HR"
        Me.btnLiquidarHR.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(229, 6)
        '
        'btnHojaCarga
        '
        Me.btnHojaCarga.Name = "btnHojaCarga"
        Me.btnHojaCarga.Size = New System.Drawing.Size(232, 22)
        Me.btnHojaCarga.Text = "Hoja de Carga"
        '
        'btnProductosDevueltos
        '
        Me.btnProductosDevueltos.Name = "btnProductosDevueltos"
        Me.btnProductosDevueltos.Size = New System.Drawing.Size(232, 22)
        Me.btnProductosDevueltos.Text = "Productos devueltos"
        '
        'btnHojaComprobantes
        '
        Me.btnHojaComprobantes.Name = "btnHojaComprobantes"
        Me.btnHojaComprobantes.Size = New System.Drawing.Size(232, 22)
        Me.btnHojaComprobantes.Text = "Hoja de Comprobantes"
        '
        'btnComprobanteLiquidacionHR
        '
        Me.btnComprobanteLiquidacionHR.Name = "btnComprobanteLiquidacionHR"
        Me.btnComprobanteLiquidacionHR.Size = New System.Drawing.Size(232, 22)
        Me.btnComprobanteLiquidacionHR.Text = "Comprobante Liquidación HR"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(229, 6)
        '
        'AlreroToolStripMenuItem
        '
        Me.AlreroToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SubirHojaDeRutaToolStripMenuItem})
        Me.AlreroToolStripMenuItem.Name = "AlreroToolStripMenuItem"
        Me.AlreroToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.AlreroToolStripMenuItem.Text = "Alrero"
        '
        'SubirHojaDeRutaToolStripMenuItem
        '
        Me.SubirHojaDeRutaToolStripMenuItem.Name = "SubirHojaDeRutaToolStripMenuItem"
        Me.SubirHojaDeRutaToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.SubirHojaDeRutaToolStripMenuItem.Text = "Subir Hoja de Ruta"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.dgvComprobantesHoja)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox6.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(379, 487)
        Me.GroupBox6.TabIndex = 66
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Comprobantes"
        '
        'dgvComprobantesHoja
        '
        Me.dgvComprobantesHoja.AllowUserToAddRows = False
        Me.dgvComprobantesHoja.AllowUserToDeleteRows = False
        Me.dgvComprobantesHoja.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvComprobantesHoja.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFactura_id, Me.DataGridViewTextBoxColumn7, Me.colCliente, Me.colTotal})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(105, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvComprobantesHoja.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvComprobantesHoja.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvComprobantesHoja.Location = New System.Drawing.Point(3, 18)
        Me.dgvComprobantesHoja.Name = "dgvComprobantesHoja"
        Me.dgvComprobantesHoja.ReadOnly = True
        Me.dgvComprobantesHoja.RowHeadersVisible = False
        Me.dgvComprobantesHoja.RowTemplate.Height = 24
        Me.dgvComprobantesHoja.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvComprobantesHoja.Size = New System.Drawing.Size(373, 466)
        Me.dgvComprobantesHoja.TabIndex = 43
        '
        'colFactura_id
        '
        Me.colFactura_id.DataPropertyName = "factura_id"
        Me.colFactura_id.HeaderText = "factura_id"
        Me.colFactura_id.Name = "colFactura_id"
        Me.colFactura_id.ReadOnly = True
        Me.colFactura_id.Visible = False
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "v_Comprobante"
        Me.DataGridViewTextBoxColumn7.HeaderText = "Nro."
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 60
        '
        'colCliente
        '
        Me.colCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colCliente.DataPropertyName = "v_ClienteAyN"
        Me.colCliente.HeaderText = "Cliente"
        Me.colCliente.Name = "colCliente"
        Me.colCliente.ReadOnly = True
        Me.colCliente.Width = 78
        '
        'colTotal
        '
        Me.colTotal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colTotal.DataPropertyName = "v_TotalComprobante"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle3.Format = "C2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colTotal.DefaultCellStyle = DataGridViewCellStyle3
        Me.colTotal.HeaderText = "Total $"
        Me.colTotal.Name = "colTotal"
        Me.colTotal.ReadOnly = True
        Me.colTotal.Width = 78
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.tsAgregarHR)
        Me.GroupBox5.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.btnBuscarHoja)
        Me.GroupBox5.Controls.Add(Me.dtpDesdeHoja)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.dtpHastaHoja)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.GroupBox5.Location = New System.Drawing.Point(2, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(912, 48)
        Me.GroupBox5.TabIndex = 63
        Me.GroupBox5.TabStop = False
        '
        'tsAgregarHR
        '
        Me.tsAgregarHR.Dock = System.Windows.Forms.DockStyle.None
        Me.tsAgregarHR.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tsAgregarHR.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsAgregarHR.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsdRemito})
        Me.tsAgregarHR.Location = New System.Drawing.Point(819, 13)
        Me.tsAgregarHR.Name = "tsAgregarHR"
        Me.tsAgregarHR.Size = New System.Drawing.Size(77, 25)
        Me.tsAgregarHR.TabIndex = 211
        Me.tsAgregarHR.Text = "ToolStrip1"
        '
        'tsdRemito
        '
        Me.tsdRemito.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAgregarNuevaHR, Me.btnAgregarHRVNL})
        Me.tsdRemito.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdRemito.Name = "tsdRemito"
        Me.tsdRemito.Size = New System.Drawing.Size(65, 22)
        Me.tsdRemito.Text = "Agregar"
        '
        'btnAgregarNuevaHR
        '
        Me.btnAgregarNuevaHR.Name = "btnAgregarNuevaHR"
        Me.btnAgregarNuevaHR.Size = New System.Drawing.Size(171, 22)
        Me.btnAgregarNuevaHR.Text = "Hoja de Ruta"
        '
        'btnAgregarHRVNL
        '
        Me.btnAgregarHRVNL.Name = "btnAgregarHRVNL"
        Me.btnAgregarHRVNL.Size = New System.Drawing.Size(171, 22)
        Me.btnAgregarHRVNL.Text = "Hoja de Ruta VNL"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.lklTodas)
        Me.FlowLayoutPanel1.Controls.Add(Me.lklNuevas)
        Me.FlowLayoutPanel1.Controls.Add(Me.lklDespachadas)
        Me.FlowLayoutPanel1.Controls.Add(Me.lklDescargadas)
        Me.FlowLayoutPanel1.Controls.Add(Me.lklLiquidadas)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(2, 12)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(488, 30)
        Me.FlowLayoutPanel1.TabIndex = 187
        '
        'lklTodas
        '
        Me.lklTodas.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lklTodas.AutoSize = True
        Me.lklTodas.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklTodas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lklTodas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lklTodas.LinkColor = System.Drawing.SystemColors.ControlText
        Me.lklTodas.Location = New System.Drawing.Point(3, 0)
        Me.lklTodas.Name = "lklTodas"
        Me.lklTodas.Size = New System.Drawing.Size(57, 18)
        Me.lklTodas.TabIndex = 181
        Me.lklTodas.TabStop = True
        Me.lklTodas.Text = "Todas"
        Me.lklTodas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lklTodas.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'lklNuevas
        '
        Me.lklNuevas.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lklNuevas.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklNuevas.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lklNuevas.Image = CType(resources.GetObject("lklNuevas.Image"), System.Drawing.Image)
        Me.lklNuevas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lklNuevas.LinkColor = System.Drawing.Color.DarkGoldenrod
        Me.lklNuevas.Location = New System.Drawing.Point(66, 0)
        Me.lklNuevas.Name = "lklNuevas"
        Me.lklNuevas.Size = New System.Drawing.Size(80, 27)
        Me.lklNuevas.TabIndex = 186
        Me.lklNuevas.TabStop = True
        Me.lklNuevas.Text = "Nuevas"
        Me.lklNuevas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lklNuevas.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'lklDespachadas
        '
        Me.lklDespachadas.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lklDespachadas.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklDespachadas.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lklDespachadas.Image = CType(resources.GetObject("lklDespachadas.Image"), System.Drawing.Image)
        Me.lklDespachadas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lklDespachadas.LinkColor = System.Drawing.Color.DarkGoldenrod
        Me.lklDespachadas.Location = New System.Drawing.Point(152, 0)
        Me.lklDespachadas.Name = "lklDespachadas"
        Me.lklDespachadas.Size = New System.Drawing.Size(114, 27)
        Me.lklDespachadas.TabIndex = 177
        Me.lklDespachadas.TabStop = True
        Me.lklDespachadas.Text = "Despachadas"
        Me.lklDespachadas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lklDespachadas.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'lklDescargadas
        '
        Me.lklDescargadas.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lklDescargadas.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklDescargadas.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lklDescargadas.Image = CType(resources.GetObject("lklDescargadas.Image"), System.Drawing.Image)
        Me.lklDescargadas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lklDescargadas.LinkColor = System.Drawing.Color.DarkGoldenrod
        Me.lklDescargadas.Location = New System.Drawing.Point(272, 0)
        Me.lklDescargadas.Name = "lklDescargadas"
        Me.lklDescargadas.Size = New System.Drawing.Size(106, 27)
        Me.lklDescargadas.TabIndex = 184
        Me.lklDescargadas.TabStop = True
        Me.lklDescargadas.Text = "Descargadas"
        Me.lklDescargadas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lklDescargadas.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'lklLiquidadas
        '
        Me.lklLiquidadas.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lklLiquidadas.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklLiquidadas.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lklLiquidadas.Image = CType(resources.GetObject("lklLiquidadas.Image"), System.Drawing.Image)
        Me.lklLiquidadas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lklLiquidadas.LinkColor = System.Drawing.Color.DarkGoldenrod
        Me.lklLiquidadas.Location = New System.Drawing.Point(384, 0)
        Me.lklLiquidadas.Name = "lklLiquidadas"
        Me.lklLiquidadas.Size = New System.Drawing.Size(93, 27)
        Me.lklLiquidadas.TabIndex = 179
        Me.lklLiquidadas.TabStop = True
        Me.lklLiquidadas.Text = "Liquidadas"
        Me.lklLiquidadas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lklLiquidadas.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(389, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(9, 13)
        Me.Label15.TabIndex = 185
        Me.Label15.Text = "|"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(276, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(9, 13)
        Me.Label12.TabIndex = 183
        Me.Label12.Text = "|"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(152, 19)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(9, 13)
        Me.Label14.TabIndex = 182
        Me.Label14.Text = "|"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(63, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(9, 13)
        Me.Label13.TabIndex = 177
        Me.Label13.Text = "|"
        '
        'btnBuscarHoja
        '
        Me.btnBuscarHoja.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarHoja.ForeColor = System.Drawing.Color.Black
        Me.btnBuscarHoja.Image = CType(resources.GetObject("btnBuscarHoja.Image"), System.Drawing.Image)
        Me.btnBuscarHoja.Location = New System.Drawing.Point(787, 13)
        Me.btnBuscarHoja.Name = "btnBuscarHoja"
        Me.btnBuscarHoja.Size = New System.Drawing.Size(29, 24)
        Me.btnBuscarHoja.TabIndex = 3
        Me.btnBuscarHoja.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBuscarHoja.UseVisualStyleBackColor = True
        '
        'dtpDesdeHoja
        '
        Me.dtpDesdeHoja.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDesdeHoja.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDesdeHoja.Location = New System.Drawing.Point(545, 15)
        Me.dtpDesdeHoja.Name = "dtpDesdeHoja"
        Me.dtpDesdeHoja.Size = New System.Drawing.Size(95, 21)
        Me.dtpDesdeHoja.TabIndex = 169
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(495, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 14)
        Me.Label10.TabIndex = 170
        Me.Label10.Text = "Desde"
        '
        'dtpHastaHoja
        '
        Me.dtpHastaHoja.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpHastaHoja.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpHastaHoja.Location = New System.Drawing.Point(689, 15)
        Me.dtpHastaHoja.Name = "dtpHastaHoja"
        Me.dtpHastaHoja.Size = New System.Drawing.Size(95, 21)
        Me.dtpHastaHoja.TabIndex = 171
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(143, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(9, 13)
        Me.Label11.TabIndex = 176
        Me.Label11.Text = "|"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(642, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 14)
        Me.Label3.TabIndex = 172
        Me.Label3.Text = "Hasta"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'colNumeroHojaRuta
        '
        Me.colNumeroHojaRuta.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colNumeroHojaRuta.DataPropertyName = "nro"
        Me.colNumeroHojaRuta.HeaderText = "Número"
        Me.colNumeroHojaRuta.Name = "colNumeroHojaRuta"
        Me.colNumeroHojaRuta.ReadOnly = True
        Me.colNumeroHojaRuta.Width = 84
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "fechahora"
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn13.HeaderText = "Fecha"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Width = 71
        '
        'colVehiculo
        '
        Me.colVehiculo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colVehiculo.DataPropertyName = "v_VehiculoDescripcion"
        Me.colVehiculo.HeaderText = "Vehículo"
        Me.colVehiculo.Name = "colVehiculo"
        Me.colVehiculo.ReadOnly = True
        Me.colVehiculo.Width = 88
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "v_CheferNombre"
        Me.DataGridViewTextBoxColumn15.HeaderText = "Chofer"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Width = 76
        '
        'colUsuario
        '
        Me.colUsuario.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colUsuario.DataPropertyName = "vUsuarioApeyNom"
        Me.colUsuario.HeaderText = "Usuario"
        Me.colUsuario.Name = "colUsuario"
        Me.colUsuario.ReadOnly = True
        Me.colUsuario.Width = 83
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column1.DataPropertyName = "v_estado"
        Me.Column1.HeaderText = "Estado"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column1.Width = 57
        '
        'FrmAdmHojaRutaBasica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(925, 561)
        Me.ContextMenuStrip = Me.cmsHojaRuta
        Me.Controls.Add(Me.tbcPestanias)
        Me.Name = "FrmAdmHojaRutaBasica"
        Me.Text = "Administrar Hojas de Ruta"
        Me.tbcPestanias.ResumeLayout(False)
        Me.tabHojaRuta.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.dgvHojaRuta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsHojaRuta.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.dgvComprobantesHoja, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.tsAgregarHR.ResumeLayout(False)
        Me.tsAgregarHR.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbcPestanias As TabControl
    Friend WithEvents cmsHojaRuta As ContextMenuStrip
    Friend WithEvents btnModificarHoja As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents btnDespacharHR As ToolStripMenuItem
    Friend WithEvents btnDescargarHR As ToolStripMenuItem
    Friend WithEvents btnLiquidarHR As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents btnHojaCarga As ToolStripMenuItem
    Friend WithEvents btnProductosDevueltos As ToolStripMenuItem
    Friend WithEvents btnHojaComprobantes As ToolStripMenuItem
    Friend WithEvents btnComprobanteLiquidacionHR As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents tabHojaRuta As TabPage
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents dgvHojaRuta As DataGridView
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents dgvComprobantesHoja As DataGridView
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents lklNuevas As LinkLabel
    Friend WithEvents Label15 As Label
    Friend WithEvents lklDescargadas As LinkLabel
    Friend WithEvents lklLiquidadas As LinkLabel
    Friend WithEvents Label12 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents lklTodas As LinkLabel
    Friend WithEvents btnBuscarHoja As Button
    Friend WithEvents dtpDesdeHoja As DateTimePicker
    Friend WithEvents Label10 As Label
    Friend WithEvents dtpHastaHoja As DateTimePicker
    Friend WithEvents Label11 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lklDespachadas As LinkLabel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Protected Friend WithEvents tsAgregarHR As ToolStrip
    Protected Friend WithEvents tsdRemito As ToolStripDropDownButton
    Protected Friend WithEvents btnAgregarNuevaHR As ToolStripMenuItem
    Friend WithEvents btnAgregarHRVNL As ToolStripMenuItem
    Friend WithEvents colFactura_id As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Friend WithEvents colCliente As DataGridViewTextBoxColumn
    Friend WithEvents colTotal As DataGridViewTextBoxColumn
    Friend WithEvents AlreroToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SubirHojaDeRutaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnEliminar As ToolStripMenuItem
    Friend WithEvents colNumeroHojaRuta As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As DataGridViewTextBoxColumn
    Friend WithEvents colVehiculo As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As DataGridViewTextBoxColumn
    Friend WithEvents colUsuario As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewImageColumn
End Class
