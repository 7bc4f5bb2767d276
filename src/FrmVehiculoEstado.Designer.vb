<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVehiculoEstado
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmVehiculoEstado))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.spcTodo = New System.Windows.Forms.SplitContainer()
        Me.dgvVehiculoEstado = New System.Windows.Forms.DataGridView()
        Me.colFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.lblDesde = New System.Windows.Forms.Label()
        Me.dtpHasta = New System.Windows.Forms.DateTimePicker()
        Me.dtpDesde = New System.Windows.Forms.DateTimePicker()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.lblNeumaticos = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.pnlNeumaticoAux = New System.Windows.Forms.Panel()
        Me.txtPresRecomAux = New System.Windows.Forms.TextBox()
        Me.txtMarcaAux = New System.Windows.Forms.TextBox()
        Me.txtPresionAux = New System.Windows.Forms.TextBox()
        Me.chkReemplazarAux = New System.Windows.Forms.CheckBox()
        Me.chkOkAux = New System.Windows.Forms.CheckBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtProfundidadAux = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.chkValvulaAux = New System.Windows.Forms.CheckBox()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.pnlNeumaticoTD = New System.Windows.Forms.Panel()
        Me.txtMarcaTD = New System.Windows.Forms.TextBox()
        Me.chkReemplazarTD = New System.Windows.Forms.CheckBox()
        Me.chkOkTD = New System.Windows.Forms.CheckBox()
        Me.txtPresRecomTD = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtProfundidadTD = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtPresionTD = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.chkValvulaTD = New System.Windows.Forms.CheckBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.pnlNeumaticoDD = New System.Windows.Forms.Panel()
        Me.txtMarcaDD = New System.Windows.Forms.TextBox()
        Me.chkReemplazarDD = New System.Windows.Forms.CheckBox()
        Me.chkOkDD = New System.Windows.Forms.CheckBox()
        Me.txtPresRecomDD = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtProfundidadDD = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtPresionDD = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkValvulaDD = New System.Windows.Forms.CheckBox()
        Me.txtKmPromedio = New System.Windows.Forms.TextBox()
        Me.txtDimensionNeum = New System.Windows.Forms.TextBox()
        Me.txtkmActual = New System.Windows.Forms.TextBox()
        Me.pnlNeumaticoTI = New System.Windows.Forms.Panel()
        Me.txtMarcaTI = New System.Windows.Forms.TextBox()
        Me.chkReemplazarTI = New System.Windows.Forms.CheckBox()
        Me.chkOkTI = New System.Windows.Forms.CheckBox()
        Me.txtPresRecomTI = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtProfundidadTI = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtPresionTI = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkValvulaTI = New System.Windows.Forms.CheckBox()
        Me.pnlNeumaticoDI = New System.Windows.Forms.Panel()
        Me.txtMarcaDI = New System.Windows.Forms.TextBox()
        Me.chkReemplazarDI = New System.Windows.Forms.CheckBox()
        Me.chkOkDI = New System.Windows.Forms.CheckBox()
        Me.txtPresRecomDI = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtProfundidadDI = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPresionDI = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkValvulaDI = New System.Windows.Forms.CheckBox()
        Me.pbxVehiculo = New System.Windows.Forms.PictureBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.lblLimiteLegal = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.spcTodo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcTodo.Panel1.SuspendLayout()
        Me.spcTodo.Panel2.SuspendLayout()
        Me.spcTodo.SuspendLayout()
        CType(Me.dgvVehiculoEstado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNeumaticoAux.SuspendLayout()
        Me.pnlNeumaticoTD.SuspendLayout()
        Me.pnlNeumaticoDD.SuspendLayout()
        Me.pnlNeumaticoTI.SuspendLayout()
        Me.pnlNeumaticoDI.SuspendLayout()
        CType(Me.pbxVehiculo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 499)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(838, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'spcTodo
        '
        Me.spcTodo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcTodo.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcTodo.IsSplitterFixed = True
        Me.spcTodo.Location = New System.Drawing.Point(0, 0)
        Me.spcTodo.Name = "spcTodo"
        '
        'spcTodo.Panel1
        '
        Me.spcTodo.Panel1.Controls.Add(Me.dgvVehiculoEstado)
        Me.spcTodo.Panel1.Controls.Add(Me.Label42)
        Me.spcTodo.Panel1.Controls.Add(Me.lblDesde)
        Me.spcTodo.Panel1.Controls.Add(Me.dtpHasta)
        Me.spcTodo.Panel1.Controls.Add(Me.dtpDesde)
        '
        'spcTodo.Panel2
        '
        Me.spcTodo.Panel2.Controls.Add(Me.btnCancelar)
        Me.spcTodo.Panel2.Controls.Add(Me.btnAceptar)
        Me.spcTodo.Panel2.Controls.Add(Me.Label41)
        Me.spcTodo.Panel2.Controls.Add(Me.Label36)
        Me.spcTodo.Panel2.Controls.Add(Me.lblNeumaticos)
        Me.spcTodo.Panel2.Controls.Add(Me.Label38)
        Me.spcTodo.Panel2.Controls.Add(Me.pnlNeumaticoAux)
        Me.spcTodo.Panel2.Controls.Add(Me.lblFecha)
        Me.spcTodo.Panel2.Controls.Add(Me.pnlNeumaticoTD)
        Me.spcTodo.Panel2.Controls.Add(Me.Label37)
        Me.spcTodo.Panel2.Controls.Add(Me.pnlNeumaticoDD)
        Me.spcTodo.Panel2.Controls.Add(Me.txtKmPromedio)
        Me.spcTodo.Panel2.Controls.Add(Me.txtDimensionNeum)
        Me.spcTodo.Panel2.Controls.Add(Me.txtkmActual)
        Me.spcTodo.Panel2.Controls.Add(Me.pnlNeumaticoTI)
        Me.spcTodo.Panel2.Controls.Add(Me.pnlNeumaticoDI)
        Me.spcTodo.Panel2.Controls.Add(Me.pbxVehiculo)
        Me.spcTodo.Panel2.Controls.Add(Me.Label40)
        Me.spcTodo.Panel2.Controls.Add(Me.lblLimiteLegal)
        Me.spcTodo.Panel2.Controls.Add(Me.Label39)
        Me.spcTodo.Size = New System.Drawing.Size(838, 499)
        Me.spcTodo.SplitterDistance = 180
        Me.spcTodo.SplitterWidth = 8
        Me.spcTodo.TabIndex = 1
        '
        'dgvVehiculoEstado
        '
        Me.dgvVehiculoEstado.AllowUserToAddRows = False
        Me.dgvVehiculoEstado.AllowUserToDeleteRows = False
        Me.dgvVehiculoEstado.AllowUserToResizeRows = False
        Me.dgvVehiculoEstado.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvVehiculoEstado.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvVehiculoEstado.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvVehiculoEstado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVehiculoEstado.ColumnHeadersVisible = False
        Me.dgvVehiculoEstado.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFecha})
        Me.dgvVehiculoEstado.Location = New System.Drawing.Point(11, 117)
        Me.dgvVehiculoEstado.MultiSelect = False
        Me.dgvVehiculoEstado.Name = "dgvVehiculoEstado"
        Me.dgvVehiculoEstado.ReadOnly = True
        Me.dgvVehiculoEstado.RowHeadersVisible = False
        Me.dgvVehiculoEstado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvVehiculoEstado.Size = New System.Drawing.Size(159, 377)
        Me.dgvVehiculoEstado.TabIndex = 2
        '
        'colFecha
        '
        Me.colFecha.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFecha.DataPropertyName = "fechahora"
        DataGridViewCellStyle1.Format = "g"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colFecha.DefaultCellStyle = DataGridViewCellStyle1
        Me.colFecha.HeaderText = "Fecha"
        Me.colFecha.Name = "colFecha"
        Me.colFecha.ReadOnly = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(20, 67)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(38, 13)
        Me.Label42.TabIndex = 1
        Me.Label42.Text = "Hasta:"
        '
        'lblDesde
        '
        Me.lblDesde.AutoSize = True
        Me.lblDesde.Location = New System.Drawing.Point(20, 23)
        Me.lblDesde.Name = "lblDesde"
        Me.lblDesde.Size = New System.Drawing.Size(41, 13)
        Me.lblDesde.TabIndex = 1
        Me.lblDesde.Text = "Desde:"
        '
        'dtpHasta
        '
        Me.dtpHasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpHasta.Location = New System.Drawing.Point(19, 86)
        Me.dtpHasta.Name = "dtpHasta"
        Me.dtpHasta.Size = New System.Drawing.Size(112, 20)
        Me.dtpHasta.TabIndex = 1
        '
        'dtpDesde
        '
        Me.dtpDesde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDesde.Location = New System.Drawing.Point(19, 42)
        Me.dtpDesde.Name = "dtpDesde"
        Me.dtpDesde.Size = New System.Drawing.Size(112, 20)
        Me.dtpDesde.TabIndex = 0
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.Location = New System.Drawing.Point(545, 36)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 11
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Image = CType(resources.GetObject("btnAceptar.Image"), System.Drawing.Image)
        Me.btnAceptar.Location = New System.Drawing.Point(464, 36)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 10
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(91, 427)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(40, 12)
        Me.Label41.TabIndex = 38
        Me.Label41.Text = "Auxilio"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(11, 38)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(62, 15)
        Me.Label36.TabIndex = 45
        Me.Label36.Text = "Vehículo"
        '
        'lblNeumaticos
        '
        Me.lblNeumaticos.AutoSize = True
        Me.lblNeumaticos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNeumaticos.Location = New System.Drawing.Point(11, 72)
        Me.lblNeumaticos.Name = "lblNeumaticos"
        Me.lblNeumaticos.Size = New System.Drawing.Size(83, 15)
        Me.lblNeumaticos.TabIndex = 44
        Me.lblNeumaticos.Text = "Neumáticos"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(265, 40)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(115, 13)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "Km Promedio Mensual:"
        '
        'pnlNeumaticoAux
        '
        Me.pnlNeumaticoAux.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnlNeumaticoAux.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlNeumaticoAux.Controls.Add(Me.txtPresRecomAux)
        Me.pnlNeumaticoAux.Controls.Add(Me.txtMarcaAux)
        Me.pnlNeumaticoAux.Controls.Add(Me.txtPresionAux)
        Me.pnlNeumaticoAux.Controls.Add(Me.chkReemplazarAux)
        Me.pnlNeumaticoAux.Controls.Add(Me.chkOkAux)
        Me.pnlNeumaticoAux.Controls.Add(Me.Label32)
        Me.pnlNeumaticoAux.Controls.Add(Me.Label26)
        Me.pnlNeumaticoAux.Controls.Add(Me.txtProfundidadAux)
        Me.pnlNeumaticoAux.Controls.Add(Me.Label27)
        Me.pnlNeumaticoAux.Controls.Add(Me.Label28)
        Me.pnlNeumaticoAux.Controls.Add(Me.Label29)
        Me.pnlNeumaticoAux.Controls.Add(Me.Label30)
        Me.pnlNeumaticoAux.Controls.Add(Me.Label31)
        Me.pnlNeumaticoAux.Controls.Add(Me.chkValvulaAux)
        Me.pnlNeumaticoAux.Location = New System.Drawing.Point(85, 433)
        Me.pnlNeumaticoAux.Name = "pnlNeumaticoAux"
        Me.pnlNeumaticoAux.Size = New System.Drawing.Size(432, 59)
        Me.pnlNeumaticoAux.TabIndex = 5
        '
        'txtPresRecomAux
        '
        Me.txtPresRecomAux.Location = New System.Drawing.Point(357, 7)
        Me.txtPresRecomAux.Name = "txtPresRecomAux"
        Me.txtPresRecomAux.Size = New System.Drawing.Size(47, 20)
        Me.txtPresRecomAux.TabIndex = 2
        Me.txtPresRecomAux.Tag = "presion_recom_auxilio"
        '
        'txtMarcaAux
        '
        Me.txtMarcaAux.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMarcaAux.Location = New System.Drawing.Point(73, 31)
        Me.txtMarcaAux.Name = "txtMarcaAux"
        Me.txtMarcaAux.Size = New System.Drawing.Size(135, 20)
        Me.txtMarcaAux.TabIndex = 3
        Me.txtMarcaAux.Tag = "marca_auxilio"
        '
        'txtPresionAux
        '
        Me.txtPresionAux.Location = New System.Drawing.Point(227, 7)
        Me.txtPresionAux.Name = "txtPresionAux"
        Me.txtPresionAux.Size = New System.Drawing.Size(47, 20)
        Me.txtPresionAux.TabIndex = 1
        Me.txtPresionAux.Tag = "presion_auxilio"
        '
        'chkReemplazarAux
        '
        Me.chkReemplazarAux.AutoSize = True
        Me.chkReemplazarAux.Location = New System.Drawing.Point(273, 33)
        Me.chkReemplazarAux.Name = "chkReemplazarAux"
        Me.chkReemplazarAux.Size = New System.Drawing.Size(82, 17)
        Me.chkReemplazarAux.TabIndex = 5
        Me.chkReemplazarAux.Tag = "reemplazar_auxilio"
        Me.chkReemplazarAux.Text = "Reemplazar"
        Me.chkReemplazarAux.UseVisualStyleBackColor = True
        '
        'chkOkAux
        '
        Me.chkOkAux.AutoSize = True
        Me.chkOkAux.Location = New System.Drawing.Point(227, 34)
        Me.chkOkAux.Name = "chkOkAux"
        Me.chkOkAux.Size = New System.Drawing.Size(40, 17)
        Me.chkOkAux.TabIndex = 4
        Me.chkOkAux.Tag = "ok_auxilio"
        Me.chkOkAux.Text = "Ok"
        Me.chkOkAux.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(28, 34)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(40, 13)
        Me.Label32.TabIndex = 2
        Me.Label32.Text = "Marca:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(298, 11)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(57, 13)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "P. Recom:"
        '
        'txtProfundidadAux
        '
        Me.txtProfundidadAux.Location = New System.Drawing.Point(73, 7)
        Me.txtProfundidadAux.Name = "txtProfundidadAux"
        Me.txtProfundidadAux.Size = New System.Drawing.Size(47, 20)
        Me.txtProfundidadAux.TabIndex = 0
        Me.txtProfundidadAux.Tag = "profundidad_auxilio"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(147, 11)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(78, 13)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Presión Actual:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(4, 11)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(67, 13)
        Me.Label28.TabIndex = 2
        Me.Label28.Text = "Profundidad:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(122, 11)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(23, 13)
        Me.Label29.TabIndex = 2
        Me.Label29.Text = "mm"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(406, 11)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(20, 13)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "lbs"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(276, 11)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(20, 13)
        Me.Label31.TabIndex = 2
        Me.Label31.Text = "lbs"
        '
        'chkValvulaAux
        '
        Me.chkValvulaAux.Location = New System.Drawing.Point(357, 24)
        Me.chkValvulaAux.Name = "chkValvulaAux"
        Me.chkValvulaAux.Size = New System.Drawing.Size(65, 36)
        Me.chkValvulaAux.TabIndex = 6
        Me.chkValvulaAux.Tag = "cambiar_valvula_auxilio"
        Me.chkValvulaAux.Text = "Cambiar Válvula"
        Me.chkValvulaAux.UseVisualStyleBackColor = True
        '
        'lblFecha
        '
        Me.lblFecha.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFecha.AutoEllipsis = True
        Me.lblFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFecha.Location = New System.Drawing.Point(419, 16)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(202, 13)
        Me.lblFecha.TabIndex = 36
        Me.lblFecha.Text = "01/01/1900"
        Me.lblFecha.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlNeumaticoTD
        '
        Me.pnlNeumaticoTD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNeumaticoTD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlNeumaticoTD.Controls.Add(Me.txtMarcaTD)
        Me.pnlNeumaticoTD.Controls.Add(Me.chkReemplazarTD)
        Me.pnlNeumaticoTD.Controls.Add(Me.chkOkTD)
        Me.pnlNeumaticoTD.Controls.Add(Me.txtPresRecomTD)
        Me.pnlNeumaticoTD.Controls.Add(Me.Label22)
        Me.pnlNeumaticoTD.Controls.Add(Me.Label23)
        Me.pnlNeumaticoTD.Controls.Add(Me.txtProfundidadTD)
        Me.pnlNeumaticoTD.Controls.Add(Me.Label24)
        Me.pnlNeumaticoTD.Controls.Add(Me.txtPresionTD)
        Me.pnlNeumaticoTD.Controls.Add(Me.Label25)
        Me.pnlNeumaticoTD.Controls.Add(Me.Label33)
        Me.pnlNeumaticoTD.Controls.Add(Me.Label34)
        Me.pnlNeumaticoTD.Controls.Add(Me.Label35)
        Me.pnlNeumaticoTD.Controls.Add(Me.chkValvulaTD)
        Me.pnlNeumaticoTD.Location = New System.Drawing.Point(410, 276)
        Me.pnlNeumaticoTD.Name = "pnlNeumaticoTD"
        Me.pnlNeumaticoTD.Size = New System.Drawing.Size(194, 137)
        Me.pnlNeumaticoTD.TabIndex = 6
        '
        'txtMarcaTD
        '
        Me.txtMarcaTD.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMarcaTD.Location = New System.Drawing.Point(46, 79)
        Me.txtMarcaTD.Name = "txtMarcaTD"
        Me.txtMarcaTD.Size = New System.Drawing.Size(138, 20)
        Me.txtMarcaTD.TabIndex = 3
        Me.txtMarcaTD.Tag = "marca_trasera_derecha"
        '
        'chkReemplazarTD
        '
        Me.chkReemplazarTD.AutoSize = True
        Me.chkReemplazarTD.Location = New System.Drawing.Point(46, 109)
        Me.chkReemplazarTD.Name = "chkReemplazarTD"
        Me.chkReemplazarTD.Size = New System.Drawing.Size(82, 17)
        Me.chkReemplazarTD.TabIndex = 5
        Me.chkReemplazarTD.Tag = "reemplazar_trasera_derecha"
        Me.chkReemplazarTD.Text = "Reemplazar"
        Me.chkReemplazarTD.UseVisualStyleBackColor = True
        '
        'chkOkTD
        '
        Me.chkOkTD.AutoSize = True
        Me.chkOkTD.Location = New System.Drawing.Point(7, 109)
        Me.chkOkTD.Name = "chkOkTD"
        Me.chkOkTD.Size = New System.Drawing.Size(40, 17)
        Me.chkOkTD.TabIndex = 4
        Me.chkOkTD.Tag = "ok_trasera_derecha"
        Me.chkOkTD.Text = "Ok"
        Me.chkOkTD.UseVisualStyleBackColor = True
        '
        'txtPresRecomTD
        '
        Me.txtPresRecomTD.Location = New System.Drawing.Point(105, 55)
        Me.txtPresRecomTD.Name = "txtPresRecomTD"
        Me.txtPresRecomTD.Size = New System.Drawing.Size(47, 20)
        Me.txtPresRecomTD.TabIndex = 2
        Me.txtPresRecomTD.Tag = "presion_recom_trasera_derecha"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 58)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(93, 13)
        Me.Label22.TabIndex = 2
        Me.Label22.Text = "P. Recomendada:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 82)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(40, 13)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Marca:"
        '
        'txtProfundidadTD
        '
        Me.txtProfundidadTD.Location = New System.Drawing.Point(105, 7)
        Me.txtProfundidadTD.Name = "txtProfundidadTD"
        Me.txtProfundidadTD.Size = New System.Drawing.Size(47, 20)
        Me.txtProfundidadTD.TabIndex = 0
        Me.txtProfundidadTD.Tag = "profundidad_trasera_derecha"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(20, 34)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(78, 13)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Presión Actual:"
        '
        'txtPresionTD
        '
        Me.txtPresionTD.Location = New System.Drawing.Point(105, 31)
        Me.txtPresionTD.Name = "txtPresionTD"
        Me.txtPresionTD.Size = New System.Drawing.Size(47, 20)
        Me.txtPresionTD.TabIndex = 1
        Me.txtPresionTD.Tag = "presion_trasera_derecha"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(31, 10)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(67, 13)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "Profundidad:"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(157, 10)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(23, 13)
        Me.Label33.TabIndex = 2
        Me.Label33.Text = "mm"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(157, 58)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(20, 13)
        Me.Label34.TabIndex = 2
        Me.Label34.Text = "lbs"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(158, 34)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(20, 13)
        Me.Label35.TabIndex = 2
        Me.Label35.Text = "lbs"
        '
        'chkValvulaTD
        '
        Me.chkValvulaTD.Location = New System.Drawing.Point(128, 99)
        Me.chkValvulaTD.Name = "chkValvulaTD"
        Me.chkValvulaTD.Size = New System.Drawing.Size(65, 36)
        Me.chkValvulaTD.TabIndex = 6
        Me.chkValvulaTD.Tag = "cambiar_valvula_trasera_derecha"
        Me.chkValvulaTD.Text = "Cambiar Válvula"
        Me.chkValvulaTD.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(99, 42)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(58, 13)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Km Actual:"
        '
        'pnlNeumaticoDD
        '
        Me.pnlNeumaticoDD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNeumaticoDD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlNeumaticoDD.Controls.Add(Me.txtMarcaDD)
        Me.pnlNeumaticoDD.Controls.Add(Me.chkReemplazarDD)
        Me.pnlNeumaticoDD.Controls.Add(Me.chkOkDD)
        Me.pnlNeumaticoDD.Controls.Add(Me.txtPresRecomDD)
        Me.pnlNeumaticoDD.Controls.Add(Me.Label1)
        Me.pnlNeumaticoDD.Controls.Add(Me.Label9)
        Me.pnlNeumaticoDD.Controls.Add(Me.txtProfundidadDD)
        Me.pnlNeumaticoDD.Controls.Add(Me.Label10)
        Me.pnlNeumaticoDD.Controls.Add(Me.txtPresionDD)
        Me.pnlNeumaticoDD.Controls.Add(Me.Label11)
        Me.pnlNeumaticoDD.Controls.Add(Me.Label12)
        Me.pnlNeumaticoDD.Controls.Add(Me.Label13)
        Me.pnlNeumaticoDD.Controls.Add(Me.Label14)
        Me.pnlNeumaticoDD.Controls.Add(Me.chkValvulaDD)
        Me.pnlNeumaticoDD.Location = New System.Drawing.Point(410, 117)
        Me.pnlNeumaticoDD.Name = "pnlNeumaticoDD"
        Me.pnlNeumaticoDD.Size = New System.Drawing.Size(194, 137)
        Me.pnlNeumaticoDD.TabIndex = 7
        '
        'txtMarcaDD
        '
        Me.txtMarcaDD.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMarcaDD.Location = New System.Drawing.Point(46, 79)
        Me.txtMarcaDD.Name = "txtMarcaDD"
        Me.txtMarcaDD.Size = New System.Drawing.Size(138, 20)
        Me.txtMarcaDD.TabIndex = 5
        Me.txtMarcaDD.Tag = "marca_delantera_derecha"
        '
        'chkReemplazarDD
        '
        Me.chkReemplazarDD.AutoSize = True
        Me.chkReemplazarDD.Location = New System.Drawing.Point(46, 109)
        Me.chkReemplazarDD.Name = "chkReemplazarDD"
        Me.chkReemplazarDD.Size = New System.Drawing.Size(82, 17)
        Me.chkReemplazarDD.TabIndex = 7
        Me.chkReemplazarDD.Tag = "reemplazar_delantera_derecha"
        Me.chkReemplazarDD.Text = "Reemplazar"
        Me.chkReemplazarDD.UseVisualStyleBackColor = True
        '
        'chkOkDD
        '
        Me.chkOkDD.AutoSize = True
        Me.chkOkDD.Location = New System.Drawing.Point(7, 109)
        Me.chkOkDD.Name = "chkOkDD"
        Me.chkOkDD.Size = New System.Drawing.Size(40, 17)
        Me.chkOkDD.TabIndex = 6
        Me.chkOkDD.Tag = "ok_delantera_derecha"
        Me.chkOkDD.Text = "Ok"
        Me.chkOkDD.UseVisualStyleBackColor = True
        '
        'txtPresRecomDD
        '
        Me.txtPresRecomDD.Location = New System.Drawing.Point(105, 55)
        Me.txtPresRecomDD.Name = "txtPresRecomDD"
        Me.txtPresRecomDD.Size = New System.Drawing.Size(47, 20)
        Me.txtPresRecomDD.TabIndex = 2
        Me.txtPresRecomDD.Tag = "presion_recom_delantera_derecha"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "P. Recomendada:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 82)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Marca:"
        '
        'txtProfundidadDD
        '
        Me.txtProfundidadDD.Location = New System.Drawing.Point(105, 7)
        Me.txtProfundidadDD.Name = "txtProfundidadDD"
        Me.txtProfundidadDD.Size = New System.Drawing.Size(47, 20)
        Me.txtProfundidadDD.TabIndex = 0
        Me.txtProfundidadDD.Tag = "profundidad_delantera_derecha"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 34)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Presión Actual:"
        '
        'txtPresionDD
        '
        Me.txtPresionDD.Location = New System.Drawing.Point(105, 31)
        Me.txtPresionDD.Name = "txtPresionDD"
        Me.txtPresionDD.Size = New System.Drawing.Size(47, 20)
        Me.txtPresionDD.TabIndex = 1
        Me.txtPresionDD.Tag = "presion_delantera_derecha"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(31, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Profundidad:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(157, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(23, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "mm"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(157, 58)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(20, 13)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "lbs"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(158, 34)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(20, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "lbs"
        '
        'chkValvulaDD
        '
        Me.chkValvulaDD.Location = New System.Drawing.Point(128, 99)
        Me.chkValvulaDD.Name = "chkValvulaDD"
        Me.chkValvulaDD.Size = New System.Drawing.Size(65, 36)
        Me.chkValvulaDD.TabIndex = 8
        Me.chkValvulaDD.Tag = "cambiar_valvula_delantera_derecha"
        Me.chkValvulaDD.Text = "Cambiar Válvula"
        Me.chkValvulaDD.UseVisualStyleBackColor = True
        '
        'txtKmPromedio
        '
        Me.txtKmPromedio.Location = New System.Drawing.Point(386, 37)
        Me.txtKmPromedio.Name = "txtKmPromedio"
        Me.txtKmPromedio.Size = New System.Drawing.Size(54, 20)
        Me.txtKmPromedio.TabIndex = 1
        '
        'txtDimensionNeum
        '
        Me.txtDimensionNeum.Location = New System.Drawing.Point(160, 71)
        Me.txtDimensionNeum.Name = "txtDimensionNeum"
        Me.txtDimensionNeum.Size = New System.Drawing.Size(96, 20)
        Me.txtDimensionNeum.TabIndex = 2
        Me.txtDimensionNeum.Tag = "dimension_neumatico"
        '
        'txtkmActual
        '
        Me.txtkmActual.Location = New System.Drawing.Point(160, 37)
        Me.txtkmActual.Name = "txtkmActual"
        Me.txtkmActual.Size = New System.Drawing.Size(96, 20)
        Me.txtkmActual.TabIndex = 0
        Me.txtkmActual.Tag = ""
        '
        'pnlNeumaticoTI
        '
        Me.pnlNeumaticoTI.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlNeumaticoTI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlNeumaticoTI.Controls.Add(Me.txtMarcaTI)
        Me.pnlNeumaticoTI.Controls.Add(Me.chkReemplazarTI)
        Me.pnlNeumaticoTI.Controls.Add(Me.chkOkTI)
        Me.pnlNeumaticoTI.Controls.Add(Me.txtPresRecomTI)
        Me.pnlNeumaticoTI.Controls.Add(Me.Label15)
        Me.pnlNeumaticoTI.Controls.Add(Me.Label16)
        Me.pnlNeumaticoTI.Controls.Add(Me.txtProfundidadTI)
        Me.pnlNeumaticoTI.Controls.Add(Me.Label17)
        Me.pnlNeumaticoTI.Controls.Add(Me.txtPresionTI)
        Me.pnlNeumaticoTI.Controls.Add(Me.Label18)
        Me.pnlNeumaticoTI.Controls.Add(Me.Label19)
        Me.pnlNeumaticoTI.Controls.Add(Me.Label20)
        Me.pnlNeumaticoTI.Controls.Add(Me.Label21)
        Me.pnlNeumaticoTI.Controls.Add(Me.chkValvulaTI)
        Me.pnlNeumaticoTI.Location = New System.Drawing.Point(14, 276)
        Me.pnlNeumaticoTI.Name = "pnlNeumaticoTI"
        Me.pnlNeumaticoTI.Size = New System.Drawing.Size(194, 137)
        Me.pnlNeumaticoTI.TabIndex = 4
        '
        'txtMarcaTI
        '
        Me.txtMarcaTI.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMarcaTI.Location = New System.Drawing.Point(46, 79)
        Me.txtMarcaTI.Name = "txtMarcaTI"
        Me.txtMarcaTI.Size = New System.Drawing.Size(138, 20)
        Me.txtMarcaTI.TabIndex = 3
        Me.txtMarcaTI.Tag = "marca_trasera_izquierda"
        '
        'chkReemplazarTI
        '
        Me.chkReemplazarTI.AutoSize = True
        Me.chkReemplazarTI.Location = New System.Drawing.Point(46, 109)
        Me.chkReemplazarTI.Name = "chkReemplazarTI"
        Me.chkReemplazarTI.Size = New System.Drawing.Size(82, 17)
        Me.chkReemplazarTI.TabIndex = 5
        Me.chkReemplazarTI.Tag = "reemplazar_trasera_izquierda"
        Me.chkReemplazarTI.Text = "Reemplazar"
        Me.chkReemplazarTI.UseVisualStyleBackColor = True
        '
        'chkOkTI
        '
        Me.chkOkTI.AutoSize = True
        Me.chkOkTI.Location = New System.Drawing.Point(7, 109)
        Me.chkOkTI.Name = "chkOkTI"
        Me.chkOkTI.Size = New System.Drawing.Size(40, 17)
        Me.chkOkTI.TabIndex = 4
        Me.chkOkTI.Tag = "ok_trasera_izquierda"
        Me.chkOkTI.Text = "Ok"
        Me.chkOkTI.UseVisualStyleBackColor = True
        '
        'txtPresRecomTI
        '
        Me.txtPresRecomTI.Location = New System.Drawing.Point(105, 55)
        Me.txtPresRecomTI.Name = "txtPresRecomTI"
        Me.txtPresRecomTI.Size = New System.Drawing.Size(47, 20)
        Me.txtPresRecomTI.TabIndex = 2
        Me.txtPresRecomTI.Tag = "presion_recom_trasera_izquierda"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 58)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(93, 13)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "P. Recomendada:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 82)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 13)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "Marca:"
        '
        'txtProfundidadTI
        '
        Me.txtProfundidadTI.Location = New System.Drawing.Point(105, 7)
        Me.txtProfundidadTI.Name = "txtProfundidadTI"
        Me.txtProfundidadTI.Size = New System.Drawing.Size(47, 20)
        Me.txtProfundidadTI.TabIndex = 0
        Me.txtProfundidadTI.Tag = "profundidad_trasera_izquierda"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(20, 34)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(78, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Presión Actual:"
        '
        'txtPresionTI
        '
        Me.txtPresionTI.Location = New System.Drawing.Point(105, 31)
        Me.txtPresionTI.Name = "txtPresionTI"
        Me.txtPresionTI.Size = New System.Drawing.Size(47, 20)
        Me.txtPresionTI.TabIndex = 1
        Me.txtPresionTI.Tag = "presion_trasera_izquierda"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(31, 10)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(67, 13)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "Profundidad:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(157, 10)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(23, 13)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "mm"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(157, 58)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(20, 13)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "lbs"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(158, 34)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(20, 13)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "lbs"
        '
        'chkValvulaTI
        '
        Me.chkValvulaTI.Location = New System.Drawing.Point(128, 99)
        Me.chkValvulaTI.Name = "chkValvulaTI"
        Me.chkValvulaTI.Size = New System.Drawing.Size(65, 36)
        Me.chkValvulaTI.TabIndex = 6
        Me.chkValvulaTI.Tag = "cambiar_valvula_trasera_izquierda"
        Me.chkValvulaTI.Text = "Cambiar Válvula"
        Me.chkValvulaTI.UseVisualStyleBackColor = True
        '
        'pnlNeumaticoDI
        '
        Me.pnlNeumaticoDI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlNeumaticoDI.Controls.Add(Me.txtMarcaDI)
        Me.pnlNeumaticoDI.Controls.Add(Me.chkReemplazarDI)
        Me.pnlNeumaticoDI.Controls.Add(Me.chkOkDI)
        Me.pnlNeumaticoDI.Controls.Add(Me.txtPresRecomDI)
        Me.pnlNeumaticoDI.Controls.Add(Me.Label6)
        Me.pnlNeumaticoDI.Controls.Add(Me.Label8)
        Me.pnlNeumaticoDI.Controls.Add(Me.txtProfundidadDI)
        Me.pnlNeumaticoDI.Controls.Add(Me.Label5)
        Me.pnlNeumaticoDI.Controls.Add(Me.txtPresionDI)
        Me.pnlNeumaticoDI.Controls.Add(Me.Label3)
        Me.pnlNeumaticoDI.Controls.Add(Me.Label2)
        Me.pnlNeumaticoDI.Controls.Add(Me.Label7)
        Me.pnlNeumaticoDI.Controls.Add(Me.Label4)
        Me.pnlNeumaticoDI.Controls.Add(Me.chkValvulaDI)
        Me.pnlNeumaticoDI.Location = New System.Drawing.Point(14, 118)
        Me.pnlNeumaticoDI.Name = "pnlNeumaticoDI"
        Me.pnlNeumaticoDI.Size = New System.Drawing.Size(194, 137)
        Me.pnlNeumaticoDI.TabIndex = 3
        '
        'txtMarcaDI
        '
        Me.txtMarcaDI.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMarcaDI.Location = New System.Drawing.Point(46, 79)
        Me.txtMarcaDI.Name = "txtMarcaDI"
        Me.txtMarcaDI.Size = New System.Drawing.Size(138, 20)
        Me.txtMarcaDI.TabIndex = 3
        Me.txtMarcaDI.Tag = "marca_delantera_izquierda"
        '
        'chkReemplazarDI
        '
        Me.chkReemplazarDI.AutoSize = True
        Me.chkReemplazarDI.Location = New System.Drawing.Point(46, 109)
        Me.chkReemplazarDI.Name = "chkReemplazarDI"
        Me.chkReemplazarDI.Size = New System.Drawing.Size(82, 17)
        Me.chkReemplazarDI.TabIndex = 5
        Me.chkReemplazarDI.Tag = "reemplazar_delantera_izquierda"
        Me.chkReemplazarDI.Text = "Reemplazar"
        Me.chkReemplazarDI.UseVisualStyleBackColor = True
        '
        'chkOkDI
        '
        Me.chkOkDI.AutoSize = True
        Me.chkOkDI.Location = New System.Drawing.Point(7, 109)
        Me.chkOkDI.Name = "chkOkDI"
        Me.chkOkDI.Size = New System.Drawing.Size(40, 17)
        Me.chkOkDI.TabIndex = 4
        Me.chkOkDI.Tag = "ok_delantera_izquierda"
        Me.chkOkDI.Text = "Ok"
        Me.chkOkDI.UseVisualStyleBackColor = True
        '
        'txtPresRecomDI
        '
        Me.txtPresRecomDI.Location = New System.Drawing.Point(105, 55)
        Me.txtPresRecomDI.Name = "txtPresRecomDI"
        Me.txtPresRecomDI.Size = New System.Drawing.Size(47, 20)
        Me.txtPresRecomDI.TabIndex = 2
        Me.txtPresRecomDI.Tag = "presion_recom_delantera_izquierda"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "P. Recomendada:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 82)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Marca:"
        '
        'txtProfundidadDI
        '
        Me.txtProfundidadDI.Location = New System.Drawing.Point(105, 7)
        Me.txtProfundidadDI.Name = "txtProfundidadDI"
        Me.txtProfundidadDI.Size = New System.Drawing.Size(47, 20)
        Me.txtProfundidadDI.TabIndex = 0
        Me.txtProfundidadDI.Tag = "profundidad_delantera_izquierda"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Presión Actual:"
        '
        'txtPresionDI
        '
        Me.txtPresionDI.Location = New System.Drawing.Point(105, 31)
        Me.txtPresionDI.Name = "txtPresionDI"
        Me.txtPresionDI.Size = New System.Drawing.Size(47, 20)
        Me.txtPresionDI.TabIndex = 1
        Me.txtPresionDI.Tag = "presion_delantera_izquierda"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(31, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Profundidad:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(157, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "mm"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(157, 58)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(20, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "lbs"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(158, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "lbs"
        '
        'chkValvulaDI
        '
        Me.chkValvulaDI.Location = New System.Drawing.Point(128, 99)
        Me.chkValvulaDI.Name = "chkValvulaDI"
        Me.chkValvulaDI.Size = New System.Drawing.Size(65, 36)
        Me.chkValvulaDI.TabIndex = 6
        Me.chkValvulaDI.Tag = "cambiar_valvula_delantera_izquierda"
        Me.chkValvulaDI.Text = "Cambiar Válvula"
        Me.chkValvulaDI.UseVisualStyleBackColor = True
        '
        'pbxVehiculo
        '
        Me.pbxVehiculo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbxVehiculo.Image = CType(resources.GetObject("pbxVehiculo.Image"), System.Drawing.Image)
        Me.pbxVehiculo.Location = New System.Drawing.Point(3, 97)
        Me.pbxVehiculo.Name = "pbxVehiculo"
        Me.pbxVehiculo.Size = New System.Drawing.Size(615, 333)
        Me.pbxVehiculo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbxVehiculo.TabIndex = 43
        Me.pbxVehiculo.TabStop = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(262, 74)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(122, 13)
        Me.Label40.TabIndex = 5
        Me.Label40.Text = "Límite Utilización Legal: "
        '
        'lblLimiteLegal
        '
        Me.lblLimiteLegal.AutoSize = True
        Me.lblLimiteLegal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimiteLegal.Location = New System.Drawing.Point(385, 74)
        Me.lblLimiteLegal.Name = "lblLimiteLegal"
        Me.lblLimiteLegal.Size = New System.Drawing.Size(47, 13)
        Me.lblLimiteLegal.TabIndex = 6
        Me.lblLimiteLegal.Text = "1,6 mm"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(98, 74)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(59, 13)
        Me.Label39.TabIndex = 3
        Me.Label39.Text = "Dimensión:"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'FrmVehiculoEstado
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(838, 521)
        Me.Controls.Add(Me.spcTodo)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "FrmVehiculoEstado"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Vuelta al Auto"
        Me.spcTodo.Panel1.ResumeLayout(False)
        Me.spcTodo.Panel1.PerformLayout()
        Me.spcTodo.Panel2.ResumeLayout(False)
        Me.spcTodo.Panel2.PerformLayout()
        CType(Me.spcTodo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcTodo.ResumeLayout(False)
        CType(Me.dgvVehiculoEstado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNeumaticoAux.ResumeLayout(False)
        Me.pnlNeumaticoAux.PerformLayout()
        Me.pnlNeumaticoTD.ResumeLayout(False)
        Me.pnlNeumaticoTD.PerformLayout()
        Me.pnlNeumaticoDD.ResumeLayout(False)
        Me.pnlNeumaticoDD.PerformLayout()
        Me.pnlNeumaticoTI.ResumeLayout(False)
        Me.pnlNeumaticoTI.PerformLayout()
        Me.pnlNeumaticoDI.ResumeLayout(False)
        Me.pnlNeumaticoDI.PerformLayout()
        CType(Me.pbxVehiculo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents spcTodo As System.Windows.Forms.SplitContainer
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents lblNeumaticos As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents pnlNeumaticoAux As System.Windows.Forms.Panel
    Friend WithEvents txtPresRecomAux As System.Windows.Forms.TextBox
    Friend WithEvents txtMarcaAux As System.Windows.Forms.TextBox
    Friend WithEvents txtPresionAux As System.Windows.Forms.TextBox
    Friend WithEvents chkReemplazarAux As System.Windows.Forms.CheckBox
    Friend WithEvents chkOkAux As System.Windows.Forms.CheckBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtProfundidadAux As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents chkValvulaAux As System.Windows.Forms.CheckBox
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents pnlNeumaticoTD As System.Windows.Forms.Panel
    Friend WithEvents txtMarcaTD As System.Windows.Forms.TextBox
    Friend WithEvents chkReemplazarTD As System.Windows.Forms.CheckBox
    Friend WithEvents chkOkTD As System.Windows.Forms.CheckBox
    Friend WithEvents txtPresRecomTD As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtProfundidadTD As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtPresionTD As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents chkValvulaTD As System.Windows.Forms.CheckBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents pnlNeumaticoDD As System.Windows.Forms.Panel
    Friend WithEvents txtMarcaDD As System.Windows.Forms.TextBox
    Friend WithEvents chkReemplazarDD As System.Windows.Forms.CheckBox
    Friend WithEvents chkOkDD As System.Windows.Forms.CheckBox
    Friend WithEvents txtPresRecomDD As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtProfundidadDD As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtPresionDD As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chkValvulaDD As System.Windows.Forms.CheckBox
    Friend WithEvents txtKmPromedio As System.Windows.Forms.TextBox
    Friend WithEvents txtDimensionNeum As System.Windows.Forms.TextBox
    Friend WithEvents txtkmActual As System.Windows.Forms.TextBox
    Friend WithEvents pnlNeumaticoTI As System.Windows.Forms.Panel
    Friend WithEvents txtMarcaTI As System.Windows.Forms.TextBox
    Friend WithEvents chkReemplazarTI As System.Windows.Forms.CheckBox
    Friend WithEvents chkOkTI As System.Windows.Forms.CheckBox
    Friend WithEvents txtPresRecomTI As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtProfundidadTI As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtPresionTI As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents chkValvulaTI As System.Windows.Forms.CheckBox
    Friend WithEvents pnlNeumaticoDI As System.Windows.Forms.Panel
    Friend WithEvents txtMarcaDI As System.Windows.Forms.TextBox
    Friend WithEvents chkReemplazarDI As System.Windows.Forms.CheckBox
    Friend WithEvents chkOkDI As System.Windows.Forms.CheckBox
    Friend WithEvents txtPresRecomDI As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtProfundidadDI As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPresionDI As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkValvulaDI As System.Windows.Forms.CheckBox
    Friend WithEvents pbxVehiculo As System.Windows.Forms.PictureBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents lblLimiteLegal As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents dgvVehiculoEstado As System.Windows.Forms.DataGridView
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents lblDesde As System.Windows.Forms.Label
    Friend WithEvents dtpHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents colFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
End Class
