<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFrecuenciaVisita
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
        Me.spcPrincipal = New System.Windows.Forms.SplitContainer()
        Me.spcCabecera = New System.Windows.Forms.SplitContainer()
        Me.grbClienteSucursal = New System.Windows.Forms.GroupBox()
        Me.lblZonaDescripcion = New System.Windows.Forms.Label()
        Me.lblZona = New System.Windows.Forms.Label()
        Me.lblSucursal = New System.Windows.Forms.Label()
        Me.cbxClienteSucursal = New System.Windows.Forms.ComboBox()
        Me.grbPreventistaRepartidor = New System.Windows.Forms.GroupBox()
        Me.lblRepartidor = New System.Windows.Forms.Label()
        Me.cbxRepartidor = New System.Windows.Forms.ComboBox()
        Me.lblPreventista = New System.Windows.Forms.Label()
        Me.cbxPreventista = New System.Windows.Forms.ComboBox()
        Me.spcInterno = New System.Windows.Forms.SplitContainer()
        Me.grbPreventista = New System.Windows.Forms.GroupBox()
        Me.chkSabadoPreventa = New System.Windows.Forms.CheckBox()
        Me.chkViernesPreventa = New System.Windows.Forms.CheckBox()
        Me.chkJuevesPreventa = New System.Windows.Forms.CheckBox()
        Me.chkMircolesPreventa = New System.Windows.Forms.CheckBox()
        Me.chkMartesPreventa = New System.Windows.Forms.CheckBox()
        Me.chkLunesPreventa = New System.Windows.Forms.CheckBox()
        Me.grbRepartidor = New System.Windows.Forms.GroupBox()
        Me.chkSabadoReparto = New System.Windows.Forms.CheckBox()
        Me.chkViernesReparto = New System.Windows.Forms.CheckBox()
        Me.chkJuevesReparto = New System.Windows.Forms.CheckBox()
        Me.chkMiercolesReparto = New System.Windows.Forms.CheckBox()
        Me.chkMartesReparto = New System.Windows.Forms.CheckBox()
        Me.chkLunesReparto = New System.Windows.Forms.CheckBox()
        Me.spcBotones = New System.Windows.Forms.SplitContainer()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.spcPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcPrincipal.Panel1.SuspendLayout()
        Me.spcPrincipal.Panel2.SuspendLayout()
        Me.spcPrincipal.SuspendLayout()
        CType(Me.spcCabecera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcCabecera.Panel1.SuspendLayout()
        Me.spcCabecera.Panel2.SuspendLayout()
        Me.spcCabecera.SuspendLayout()
        Me.grbClienteSucursal.SuspendLayout()
        Me.grbPreventistaRepartidor.SuspendLayout()
        CType(Me.spcInterno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcInterno.Panel1.SuspendLayout()
        Me.spcInterno.Panel2.SuspendLayout()
        Me.spcInterno.SuspendLayout()
        Me.grbPreventista.SuspendLayout()
        Me.grbRepartidor.SuspendLayout()
        CType(Me.spcBotones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcBotones.Panel2.SuspendLayout()
        Me.spcBotones.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'spcPrincipal
        '
        Me.spcPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.spcPrincipal.Name = "spcPrincipal"
        Me.spcPrincipal.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcPrincipal.Panel1
        '
        Me.spcPrincipal.Panel1.Controls.Add(Me.spcCabecera)
        '
        'spcPrincipal.Panel2
        '
        Me.spcPrincipal.Panel2.Controls.Add(Me.spcInterno)
        Me.spcPrincipal.Size = New System.Drawing.Size(557, 469)
        Me.spcPrincipal.SplitterDistance = 83
        Me.spcPrincipal.TabIndex = 0
        '
        'spcCabecera
        '
        Me.spcCabecera.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcCabecera.Location = New System.Drawing.Point(0, 0)
        Me.spcCabecera.Name = "spcCabecera"
        Me.spcCabecera.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcCabecera.Panel1
        '
        Me.spcCabecera.Panel1.Controls.Add(Me.grbClienteSucursal)
        '
        'spcCabecera.Panel2
        '
        Me.spcCabecera.Panel2.Controls.Add(Me.grbPreventistaRepartidor)
        Me.spcCabecera.Size = New System.Drawing.Size(557, 83)
        Me.spcCabecera.SplitterDistance = 54
        Me.spcCabecera.TabIndex = 1
        '
        'grbClienteSucursal
        '
        Me.grbClienteSucursal.Controls.Add(Me.lblZonaDescripcion)
        Me.grbClienteSucursal.Controls.Add(Me.lblZona)
        Me.grbClienteSucursal.Controls.Add(Me.lblSucursal)
        Me.grbClienteSucursal.Controls.Add(Me.cbxClienteSucursal)
        Me.grbClienteSucursal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grbClienteSucursal.Location = New System.Drawing.Point(0, 0)
        Me.grbClienteSucursal.Name = "grbClienteSucursal"
        Me.grbClienteSucursal.Size = New System.Drawing.Size(557, 54)
        Me.grbClienteSucursal.TabIndex = 0
        Me.grbClienteSucursal.TabStop = False
        Me.grbClienteSucursal.Text = "Cliente Sucursal"
        '
        'lblZonaDescripcion
        '
        Me.lblZonaDescripcion.AutoSize = True
        Me.lblZonaDescripcion.Location = New System.Drawing.Point(66, 53)
        Me.lblZonaDescripcion.Name = "lblZonaDescripcion"
        Me.lblZonaDescripcion.Size = New System.Drawing.Size(70, 13)
        Me.lblZonaDescripcion.TabIndex = 3
        Me.lblZonaDescripcion.Text = "Nombre zona"
        '
        'lblZona
        '
        Me.lblZona.AutoSize = True
        Me.lblZona.Location = New System.Drawing.Point(28, 53)
        Me.lblZona.Name = "lblZona"
        Me.lblZona.Size = New System.Drawing.Size(35, 13)
        Me.lblZona.TabIndex = 2
        Me.lblZona.Text = "Zona:"
        '
        'lblSucursal
        '
        Me.lblSucursal.AutoSize = True
        Me.lblSucursal.Location = New System.Drawing.Point(12, 23)
        Me.lblSucursal.Name = "lblSucursal"
        Me.lblSucursal.Size = New System.Drawing.Size(51, 13)
        Me.lblSucursal.TabIndex = 1
        Me.lblSucursal.Text = "Sucursal:"
        '
        'cbxClienteSucursal
        '
        Me.cbxClienteSucursal.FormattingEnabled = True
        Me.cbxClienteSucursal.Location = New System.Drawing.Point(69, 20)
        Me.cbxClienteSucursal.Name = "cbxClienteSucursal"
        Me.cbxClienteSucursal.Size = New System.Drawing.Size(441, 21)
        Me.cbxClienteSucursal.TabIndex = 0
        '
        'grbPreventistaRepartidor
        '
        Me.grbPreventistaRepartidor.Controls.Add(Me.lblRepartidor)
        Me.grbPreventistaRepartidor.Controls.Add(Me.cbxRepartidor)
        Me.grbPreventistaRepartidor.Controls.Add(Me.lblPreventista)
        Me.grbPreventistaRepartidor.Controls.Add(Me.cbxPreventista)
        Me.grbPreventistaRepartidor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grbPreventistaRepartidor.Location = New System.Drawing.Point(0, 0)
        Me.grbPreventistaRepartidor.Name = "grbPreventistaRepartidor"
        Me.grbPreventistaRepartidor.Size = New System.Drawing.Size(557, 25)
        Me.grbPreventistaRepartidor.TabIndex = 0
        Me.grbPreventistaRepartidor.TabStop = False
        Me.grbPreventistaRepartidor.Text = "Preventista/Repartidor"
        '
        'lblRepartidor
        '
        Me.lblRepartidor.AutoSize = True
        Me.lblRepartidor.Location = New System.Drawing.Point(272, 28)
        Me.lblRepartidor.Name = "lblRepartidor"
        Me.lblRepartidor.Size = New System.Drawing.Size(56, 13)
        Me.lblRepartidor.TabIndex = 5
        Me.lblRepartidor.Text = "Repartidor"
        '
        'cbxRepartidor
        '
        Me.cbxRepartidor.FormattingEnabled = True
        Me.cbxRepartidor.Location = New System.Drawing.Point(331, 25)
        Me.cbxRepartidor.Name = "cbxRepartidor"
        Me.cbxRepartidor.Size = New System.Drawing.Size(199, 21)
        Me.cbxRepartidor.TabIndex = 4
        '
        'lblPreventista
        '
        Me.lblPreventista.AutoSize = True
        Me.lblPreventista.Location = New System.Drawing.Point(3, 28)
        Me.lblPreventista.Name = "lblPreventista"
        Me.lblPreventista.Size = New System.Drawing.Size(63, 13)
        Me.lblPreventista.TabIndex = 3
        Me.lblPreventista.Text = "Preventista:"
        '
        'cbxPreventista
        '
        Me.cbxPreventista.FormattingEnabled = True
        Me.cbxPreventista.Location = New System.Drawing.Point(66, 25)
        Me.cbxPreventista.Name = "cbxPreventista"
        Me.cbxPreventista.Size = New System.Drawing.Size(199, 21)
        Me.cbxPreventista.TabIndex = 2
        '
        'spcInterno
        '
        Me.spcInterno.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcInterno.Location = New System.Drawing.Point(0, 0)
        Me.spcInterno.Name = "spcInterno"
        '
        'spcInterno.Panel1
        '
        Me.spcInterno.Panel1.Controls.Add(Me.grbPreventista)
        '
        'spcInterno.Panel2
        '
        Me.spcInterno.Panel2.Controls.Add(Me.grbRepartidor)
        Me.spcInterno.Size = New System.Drawing.Size(557, 382)
        Me.spcInterno.SplitterDistance = 261
        Me.spcInterno.TabIndex = 0
        '
        'grbPreventista
        '
        Me.grbPreventista.Controls.Add(Me.chkSabadoPreventa)
        Me.grbPreventista.Controls.Add(Me.chkViernesPreventa)
        Me.grbPreventista.Controls.Add(Me.chkJuevesPreventa)
        Me.grbPreventista.Controls.Add(Me.chkMircolesPreventa)
        Me.grbPreventista.Controls.Add(Me.chkMartesPreventa)
        Me.grbPreventista.Controls.Add(Me.chkLunesPreventa)
        Me.grbPreventista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grbPreventista.Location = New System.Drawing.Point(0, 0)
        Me.grbPreventista.Name = "grbPreventista"
        Me.grbPreventista.Size = New System.Drawing.Size(261, 382)
        Me.grbPreventista.TabIndex = 0
        Me.grbPreventista.TabStop = False
        Me.grbPreventista.Text = "Preventista"
        '
        'chkSabadoPreventa
        '
        Me.chkSabadoPreventa.AutoSize = True
        Me.chkSabadoPreventa.Location = New System.Drawing.Point(15, 287)
        Me.chkSabadoPreventa.Name = "chkSabadoPreventa"
        Me.chkSabadoPreventa.Size = New System.Drawing.Size(63, 17)
        Me.chkSabadoPreventa.TabIndex = 5
        Me.chkSabadoPreventa.Text = "Sabado"
        Me.chkSabadoPreventa.UseVisualStyleBackColor = True
        '
        'chkViernesPreventa
        '
        Me.chkViernesPreventa.AutoSize = True
        Me.chkViernesPreventa.Location = New System.Drawing.Point(15, 237)
        Me.chkViernesPreventa.Name = "chkViernesPreventa"
        Me.chkViernesPreventa.Size = New System.Drawing.Size(61, 17)
        Me.chkViernesPreventa.TabIndex = 4
        Me.chkViernesPreventa.Text = "Viernes"
        Me.chkViernesPreventa.UseVisualStyleBackColor = True
        '
        'chkJuevesPreventa
        '
        Me.chkJuevesPreventa.AutoSize = True
        Me.chkJuevesPreventa.Location = New System.Drawing.Point(15, 187)
        Me.chkJuevesPreventa.Name = "chkJuevesPreventa"
        Me.chkJuevesPreventa.Size = New System.Drawing.Size(60, 17)
        Me.chkJuevesPreventa.TabIndex = 3
        Me.chkJuevesPreventa.Text = "Jueves"
        Me.chkJuevesPreventa.UseVisualStyleBackColor = True
        '
        'chkMircolesPreventa
        '
        Me.chkMircolesPreventa.AutoSize = True
        Me.chkMircolesPreventa.Location = New System.Drawing.Point(15, 137)
        Me.chkMircolesPreventa.Name = "chkMircolesPreventa"
        Me.chkMircolesPreventa.Size = New System.Drawing.Size(71, 17)
        Me.chkMircolesPreventa.TabIndex = 2
        Me.chkMircolesPreventa.Text = "Miércoles"
        Me.chkMircolesPreventa.UseVisualStyleBackColor = True
        '
        'chkMartesPreventa
        '
        Me.chkMartesPreventa.AutoSize = True
        Me.chkMartesPreventa.Location = New System.Drawing.Point(15, 87)
        Me.chkMartesPreventa.Name = "chkMartesPreventa"
        Me.chkMartesPreventa.Size = New System.Drawing.Size(58, 17)
        Me.chkMartesPreventa.TabIndex = 1
        Me.chkMartesPreventa.Text = "Martes"
        Me.chkMartesPreventa.UseVisualStyleBackColor = True
        '
        'chkLunesPreventa
        '
        Me.chkLunesPreventa.AutoSize = True
        Me.chkLunesPreventa.Location = New System.Drawing.Point(15, 37)
        Me.chkLunesPreventa.Name = "chkLunesPreventa"
        Me.chkLunesPreventa.Size = New System.Drawing.Size(55, 17)
        Me.chkLunesPreventa.TabIndex = 0
        Me.chkLunesPreventa.Text = "Lunes"
        Me.chkLunesPreventa.UseVisualStyleBackColor = True
        '
        'grbRepartidor
        '
        Me.grbRepartidor.Controls.Add(Me.chkSabadoReparto)
        Me.grbRepartidor.Controls.Add(Me.chkViernesReparto)
        Me.grbRepartidor.Controls.Add(Me.chkJuevesReparto)
        Me.grbRepartidor.Controls.Add(Me.chkMiercolesReparto)
        Me.grbRepartidor.Controls.Add(Me.chkMartesReparto)
        Me.grbRepartidor.Controls.Add(Me.chkLunesReparto)
        Me.grbRepartidor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grbRepartidor.Location = New System.Drawing.Point(0, 0)
        Me.grbRepartidor.Name = "grbRepartidor"
        Me.grbRepartidor.Size = New System.Drawing.Size(292, 382)
        Me.grbRepartidor.TabIndex = 1
        Me.grbRepartidor.TabStop = False
        Me.grbRepartidor.Text = "Repartidor"
        '
        'chkSabadoReparto
        '
        Me.chkSabadoReparto.AutoSize = True
        Me.chkSabadoReparto.Location = New System.Drawing.Point(8, 287)
        Me.chkSabadoReparto.Name = "chkSabadoReparto"
        Me.chkSabadoReparto.Size = New System.Drawing.Size(63, 17)
        Me.chkSabadoReparto.TabIndex = 11
        Me.chkSabadoReparto.Text = "Sabado"
        Me.chkSabadoReparto.UseVisualStyleBackColor = True
        '
        'chkViernesReparto
        '
        Me.chkViernesReparto.AutoSize = True
        Me.chkViernesReparto.Location = New System.Drawing.Point(8, 237)
        Me.chkViernesReparto.Name = "chkViernesReparto"
        Me.chkViernesReparto.Size = New System.Drawing.Size(61, 17)
        Me.chkViernesReparto.TabIndex = 10
        Me.chkViernesReparto.Text = "Viernes"
        Me.chkViernesReparto.UseVisualStyleBackColor = True
        '
        'chkJuevesReparto
        '
        Me.chkJuevesReparto.AutoSize = True
        Me.chkJuevesReparto.Location = New System.Drawing.Point(8, 187)
        Me.chkJuevesReparto.Name = "chkJuevesReparto"
        Me.chkJuevesReparto.Size = New System.Drawing.Size(60, 17)
        Me.chkJuevesReparto.TabIndex = 9
        Me.chkJuevesReparto.Text = "Jueves"
        Me.chkJuevesReparto.UseVisualStyleBackColor = True
        '
        'chkMiercolesReparto
        '
        Me.chkMiercolesReparto.AutoSize = True
        Me.chkMiercolesReparto.Location = New System.Drawing.Point(8, 137)
        Me.chkMiercolesReparto.Name = "chkMiercolesReparto"
        Me.chkMiercolesReparto.Size = New System.Drawing.Size(71, 17)
        Me.chkMiercolesReparto.TabIndex = 8
        Me.chkMiercolesReparto.Text = "Miércoles"
        Me.chkMiercolesReparto.UseVisualStyleBackColor = True
        '
        'chkMartesReparto
        '
        Me.chkMartesReparto.AutoSize = True
        Me.chkMartesReparto.Location = New System.Drawing.Point(8, 87)
        Me.chkMartesReparto.Name = "chkMartesReparto"
        Me.chkMartesReparto.Size = New System.Drawing.Size(58, 17)
        Me.chkMartesReparto.TabIndex = 7
        Me.chkMartesReparto.Text = "Martes"
        Me.chkMartesReparto.UseVisualStyleBackColor = True
        '
        'chkLunesReparto
        '
        Me.chkLunesReparto.AutoSize = True
        Me.chkLunesReparto.Location = New System.Drawing.Point(8, 37)
        Me.chkLunesReparto.Name = "chkLunesReparto"
        Me.chkLunesReparto.Size = New System.Drawing.Size(55, 17)
        Me.chkLunesReparto.TabIndex = 6
        Me.chkLunesReparto.Text = "Lunes"
        Me.chkLunesReparto.UseVisualStyleBackColor = True
        '
        'spcBotones
        '
        Me.spcBotones.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.spcBotones.Location = New System.Drawing.Point(0, 420)
        Me.spcBotones.Name = "spcBotones"
        '
        'spcBotones.Panel2
        '
        Me.spcBotones.Panel2.Controls.Add(Me.btnAceptar)
        Me.spcBotones.Panel2.Controls.Add(Me.btnCancelar)
        Me.spcBotones.Size = New System.Drawing.Size(557, 49)
        Me.spcBotones.SplitterDistance = 185
        Me.spcBotones.TabIndex = 1
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(197, 13)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(78, 23)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(282, 13)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(78, 23)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'FrmFrecuenciaVisita
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(557, 469)
        Me.Controls.Add(Me.spcBotones)
        Me.Controls.Add(Me.spcPrincipal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FrmFrecuenciaVisita"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frecuencias de Visita a Clientes"
        Me.spcPrincipal.Panel1.ResumeLayout(False)
        Me.spcPrincipal.Panel2.ResumeLayout(False)
        CType(Me.spcPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcPrincipal.ResumeLayout(False)
        Me.spcCabecera.Panel1.ResumeLayout(False)
        Me.spcCabecera.Panel2.ResumeLayout(False)
        CType(Me.spcCabecera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcCabecera.ResumeLayout(False)
        Me.grbClienteSucursal.ResumeLayout(False)
        Me.grbClienteSucursal.PerformLayout()
        Me.grbPreventistaRepartidor.ResumeLayout(False)
        Me.grbPreventistaRepartidor.PerformLayout()
        Me.spcInterno.Panel1.ResumeLayout(False)
        Me.spcInterno.Panel2.ResumeLayout(False)
        CType(Me.spcInterno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcInterno.ResumeLayout(False)
        Me.grbPreventista.ResumeLayout(False)
        Me.grbPreventista.PerformLayout()
        Me.grbRepartidor.ResumeLayout(False)
        Me.grbRepartidor.PerformLayout()
        Me.spcBotones.Panel2.ResumeLayout(False)
        CType(Me.spcBotones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcBotones.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents spcPrincipal As SplitContainer
    Friend WithEvents grbClienteSucursal As GroupBox
    Friend WithEvents lblZonaDescripcion As Label
    Friend WithEvents lblZona As Label
    Friend WithEvents lblSucursal As Label
    Friend WithEvents cbxClienteSucursal As ComboBox
    Friend WithEvents spcInterno As SplitContainer
    Friend WithEvents grbPreventista As GroupBox
    Friend WithEvents chkSabadoPreventa As CheckBox
    Friend WithEvents chkViernesPreventa As CheckBox
    Friend WithEvents chkJuevesPreventa As CheckBox
    Friend WithEvents chkMircolesPreventa As CheckBox
    Friend WithEvents chkMartesPreventa As CheckBox
    Friend WithEvents chkLunesPreventa As CheckBox
    Friend WithEvents grbRepartidor As GroupBox
    Friend WithEvents chkSabadoReparto As CheckBox
    Friend WithEvents chkViernesReparto As CheckBox
    Friend WithEvents chkJuevesReparto As CheckBox
    Friend WithEvents chkMiercolesReparto As CheckBox
    Friend WithEvents chkMartesReparto As CheckBox
    Friend WithEvents chkLunesReparto As CheckBox
    Friend WithEvents spcBotones As SplitContainer
    Friend WithEvents btnAceptar As Button
    Friend WithEvents btnCancelar As Button
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents spcCabecera As SplitContainer
    Friend WithEvents grbPreventistaRepartidor As GroupBox
    Friend WithEvents lblRepartidor As Label
    Friend WithEvents cbxRepartidor As ComboBox
    Friend WithEvents lblPreventista As Label
    Friend WithEvents cbxPreventista As ComboBox
End Class
