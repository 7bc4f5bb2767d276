<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVehiculo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmVehiculo))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnBuscar = New System.Windows.Forms.ToolStripButton()
        Me.pnlDatos = New System.Windows.Forms.Panel()
        Me.nudVolumen = New System.Windows.Forms.NumericUpDown()
        Me.nudPeso = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbxPertenece = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pbxFoto = New System.Windows.Forms.PictureBox()
        Me.dtpAnio = New System.Windows.Forms.DateTimePicker()
        Me.cbxModelo = New System.Windows.Forms.ComboBox()
        Me.cbxMarca = New System.Windows.Forms.ComboBox()
        Me.chkActivo = New System.Windows.Forms.CheckBox()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblChapa = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtChapa = New System.Windows.Forms.TextBox()
        Me.tsAbm = New System.Windows.Forms.ToolStrip()
        Me.btnNuevo = New System.Windows.Forms.ToolStripButton()
        Me.btnModificar = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.btnAceptar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.tsBuscador = New System.Windows.Forms.ToolStrip()
        Me.txtbuscar = New System.Windows.Forms.ToolStripTextBox()
        Me.btnCargarVehiculoEstado = New System.Windows.Forms.ToolStripButton()
        Me.btnVehiculoEstados = New System.Windows.Forms.ToolStripButton()
        Me.lblFiltroInactivos = New System.Windows.Forms.ToolStripLabel()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblSeleccion = New System.Windows.Forms.Label()
        Me.btnCancelarSel = New System.Windows.Forms.Button()
        Me.btnAceptarSel = New System.Windows.Forms.Button()
        Me.spcTodo = New System.Windows.Forms.SplitContainer()
        Me.spcGrilla = New System.Windows.Forms.SplitContainer()
        Me.chkMarcarTodos = New System.Windows.Forms.CheckBox()
        Me.dgvVehiculo = New System.Windows.Forms.DataGridView()
        Me.spcAbajo = New System.Windows.Forms.SplitContainer()
        Me.tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.chapa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colActivoVehiculo = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.pnlDatos.SuspendLayout()
        CType(Me.nudVolumen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPeso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxFoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsAbm.SuspendLayout()
        Me.tsBuscador.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spcTodo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcTodo.Panel1.SuspendLayout()
        Me.spcTodo.Panel2.SuspendLayout()
        Me.spcTodo.SuspendLayout()
        CType(Me.spcGrilla, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcGrilla.Panel1.SuspendLayout()
        Me.spcGrilla.Panel2.SuspendLayout()
        Me.spcGrilla.SuspendLayout()
        CType(Me.dgvVehiculo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spcAbajo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcAbajo.Panel1.SuspendLayout()
        Me.spcAbajo.Panel2.SuspendLayout()
        Me.spcAbajo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnBuscar
        '
        Me.btnBuscar.ForeColor = System.Drawing.Color.White
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"), System.Drawing.Image)
        Me.btnBuscar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(24, 24)
        '
        'pnlDatos
        '
        Me.pnlDatos.BackColor = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.pnlDatos.Controls.Add(Me.nudVolumen)
        Me.pnlDatos.Controls.Add(Me.nudPeso)
        Me.pnlDatos.Controls.Add(Me.Label8)
        Me.pnlDatos.Controls.Add(Me.Label7)
        Me.pnlDatos.Controls.Add(Me.cbxPertenece)
        Me.pnlDatos.Controls.Add(Me.Label6)
        Me.pnlDatos.Controls.Add(Me.Label1)
        Me.pnlDatos.Controls.Add(Me.pbxFoto)
        Me.pnlDatos.Controls.Add(Me.dtpAnio)
        Me.pnlDatos.Controls.Add(Me.cbxModelo)
        Me.pnlDatos.Controls.Add(Me.cbxMarca)
        Me.pnlDatos.Controls.Add(Me.chkActivo)
        Me.pnlDatos.Controls.Add(Me.txtDescripcion)
        Me.pnlDatos.Controls.Add(Me.Label4)
        Me.pnlDatos.Controls.Add(Me.lblChapa)
        Me.pnlDatos.Controls.Add(Me.Label2)
        Me.pnlDatos.Controls.Add(Me.Label5)
        Me.pnlDatos.Controls.Add(Me.Label3)
        Me.pnlDatos.Controls.Add(Me.txtChapa)
        Me.pnlDatos.Location = New System.Drawing.Point(6, 28)
        Me.pnlDatos.Name = "pnlDatos"
        Me.pnlDatos.Size = New System.Drawing.Size(651, 280)
        Me.pnlDatos.TabIndex = 8
        '
        'nudVolumen
        '
        Me.nudVolumen.Location = New System.Drawing.Point(250, 198)
        Me.nudVolumen.Name = "nudVolumen"
        Me.nudVolumen.Size = New System.Drawing.Size(74, 20)
        Me.nudVolumen.TabIndex = 15
        '
        'nudPeso
        '
        Me.nudPeso.Location = New System.Drawing.Point(113, 198)
        Me.nudPeso.Name = "nudPeso"
        Me.nudPeso.Size = New System.Drawing.Size(74, 20)
        Me.nudPeso.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(193, 202)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Volumen:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(73, 202)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Peso:"
        '
        'cbxPertenece
        '
        Me.cbxPertenece.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxPertenece.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbxPertenece.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbxPertenece.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPertenece.FormattingEnabled = True
        Me.cbxPertenece.Location = New System.Drawing.Point(71, 225)
        Me.cbxPertenece.Name = "cbxPertenece"
        Me.cbxPertenece.Size = New System.Drawing.Size(253, 21)
        Me.cbxPertenece.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(6, 228)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Pertenece:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(463, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Foto del Modelo"
        '
        'pbxFoto
        '
        Me.pbxFoto.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.pbxFoto.Location = New System.Drawing.Point(330, 4)
        Me.pbxFoto.Name = "pbxFoto"
        Me.pbxFoto.Size = New System.Drawing.Size(312, 268)
        Me.pbxFoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbxFoto.TabIndex = 1
        Me.pbxFoto.TabStop = False
        Me.pbxFoto.Visible = False
        '
        'dtpAnio
        '
        Me.dtpAnio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpAnio.CustomFormat = "yyyy"
        Me.dtpAnio.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAnio.Location = New System.Drawing.Point(155, 84)
        Me.dtpAnio.Name = "dtpAnio"
        Me.dtpAnio.ShowUpDown = True
        Me.dtpAnio.Size = New System.Drawing.Size(71, 20)
        Me.dtpAnio.TabIndex = 4
        '
        'cbxModelo
        '
        Me.cbxModelo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxModelo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbxModelo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbxModelo.FormattingEnabled = True
        Me.cbxModelo.Location = New System.Drawing.Point(54, 59)
        Me.cbxModelo.Name = "cbxModelo"
        Me.cbxModelo.Size = New System.Drawing.Size(270, 21)
        Me.cbxModelo.TabIndex = 3
        '
        'cbxMarca
        '
        Me.cbxMarca.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxMarca.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbxMarca.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbxMarca.Location = New System.Drawing.Point(54, 32)
        Me.cbxMarca.Name = "cbxMarca"
        Me.cbxMarca.Size = New System.Drawing.Size(270, 21)
        Me.cbxMarca.TabIndex = 2
        '
        'chkActivo
        '
        Me.chkActivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkActivo.AutoSize = True
        Me.chkActivo.Checked = True
        Me.chkActivo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkActivo.ForeColor = System.Drawing.Color.White
        Me.chkActivo.Location = New System.Drawing.Point(232, 87)
        Me.chkActivo.Name = "chkActivo"
        Me.chkActivo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkActivo.Size = New System.Drawing.Size(56, 17)
        Me.chkActivo.TabIndex = 5
        Me.chkActivo.Text = "Activo"
        Me.chkActivo.UseVisualStyleBackColor = True
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(54, 110)
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(270, 81)
        Me.txtDescripcion.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(13, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Marca:"
        '
        'lblChapa
        '
        Me.lblChapa.AutoSize = True
        Me.lblChapa.ForeColor = System.Drawing.Color.White
        Me.lblChapa.Location = New System.Drawing.Point(8, 9)
        Me.lblChapa.Name = "lblChapa"
        Me.lblChapa.Size = New System.Drawing.Size(41, 13)
        Me.lblChapa.TabIndex = 1
        Me.lblChapa.Text = "Chapa:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(118, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Año:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(8, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Modelo:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(10, 114)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Detalle:"
        '
        'txtChapa
        '
        Me.txtChapa.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtChapa.Location = New System.Drawing.Point(54, 6)
        Me.txtChapa.Name = "txtChapa"
        Me.txtChapa.Size = New System.Drawing.Size(106, 20)
        Me.txtChapa.TabIndex = 0
        '
        'tsAbm
        '
        Me.tsAbm.BackColor = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.tsAbm.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsAbm.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNuevo, Me.btnModificar, Me.btnEliminar, Me.btnAceptar, Me.btnCancelar})
        Me.tsAbm.Location = New System.Drawing.Point(0, 0)
        Me.tsAbm.Name = "tsAbm"
        Me.tsAbm.Size = New System.Drawing.Size(660, 27)
        Me.tsAbm.TabIndex = 0
        Me.tsAbm.Text = "ToolStrip1"
        '
        'btnNuevo
        '
        Me.btnNuevo.ForeColor = System.Drawing.Color.White
        Me.btnNuevo.Image = CType(resources.GetObject("btnNuevo.Image"), System.Drawing.Image)
        Me.btnNuevo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(66, 24)
        Me.btnNuevo.Text = "&Nuevo"
        '
        'btnModificar
        '
        Me.btnModificar.ForeColor = System.Drawing.Color.White
        Me.btnModificar.Image = CType(resources.GetObject("btnModificar.Image"), System.Drawing.Image)
        Me.btnModificar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(82, 24)
        Me.btnModificar.Text = "&Modificar"
        '
        'btnEliminar
        '
        Me.btnEliminar.ForeColor = System.Drawing.Color.White
        Me.btnEliminar.Image = CType(resources.GetObject("btnEliminar.Image"), System.Drawing.Image)
        Me.btnEliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(74, 24)
        Me.btnEliminar.Text = "&Eliminar"
        '
        'btnAceptar
        '
        Me.btnAceptar.ForeColor = System.Drawing.Color.White
        Me.btnAceptar.Image = CType(resources.GetObject("btnAceptar.Image"), System.Drawing.Image)
        Me.btnAceptar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(73, 24)
        Me.btnAceptar.Text = "&Guardar"
        '
        'btnCancelar
        '
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(77, 24)
        Me.btnCancelar.Text = "&Cancelar"
        '
        'tsBuscador
        '
        Me.tsBuscador.BackColor = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.tsBuscador.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsBuscador.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtbuscar, Me.btnBuscar, Me.btnCargarVehiculoEstado, Me.btnVehiculoEstados, Me.lblFiltroInactivos})
        Me.tsBuscador.Location = New System.Drawing.Point(0, 0)
        Me.tsBuscador.Name = "tsBuscador"
        Me.tsBuscador.Size = New System.Drawing.Size(660, 27)
        Me.tsBuscador.TabIndex = 15
        Me.tsBuscador.Text = "ToolStrip2"
        '
        'txtbuscar
        '
        Me.txtbuscar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtbuscar.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtbuscar.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtbuscar.ForeColor = System.Drawing.Color.Black
        Me.txtbuscar.Name = "txtbuscar"
        Me.txtbuscar.Size = New System.Drawing.Size(200, 27)
        '
        'btnCargarVehiculoEstado
        '
        Me.btnCargarVehiculoEstado.Image = CType(resources.GetObject("btnCargarVehiculoEstado.Image"), System.Drawing.Image)
        Me.btnCargarVehiculoEstado.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCargarVehiculoEstado.Margin = New System.Windows.Forms.Padding(30, 1, 0, 2)
        Me.btnCargarVehiculoEstado.Name = "btnCargarVehiculoEstado"
        Me.btnCargarVehiculoEstado.Size = New System.Drawing.Size(93, 24)
        Me.btnCargarVehiculoEstado.Text = "Vuelta Auto"
        Me.btnCargarVehiculoEstado.ToolTipText = "Cargar una Vuelta Auto"
        '
        'btnVehiculoEstados
        '
        Me.btnVehiculoEstados.Image = CType(resources.GetObject("btnVehiculoEstados.Image"), System.Drawing.Image)
        Me.btnVehiculoEstados.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnVehiculoEstados.Name = "btnVehiculoEstados"
        Me.btnVehiculoEstados.Size = New System.Drawing.Size(79, 24)
        Me.btnVehiculoEstados.Text = "Histórico"
        Me.btnVehiculoEstados.ToolTipText = "Historial de Vueltas al Auto"
        '
        'lblFiltroInactivos
        '
        Me.lblFiltroInactivos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFiltroInactivos.IsLink = True
        Me.lblFiltroInactivos.Name = "lblFiltroInactivos"
        Me.lblFiltroInactivos.Size = New System.Drawing.Size(54, 24)
        Me.lblFiltroInactivos.Text = "Inactivos"
        Me.lblFiltroInactivos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFiltroInactivos.ToolTipText = "Mostrar Vehículos Inactivos"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'lblSeleccion
        '
        Me.lblSeleccion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSeleccion.AutoEllipsis = True
        Me.lblSeleccion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeleccion.Location = New System.Drawing.Point(3, 5)
        Me.lblSeleccion.Name = "lblSeleccion"
        Me.lblSeleccion.Size = New System.Drawing.Size(463, 13)
        Me.lblSeleccion.TabIndex = 1
        Me.lblSeleccion.Text = "(Seleccione un vehículo...)"
        '
        'btnCancelarSel
        '
        Me.btnCancelarSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelarSel.Location = New System.Drawing.Point(563, 5)
        Me.btnCancelarSel.Name = "btnCancelarSel"
        Me.btnCancelarSel.Size = New System.Drawing.Size(84, 23)
        Me.btnCancelarSel.TabIndex = 0
        Me.btnCancelarSel.Text = "&Cancelar"
        Me.btnCancelarSel.UseVisualStyleBackColor = True
        '
        'btnAceptarSel
        '
        Me.btnAceptarSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptarSel.Location = New System.Drawing.Point(472, 5)
        Me.btnAceptarSel.Name = "btnAceptarSel"
        Me.btnAceptarSel.Size = New System.Drawing.Size(85, 23)
        Me.btnAceptarSel.TabIndex = 0
        Me.btnAceptarSel.Text = "&Aceptar"
        Me.btnAceptarSel.UseVisualStyleBackColor = True
        '
        'spcTodo
        '
        Me.spcTodo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcTodo.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.spcTodo.IsSplitterFixed = True
        Me.spcTodo.Location = New System.Drawing.Point(0, 0)
        Me.spcTodo.Name = "spcTodo"
        Me.spcTodo.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcTodo.Panel1
        '
        Me.spcTodo.Panel1.Controls.Add(Me.spcGrilla)
        Me.spcTodo.Panel1.Controls.Add(Me.tsBuscador)
        '
        'spcTodo.Panel2
        '
        Me.spcTodo.Panel2.Controls.Add(Me.spcAbajo)
        Me.spcTodo.Size = New System.Drawing.Size(660, 698)
        Me.spcTodo.SplitterDistance = 321
        Me.spcTodo.TabIndex = 17
        '
        'spcGrilla
        '
        Me.spcGrilla.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcGrilla.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcGrilla.IsSplitterFixed = True
        Me.spcGrilla.Location = New System.Drawing.Point(0, 27)
        Me.spcGrilla.Name = "spcGrilla"
        Me.spcGrilla.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcGrilla.Panel1
        '
        Me.spcGrilla.Panel1.Controls.Add(Me.chkMarcarTodos)
        '
        'spcGrilla.Panel2
        '
        Me.spcGrilla.Panel2.Controls.Add(Me.dgvVehiculo)
        Me.spcGrilla.Size = New System.Drawing.Size(660, 294)
        Me.spcGrilla.SplitterDistance = 25
        Me.spcGrilla.TabIndex = 16
        '
        'chkMarcarTodos
        '
        Me.chkMarcarTodos.AutoSize = True
        Me.chkMarcarTodos.Location = New System.Drawing.Point(3, 5)
        Me.chkMarcarTodos.Name = "chkMarcarTodos"
        Me.chkMarcarTodos.Size = New System.Drawing.Size(92, 17)
        Me.chkMarcarTodos.TabIndex = 4
        Me.chkMarcarTodos.Text = "Marcar Todos"
        Me.chkMarcarTodos.UseVisualStyleBackColor = True
        '
        'dgvVehiculo
        '
        Me.dgvVehiculo.AllowUserToAddRows = False
        Me.dgvVehiculo.AllowUserToDeleteRows = False
        Me.dgvVehiculo.AllowUserToOrderColumns = True
        Me.dgvVehiculo.AllowUserToResizeRows = False
        Me.dgvVehiculo.BackgroundColor = System.Drawing.Color.Silver
        Me.dgvVehiculo.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.875!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvVehiculo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvVehiculo.ColumnHeadersHeight = 46
        Me.dgvVehiculo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvVehiculo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.chapa, Me.descripcion, Me.colActivoVehiculo})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvVehiculo.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgvVehiculo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvVehiculo.Location = New System.Drawing.Point(0, 0)
        Me.dgvVehiculo.MultiSelect = False
        Me.dgvVehiculo.Name = "dgvVehiculo"
        Me.dgvVehiculo.RowHeadersVisible = False
        Me.dgvVehiculo.RowHeadersWidth = 82
        Me.dgvVehiculo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvVehiculo.Size = New System.Drawing.Size(660, 265)
        Me.dgvVehiculo.TabIndex = 14
        '
        'spcAbajo
        '
        Me.spcAbajo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcAbajo.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.spcAbajo.IsSplitterFixed = True
        Me.spcAbajo.Location = New System.Drawing.Point(0, 0)
        Me.spcAbajo.Name = "spcAbajo"
        Me.spcAbajo.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcAbajo.Panel1
        '
        Me.spcAbajo.Panel1.Controls.Add(Me.pnlDatos)
        Me.spcAbajo.Panel1.Controls.Add(Me.tsAbm)
        '
        'spcAbajo.Panel2
        '
        Me.spcAbajo.Panel2.Controls.Add(Me.lblSeleccion)
        Me.spcAbajo.Panel2.Controls.Add(Me.btnCancelarSel)
        Me.spcAbajo.Panel2.Controls.Add(Me.btnAceptarSel)
        Me.spcAbajo.Size = New System.Drawing.Size(660, 373)
        Me.spcAbajo.SplitterDistance = 315
        Me.spcAbajo.TabIndex = 0
        '
        'colCheck
        '
        Me.colCheck.HeaderText = ""
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCheck.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colCheck.Width = 30
        '
        'chapa
        '
        Me.chapa.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.chapa.DataPropertyName = "chapa"
        Me.chapa.HeaderText = "Chapa"
        Me.chapa.MinimumWidth = 10
        Me.chapa.Name = "chapa"
        Me.chapa.Width = 63
        '
        'descripcion
        '
        Me.descripcion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.descripcion.DataPropertyName = "vMarcaModelo"
        Me.descripcion.HeaderText = "Descripción"
        Me.descripcion.MinimumWidth = 10
        Me.descripcion.Name = "descripcion"
        '
        'colActivoVehiculo
        '
        Me.colActivoVehiculo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colActivoVehiculo.DataPropertyName = "activo"
        Me.colActivoVehiculo.HeaderText = "Activo"
        Me.colActivoVehiculo.MinimumWidth = 10
        Me.colActivoVehiculo.Name = "colActivoVehiculo"
        Me.colActivoVehiculo.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colActivoVehiculo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colActivoVehiculo.Width = 62
        '
        'FrmVehiculo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.ClientSize = New System.Drawing.Size(660, 698)
        Me.Controls.Add(Me.spcTodo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmVehiculo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Administrar Vehículos"
        Me.pnlDatos.ResumeLayout(False)
        Me.pnlDatos.PerformLayout()
        CType(Me.nudVolumen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPeso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxFoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsAbm.ResumeLayout(False)
        Me.tsAbm.PerformLayout()
        Me.tsBuscador.ResumeLayout(False)
        Me.tsBuscador.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcTodo.Panel1.ResumeLayout(False)
        Me.spcTodo.Panel1.PerformLayout()
        Me.spcTodo.Panel2.ResumeLayout(False)
        CType(Me.spcTodo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcTodo.ResumeLayout(False)
        Me.spcGrilla.Panel1.ResumeLayout(False)
        Me.spcGrilla.Panel1.PerformLayout()
        Me.spcGrilla.Panel2.ResumeLayout(False)
        CType(Me.spcGrilla, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcGrilla.ResumeLayout(False)
        CType(Me.dgvVehiculo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcAbajo.Panel1.ResumeLayout(False)
        Me.spcAbajo.Panel1.PerformLayout()
        Me.spcAbajo.Panel2.ResumeLayout(False)
        CType(Me.spcAbajo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcAbajo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnBuscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlDatos As System.Windows.Forms.Panel
    Friend WithEvents chkActivo As System.Windows.Forms.CheckBox
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents lblChapa As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtChapa As System.Windows.Forms.TextBox
    Friend WithEvents tsAbm As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNuevo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnModificar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAceptar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBuscador As System.Windows.Forms.ToolStrip
    Friend WithEvents txtbuscar As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblSeleccion As System.Windows.Forms.Label
    Friend WithEvents btnCancelarSel As System.Windows.Forms.Button
    Friend WithEvents btnAceptarSel As System.Windows.Forms.Button
    Friend WithEvents spcTodo As System.Windows.Forms.SplitContainer
    Friend WithEvents spcAbajo As System.Windows.Forms.SplitContainer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbxModelo As System.Windows.Forms.ComboBox
    Friend WithEvents cbxMarca As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpAnio As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnVehiculoEstados As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblFiltroInactivos As System.Windows.Forms.ToolStripLabel
    Protected WithEvents btnCargarVehiculoEstado As System.Windows.Forms.ToolStripButton
    Friend WithEvents pbxFoto As System.Windows.Forms.PictureBox
    Friend WithEvents tip As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbxPertenece As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents nudVolumen As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudPeso As System.Windows.Forms.NumericUpDown
    Friend WithEvents spcGrilla As System.Windows.Forms.SplitContainer
    Protected Friend WithEvents dgvVehiculo As System.Windows.Forms.DataGridView
    Friend WithEvents chkMarcarTodos As System.Windows.Forms.CheckBox
    Friend WithEvents colCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents chapa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents descripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colActivoVehiculo As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
