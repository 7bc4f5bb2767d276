<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmZonaPuntoNueva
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmZonaPuntoNueva))
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.btnRefrescarMapaDomi = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.myMap = New GMap.NET.WindowsForms.GMapControl()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbxSeguime = New System.Windows.Forms.CheckBox()
        Me.btnUndo = New System.Windows.Forms.Button()
        Me.txtPosicionarMapa = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.tbxPrecio = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnColor = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbxChofer = New System.Windows.Forms.ComboBox()
        Me.chkZonaDefecto = New System.Windows.Forms.CheckBox()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Nombre"
        '
        'lbl5
        '
        Me.lbl5.AutoSize = True
        Me.lbl5.Location = New System.Drawing.Point(14, 86)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(63, 13)
        Me.lbl5.TabIndex = 19
        Me.lbl5.Text = "Descripción"
        '
        'btnRefrescarMapaDomi
        '
        Me.btnRefrescarMapaDomi.Image = CType(resources.GetObject("btnRefrescarMapaDomi.Image"), System.Drawing.Image)
        Me.btnRefrescarMapaDomi.Location = New System.Drawing.Point(16, 289)
        Me.btnRefrescarMapaDomi.Name = "btnRefrescarMapaDomi"
        Me.btnRefrescarMapaDomi.Size = New System.Drawing.Size(24, 23)
        Me.btnRefrescarMapaDomi.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnRefrescarMapaDomi, "Ubicar domicilio en el mapa")
        Me.btnRefrescarMapaDomi.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(17, 562)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(62, 23)
        Me.btnAceptar.TabIndex = 10
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(83, 562)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(62, 23)
        Me.btnCancelar.TabIndex = 11
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(14, 25)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(140, 20)
        Me.txtNombre.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Código"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(14, 103)
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(140, 78)
        Me.txtDescripcion.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtDescripcion, "Escribir ""Domicilio , Localidad, Provincia""")
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.StatusStrip1)
        Me.Panel1.Controls.Add(Me.myMap)
        Me.Panel1.Location = New System.Drawing.Point(160, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(629, 588)
        Me.Panel1.TabIndex = 12
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 566)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(629, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'myMap
        '
        Me.myMap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myMap.Bearing = 0!
        Me.myMap.CanDragMap = True
        Me.myMap.EmptyTileColor = System.Drawing.Color.Navy
        Me.myMap.GrayScaleMode = False
        Me.myMap.HelperLineOption = GMap.NET.WindowsForms.HelperLineOptions.DontShow
        Me.myMap.LevelsKeepInMemory = 5
        Me.myMap.Location = New System.Drawing.Point(3, 3)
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
        Me.myMap.Size = New System.Drawing.Size(623, 554)
        Me.myMap.TabIndex = 1
        Me.myMap.Zoom = 14.0R
        '
        'cbxSeguime
        '
        Me.cbxSeguime.AutoSize = True
        Me.cbxSeguime.Location = New System.Drawing.Point(78, 501)
        Me.cbxSeguime.Name = "cbxSeguime"
        Me.cbxSeguime.Size = New System.Drawing.Size(67, 17)
        Me.cbxSeguime.TabIndex = 26
        Me.cbxSeguime.Text = "Seguime"
        Me.ToolTip1.SetToolTip(Me.cbxSeguime, "Seleccione para que el destino acompañe el arrastre del puntero a través del mapa" &
        "")
        Me.cbxSeguime.UseVisualStyleBackColor = True
        '
        'btnUndo
        '
        Me.btnUndo.Image = CType(resources.GetObject("btnUndo.Image"), System.Drawing.Image)
        Me.btnUndo.Location = New System.Drawing.Point(67, 533)
        Me.btnUndo.Name = "btnUndo"
        Me.btnUndo.Size = New System.Drawing.Size(78, 23)
        Me.btnUndo.TabIndex = 28
        Me.btnUndo.Text = "Deshacer"
        Me.btnUndo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnUndo, "Borrar último vértice creado")
        Me.btnUndo.UseVisualStyleBackColor = True
        '
        'txtPosicionarMapa
        '
        Me.txtPosicionarMapa.Location = New System.Drawing.Point(14, 206)
        Me.txtPosicionarMapa.Multiline = True
        Me.txtPosicionarMapa.Name = "txtPosicionarMapa"
        Me.txtPosicionarMapa.Size = New System.Drawing.Size(140, 78)
        Me.txtPosicionarMapa.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.txtPosicionarMapa, "Escribir ""Domicilio , Localidad, Provincia""")
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(14, 65)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(140, 20)
        Me.txtCodigo.TabIndex = 27
        '
        'tbxPrecio
        '
        Me.tbxPrecio.Location = New System.Drawing.Point(78, 335)
        Me.tbxPrecio.Name = "tbxPrecio"
        Me.tbxPrecio.Size = New System.Drawing.Size(73, 20)
        Me.tbxPrecio.TabIndex = 29
        Me.tbxPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 338)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Precio ($) :"
        '
        'btnColor
        '
        Me.btnColor.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnColor.Location = New System.Drawing.Point(78, 361)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(75, 46)
        Me.btnColor.TabIndex = 31
        Me.btnColor.Text = "Color"
        Me.btnColor.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 185)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Posicionar mapa?"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 418)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "Chofer :"
        '
        'cbxChofer
        '
        Me.cbxChofer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxChofer.FormattingEnabled = True
        Me.cbxChofer.Location = New System.Drawing.Point(14, 436)
        Me.cbxChofer.Name = "cbxChofer"
        Me.cbxChofer.Size = New System.Drawing.Size(137, 21)
        Me.cbxChofer.TabIndex = 35
        '
        'chkZonaDefecto
        '
        Me.chkZonaDefecto.Location = New System.Drawing.Point(14, 463)
        Me.chkZonaDefecto.Name = "chkZonaDefecto"
        Me.chkZonaDefecto.Size = New System.Drawing.Size(137, 32)
        Me.chkZonaDefecto.TabIndex = 36
        Me.chkZonaDefecto.Text = "Usar esta zona por defecto"
        Me.ToolTip1.SetToolTip(Me.chkZonaDefecto, "Es la zona que el sistema propone cuando se da de alta un domicilio de cliente sin" &
        " elegir ninguna. Solo una zona puede estar marcada.")
        Me.chkZonaDefecto.UseVisualStyleBackColor = True
        '
        'FrmZonaPuntoNueva
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(792, 597)
        Me.Controls.Add(Me.chkZonaDefecto)
        Me.Controls.Add(Me.cbxChofer)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPosicionarMapa)
        Me.Controls.Add(Me.btnColor)
        Me.Controls.Add(Me.tbxPrecio)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnUndo)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.cbxSeguime)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl5)
        Me.Controls.Add(Me.btnRefrescarMapaDomi)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 398)
        Me.Name = "FrmZonaPuntoNueva"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Nueva Zona"
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents lbl5 As Label
    Friend WithEvents btnRefrescarMapaDomi As Button
    Friend WithEvents btnAceptar As Button
    Friend WithEvents btnCancelar As Button
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtDescripcion As TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents myMap As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents cbxSeguime As CheckBox
    Friend WithEvents txtCodigo As TextBox
    Friend WithEvents btnUndo As Button
    Friend WithEvents tbxPrecio As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnColor As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents txtPosicionarMapa As TextBox
    Friend WithEvents cbxChofer As ComboBox
    Friend WithEvents chkZonaDefecto As CheckBox
    Friend WithEvents Label4 As Label
End Class
