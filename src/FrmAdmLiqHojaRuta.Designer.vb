<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAdmLiqHojaRuta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAdmLiqHojaRuta))
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.toolBuscador = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.txtFacturaNro = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.txtCliente = New System.Windows.Forms.ToolStripTextBox()
        Me.btnBuscar = New System.Windows.Forms.ToolStripButton()
        Me.tbcAdmHojaRuta = New System.Windows.Forms.TabControl()
        Me.tbpDescarga = New System.Windows.Forms.TabPage()
        Me.tbpLiquidacion = New System.Windows.Forms.TabPage()
        Me.gbxSaldo = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rtxtObservacion = New System.Windows.Forms.RichTextBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFactura = New System.Windows.Forms.Label()
        Me.lblNC = New System.Windows.Forms.Label()
        Me.lblCtaCte = New System.Windows.Forms.Label()
        Me.lblTotalFactura = New System.Windows.Forms.Label()
        Me.lblTotalNotaCredito = New System.Windows.Forms.Label()
        Me.lblTotalACtaCte = New System.Windows.Forms.Label()
        Me.lblTotalGastos = New System.Windows.Forms.Label()
        Me.lblGastos = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblTotalRendir = New System.Windows.Forms.Label()
        Me.lblYaCobrado = New System.Windows.Forms.Label()
        Me.lblTotalYaCobrado = New System.Windows.Forms.Label()
        Me.lblOtrosPagos = New System.Windows.Forms.Label()
        Me.lblDevuelto = New System.Windows.Forms.Label()
        Me.lklMasDetalles = New System.Windows.Forms.LinkLabel()
        Me.lblTotalDevuelto = New System.Windows.Forms.Label()
        Me.gbxIdentificador = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblChofer = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.lblSucNro = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblFechaLiquidacion = New System.Windows.Forms.Label()
        Me.pnlPrincipal.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.toolBuscador.SuspendLayout()
        Me.tbcAdmHojaRuta.SuspendLayout()
        Me.gbxSaldo.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.gbxIdentificador.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.Controls.Add(Me.Panel1)
        Me.pnlPrincipal.Controls.Add(Me.tbcAdmHojaRuta)
        Me.pnlPrincipal.Controls.Add(Me.gbxSaldo)
        Me.pnlPrincipal.Controls.Add(Me.gbxIdentificador)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Size = New System.Drawing.Size(888, 618)
        Me.pnlPrincipal.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.toolBuscador)
        Me.Panel1.Location = New System.Drawing.Point(3, 156)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(559, 39)
        Me.Panel1.TabIndex = 6
        '
        'toolBuscador
        '
        Me.toolBuscador.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.toolBuscador.Dock = System.Windows.Forms.DockStyle.Fill
        Me.toolBuscador.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolBuscador.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.txtFacturaNro, Me.ToolStripLabel3, Me.txtCliente, Me.btnBuscar})
        Me.toolBuscador.Location = New System.Drawing.Point(0, 0)
        Me.toolBuscador.Margin = New System.Windows.Forms.Padding(2)
        Me.toolBuscador.Name = "toolBuscador"
        Me.toolBuscador.Padding = New System.Windows.Forms.Padding(2)
        Me.toolBuscador.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.toolBuscador.Size = New System.Drawing.Size(557, 37)
        Me.toolBuscador.Stretch = True
        Me.toolBuscador.TabIndex = 28
        Me.toolBuscador.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(107, 30)
        Me.ToolStripLabel1.Text = "Comporbante Nro."
        '
        'txtFacturaNro
        '
        Me.txtFacturaNro.BackColor = System.Drawing.Color.White
        Me.txtFacturaNro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFacturaNro.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtFacturaNro.Name = "txtFacturaNro"
        Me.txtFacturaNro.Size = New System.Drawing.Size(180, 33)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(44, 30)
        Me.ToolStripLabel3.Text = "Cliente"
        '
        'txtCliente
        '
        Me.txtCliente.BackColor = System.Drawing.Color.White
        Me.txtCliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCliente.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(180, 33)
        '
        'btnBuscar
        '
        Me.btnBuscar.BackColor = System.Drawing.Color.White
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"), System.Drawing.Image)
        Me.btnBuscar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuscar.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Padding = New System.Windows.Forms.Padding(3)
        Me.btnBuscar.Size = New System.Drawing.Size(26, 30)
        '
        'tbcAdmHojaRuta
        '
        Me.tbcAdmHojaRuta.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbcAdmHojaRuta.Controls.Add(Me.tbpDescarga)
        Me.tbcAdmHojaRuta.Controls.Add(Me.tbpLiquidacion)
        Me.tbcAdmHojaRuta.Location = New System.Drawing.Point(6, 201)
        Me.tbcAdmHojaRuta.Name = "tbcAdmHojaRuta"
        Me.tbcAdmHojaRuta.SelectedIndex = 0
        Me.tbcAdmHojaRuta.Size = New System.Drawing.Size(875, 405)
        Me.tbcAdmHojaRuta.TabIndex = 5
        '
        'tbpDescarga
        '
        Me.tbpDescarga.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.tbpDescarga.Location = New System.Drawing.Point(4, 22)
        Me.tbpDescarga.Name = "tbpDescarga"
        Me.tbpDescarga.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpDescarga.Size = New System.Drawing.Size(867, 379)
        Me.tbpDescarga.TabIndex = 0
        Me.tbpDescarga.Text = "Descarga"
        '
        'tbpLiquidacion
        '
        Me.tbpLiquidacion.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.tbpLiquidacion.Location = New System.Drawing.Point(4, 22)
        Me.tbpLiquidacion.Name = "tbpLiquidacion"
        Me.tbpLiquidacion.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpLiquidacion.Size = New System.Drawing.Size(867, 379)
        Me.tbpLiquidacion.TabIndex = 1
        Me.tbpLiquidacion.Text = "Liquidación"
        '
        'gbxSaldo
        '
        Me.gbxSaldo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxSaldo.Controls.Add(Me.TableLayoutPanel5)
        Me.gbxSaldo.Controls.Add(Me.TableLayoutPanel2)
        Me.gbxSaldo.Location = New System.Drawing.Point(360, 3)
        Me.gbxSaldo.Name = "gbxSaldo"
        Me.gbxSaldo.Size = New System.Drawing.Size(524, 149)
        Me.gbxSaldo.TabIndex = 3
        Me.gbxSaldo.TabStop = False
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.rtxtObservacion, 0, 1)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(295, 13)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 2
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 22.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 78.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(226, 130)
        Me.TableLayoutPanel5.TabIndex = 173
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(3, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 13)
        Me.Label5.TabIndex = 175
        Me.Label5.Text = "Observación:"
        '
        'rtxtObservacion
        '
        Me.rtxtObservacion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxtObservacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtxtObservacion.Location = New System.Drawing.Point(3, 31)
        Me.rtxtObservacion.Name = "rtxtObservacion"
        Me.rtxtObservacion.Size = New System.Drawing.Size(220, 96)
        Me.rtxtObservacion.TabIndex = 174
        Me.rtxtObservacion.Text = ""
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 123.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.lblFactura, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblNC, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblCtaCte, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblTotalFactura, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblTotalNotaCredito, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblTotalACtaCte, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblTotalGastos, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lblGastos, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lblTotal, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.lblTotalRendir, 1, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.lblOtrosPagos, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.lklMasDetalles, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.lblDevuelto, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.lblTotalDevuelto, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.lblYaCobrado, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.lblTotalYaCobrado, 1, 6)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(6, 12)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 8
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28531!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28531!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28531!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28531!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28531!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28531!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28816!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 17.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(283, 131)
        Me.TableLayoutPanel2.TabIndex = 172
        '
        'lblFactura
        '
        Me.lblFactura.AutoSize = True
        Me.lblFactura.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFactura.ForeColor = System.Drawing.Color.Black
        Me.lblFactura.Location = New System.Drawing.Point(4, 1)
        Me.lblFactura.Name = "lblFactura"
        Me.lblFactura.Size = New System.Drawing.Size(117, 15)
        Me.lblFactura.TabIndex = 22
        Me.lblFactura.Text = "Total Factura:"
        Me.lblFactura.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNC
        '
        Me.lblNC.AutoSize = True
        Me.lblNC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNC.ForeColor = System.Drawing.Color.Black
        Me.lblNC.Location = New System.Drawing.Point(4, 17)
        Me.lblNC.Name = "lblNC"
        Me.lblNC.Size = New System.Drawing.Size(117, 15)
        Me.lblNC.TabIndex = 23
        Me.lblNC.Text = "Total Nota de Credito:"
        Me.lblNC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCtaCte
        '
        Me.lblCtaCte.AutoSize = True
        Me.lblCtaCte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCtaCte.ForeColor = System.Drawing.Color.Black
        Me.lblCtaCte.Location = New System.Drawing.Point(4, 33)
        Me.lblCtaCte.Name = "lblCtaCte"
        Me.lblCtaCte.Size = New System.Drawing.Size(117, 15)
        Me.lblCtaCte.TabIndex = 24
        Me.lblCtaCte.Text = "Total A Cta Cte:"
        Me.lblCtaCte.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblYaCobrado
        '
        Me.lblYaCobrado.AutoSize = True
        Me.lblYaCobrado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblYaCobrado.ForeColor = System.Drawing.Color.Black
        Me.lblYaCobrado.Location = New System.Drawing.Point(4, 97)
        Me.lblYaCobrado.Name = "lblYaCobrado"
        Me.lblYaCobrado.Size = New System.Drawing.Size(117, 15)
        Me.lblYaCobrado.TabIndex = 30
        Me.lblYaCobrado.Text = "Ya cobrado:"
        Me.lblYaCobrado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotalYaCobrado
        '
        Me.lblTotalYaCobrado.AutoSize = True
        Me.lblTotalYaCobrado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalYaCobrado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalYaCobrado.ForeColor = System.Drawing.Color.Black
        Me.lblTotalYaCobrado.Location = New System.Drawing.Point(128, 97)
        Me.lblTotalYaCobrado.Name = "lblTotalYaCobrado"
        Me.lblTotalYaCobrado.Size = New System.Drawing.Size(151, 15)
        Me.lblTotalYaCobrado.TabIndex = 31
        Me.lblTotalYaCobrado.Text = "0.00"
        Me.lblTotalYaCobrado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalFactura
        '
        Me.lblTotalFactura.AutoSize = True
        Me.lblTotalFactura.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalFactura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalFactura.ForeColor = System.Drawing.Color.Black
        Me.lblTotalFactura.Location = New System.Drawing.Point(128, 1)
        Me.lblTotalFactura.Name = "lblTotalFactura"
        Me.lblTotalFactura.Size = New System.Drawing.Size(151, 15)
        Me.lblTotalFactura.TabIndex = 25
        Me.lblTotalFactura.Text = "0.00"
        Me.lblTotalFactura.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalNotaCredito
        '
        Me.lblTotalNotaCredito.AutoSize = True
        Me.lblTotalNotaCredito.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalNotaCredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalNotaCredito.ForeColor = System.Drawing.Color.Black
        Me.lblTotalNotaCredito.Location = New System.Drawing.Point(128, 17)
        Me.lblTotalNotaCredito.Name = "lblTotalNotaCredito"
        Me.lblTotalNotaCredito.Size = New System.Drawing.Size(151, 15)
        Me.lblTotalNotaCredito.TabIndex = 26
        Me.lblTotalNotaCredito.Text = "0.00"
        Me.lblTotalNotaCredito.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalACtaCte
        '
        Me.lblTotalACtaCte.AutoSize = True
        Me.lblTotalACtaCte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalACtaCte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalACtaCte.ForeColor = System.Drawing.Color.Black
        Me.lblTotalACtaCte.Location = New System.Drawing.Point(128, 33)
        Me.lblTotalACtaCte.Name = "lblTotalACtaCte"
        Me.lblTotalACtaCte.Size = New System.Drawing.Size(151, 15)
        Me.lblTotalACtaCte.TabIndex = 27
        Me.lblTotalACtaCte.Text = "0.00"
        Me.lblTotalACtaCte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalGastos
        '
        Me.lblTotalGastos.AutoSize = True
        Me.lblTotalGastos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalGastos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalGastos.ForeColor = System.Drawing.Color.Black
        Me.lblTotalGastos.Location = New System.Drawing.Point(128, 49)
        Me.lblTotalGastos.Name = "lblTotalGastos"
        Me.lblTotalGastos.Size = New System.Drawing.Size(151, 15)
        Me.lblTotalGastos.TabIndex = 28
        Me.lblTotalGastos.Text = "0.00"
        Me.lblTotalGastos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGastos
        '
        Me.lblGastos.AutoSize = True
        Me.lblGastos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblGastos.ForeColor = System.Drawing.Color.Black
        Me.lblGastos.Location = New System.Drawing.Point(4, 49)
        Me.lblGastos.Name = "lblGastos"
        Me.lblGastos.Size = New System.Drawing.Size(117, 15)
        Me.lblGastos.TabIndex = 29
        Me.lblGastos.Text = "Total Gastos:"
        Me.lblGastos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotal.Location = New System.Drawing.Point(4, 113)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(117, 17)
        Me.lblTotal.TabIndex = 39
        Me.lblTotal.Text = "Total a Rendir:"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotalRendir
        '
        Me.lblTotalRendir.AutoSize = True
        Me.lblTotalRendir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalRendir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalRendir.Location = New System.Drawing.Point(128, 113)
        Me.lblTotalRendir.Name = "lblTotalRendir"
        Me.lblTotalRendir.Size = New System.Drawing.Size(151, 17)
        Me.lblTotalRendir.TabIndex = 35
        Me.lblTotalRendir.Text = "0.00"
        Me.lblTotalRendir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOtrosPagos
        '
        Me.lblOtrosPagos.AutoSize = True
        Me.lblOtrosPagos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOtrosPagos.Location = New System.Drawing.Point(4, 65)
        Me.lblOtrosPagos.Name = "lblOtrosPagos"
        Me.lblOtrosPagos.Size = New System.Drawing.Size(117, 15)
        Me.lblOtrosPagos.TabIndex = 40
        Me.lblOtrosPagos.Text = "Otros Pagos:"
        Me.lblOtrosPagos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDevuelto
        '
        Me.lblDevuelto.AutoSize = True
        Me.lblDevuelto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDevuelto.ForeColor = System.Drawing.Color.Black
        Me.lblDevuelto.Location = New System.Drawing.Point(4, 81)
        Me.lblDevuelto.Name = "lblDevuelto"
        Me.lblDevuelto.Size = New System.Drawing.Size(117, 15)
        Me.lblDevuelto.TabIndex = 33
        Me.lblDevuelto.Text = "Total No Entregado:"
        Me.lblDevuelto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lklMasDetalles
        '
        Me.lklMasDetalles.AutoSize = True
        Me.lklMasDetalles.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lklMasDetalles.Location = New System.Drawing.Point(128, 65)
        Me.lklMasDetalles.Name = "lklMasDetalles"
        Me.lklMasDetalles.Size = New System.Drawing.Size(151, 15)
        Me.lklMasDetalles.TabIndex = 41
        Me.lklMasDetalles.TabStop = True
        Me.lklMasDetalles.Text = "Más Detalles"
        Me.lklMasDetalles.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalDevuelto
        '
        Me.lblTotalDevuelto.AutoSize = True
        Me.lblTotalDevuelto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalDevuelto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalDevuelto.ForeColor = System.Drawing.Color.Black
        Me.lblTotalDevuelto.Location = New System.Drawing.Point(128, 81)
        Me.lblTotalDevuelto.Name = "lblTotalDevuelto"
        Me.lblTotalDevuelto.Size = New System.Drawing.Size(151, 15)
        Me.lblTotalDevuelto.TabIndex = 32
        Me.lblTotalDevuelto.Text = "0.00"
        Me.lblTotalDevuelto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbxIdentificador
        '
        Me.gbxIdentificador.Controls.Add(Me.TableLayoutPanel1)
        Me.gbxIdentificador.Location = New System.Drawing.Point(3, 3)
        Me.gbxIdentificador.Name = "gbxIdentificador"
        Me.gbxIdentificador.Size = New System.Drawing.Size(351, 149)
        Me.gbxIdentificador.TabIndex = 2
        Me.gbxIdentificador.TabStop = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.lblChofer, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtNumero, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpFecha, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSucNro, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFechaLiquidacion, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(339, 100)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblChofer
        '
        Me.lblChofer.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblChofer.AutoSize = True
        Me.lblChofer.ForeColor = System.Drawing.Color.Black
        Me.lblChofer.Location = New System.Drawing.Point(153, 76)
        Me.lblChofer.Name = "lblChofer"
        Me.lblChofer.Size = New System.Drawing.Size(55, 13)
        Me.lblChofer.TabIndex = 174
        Me.lblChofer.Text = "nyaChofer"
        '
        'txtNumero
        '
        Me.txtNumero.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtNumero.Enabled = False
        Me.txtNumero.Location = New System.Drawing.Point(153, 39)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(118, 20)
        Me.txtNumero.TabIndex = 174
        '
        'dtpFecha
        '
        Me.dtpFecha.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtpFecha.Enabled = False
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha.Location = New System.Drawing.Point(153, 6)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(118, 20)
        Me.dtpFecha.TabIndex = 174
        '
        'lblSucNro
        '
        Me.lblSucNro.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSucNro.AutoSize = True
        Me.lblSucNro.ForeColor = System.Drawing.Color.White
        Me.lblSucNro.Location = New System.Drawing.Point(103, 43)
        Me.lblSucNro.Name = "lblSucNro"
        Me.lblSucNro.Size = New System.Drawing.Size(34, 13)
        Me.lblSucNro.TabIndex = 174
        Me.lblSucNro.Text = "0001-"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(3, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 174
        Me.Label3.Text = "Chofer:"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(3, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 174
        Me.Label2.Text = "Número:"
        '
        'lblFechaLiquidacion
        '
        Me.lblFechaLiquidacion.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFechaLiquidacion.AutoSize = True
        Me.lblFechaLiquidacion.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblFechaLiquidacion.Location = New System.Drawing.Point(3, 10)
        Me.lblFechaLiquidacion.Name = "lblFechaLiquidacion"
        Me.lblFechaLiquidacion.Size = New System.Drawing.Size(40, 13)
        Me.lblFechaLiquidacion.TabIndex = 174
        Me.lblFechaLiquidacion.Text = "Fecha:"
        '
        'FrmAdmLiqHojaRuta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(888, 618)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.MinimumSize = New System.Drawing.Size(904, 657)
        Me.Name = "FrmAdmLiqHojaRuta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Administración Liquidación Hoja Ruta"
        Me.pnlPrincipal.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.toolBuscador.ResumeLayout(False)
        Me.toolBuscador.PerformLayout()
        Me.tbcAdmHojaRuta.ResumeLayout(False)
        Me.gbxSaldo.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.gbxIdentificador.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlPrincipal As Panel
    Friend WithEvents gbxIdentificador As GroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblChofer As Label
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents dtpFecha As DateTimePicker
    Friend WithEvents lblSucNro As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblFechaLiquidacion As Label
    Friend WithEvents gbxSaldo As GroupBox
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents Label5 As Label
    Friend WithEvents rtxtObservacion As RichTextBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents lblGastos As Label
    Friend WithEvents lblTotalGastos As Label
    Friend WithEvents lblFactura As Label
    Friend WithEvents lblNC As Label
    Friend WithEvents lblCtaCte As Label
    Friend WithEvents lblTotalFactura As Label
    Friend WithEvents lblTotalNotaCredito As Label
    Friend WithEvents lblTotalACtaCte As Label
    Friend WithEvents lblYaCobrado As Label
    Friend WithEvents lblTotalYaCobrado As Label
    Friend WithEvents tbcAdmHojaRuta As TabControl
    Friend WithEvents tbpDescarga As TabPage
    Friend WithEvents tbpLiquidacion As TabPage
    Friend WithEvents Panel1 As Panel
    Friend WithEvents toolBuscador As ToolStrip
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents txtFacturaNro As ToolStripTextBox
    Friend WithEvents ToolStripLabel3 As ToolStripLabel
    Friend WithEvents txtCliente As ToolStripTextBox
    Friend WithEvents btnBuscar As ToolStripButton
    Friend WithEvents lblDevuelto As Label
    Friend WithEvents lblTotalDevuelto As Label
    Friend WithEvents lblTotalRendir As Label
    Friend WithEvents lblOtrosPagos As Label
    Friend WithEvents lblTotal As Label
    Friend WithEvents lklMasDetalles As LinkLabel
End Class
