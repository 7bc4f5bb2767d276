' Runs the descarga and liquidación steps for one hoja de ruta in a single tabbed window. It
' embeds FrmDescargarHojaRuta and FrmLiquidarHojaRuta as child forms inside tab pages, and both
' share one ClsLogistica instance. The constructor fills the header and copies v_descargaValidada
' into activaLiquidar. Load embeds the descarga form, drops the liquidación tab when the
' configured states lack "LIQUIDADA", and computes totals. The liquidación form is built lazily on
' first selection of its tab, and a search filters comprobantes through the shared ClsLogistica
' for whichever embedded form is showing.
Imports modEntities
Imports modFunciones
Imports modEstilos
Public Class FrmAdmLiqHojaRuta

    ''' <summary>
    ''' Same instance is handed to both embedded forms, so changes they make to HojaDeRuta are what
    ''' cargarTotales reads.
    ''' </summary>
    Private Cls As New ClsLogistica
    ''' <summary>
    ''' Both stay Nothing until their form is built; a Nothing tabLiquidar is how the tab-change
    ''' handler knows the liquidación form still has to be created.
    ''' </summary>
    Protected Friend tabDescargar As FrmDescargarHojaRuta
    Protected Friend tabLiquidar As FrmLiquidarHojaRuta
    ''' <summary>
    ''' Gates the liquidación tab; the tab-change handler bounces the user back to descarga while
    ''' this is False.
    ''' </summary>
    Protected Friend activaLiquidar As Boolean = False

    Sub New(ByVal HojaDeRuta As hoja_ruta, ByVal sesion As ClsVariablesSesion)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ClsVariablesSesion.Instancia = sesion
        Me.Cls.HojaDeRuta = HojaDeRuta

        ' Numbers longer than 8 characters lose their first 5 characters before padding to width
        ' 8, so "0001-00001234" becomes "00001234".
        If Cls.HojaDeRuta.nro.Length > 8 Then
            Me.txtNumero.Text = FuncUtiles.CerosAIzq(Cls.HojaDeRuta.nro.Substring(5, Cls.HojaDeRuta.nro.Length - 5), 8, 0, True)
        Else
            Me.txtNumero.Text = FuncUtiles.CerosAIzq(Cls.HojaDeRuta.nro, 8, 0, True)
        End If
        Me.lblSucNro.Text = FuncUtiles.CerosAIzq(Me.Cls.HojaDeRuta.sucursal_id, 4, 0, True) + " -"


        Me.lblChofer.Text = Me.Cls.HojaDeRuta.Chofer.ApeyNom

        Me.dtpFecha.Value = ClsVariablesSesion.Instancia.FechaHoy
        ' When True, Shown opens the window directly on the liquidación tab.
        Me.activaLiquidar = Cls.HojaDeRuta.v_descargaValidada
    End Sub

    Private Sub FrmAdmLiqHojaRuta_Load(sender As Object, e As EventArgs) Handles Me.Load
        ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)
        cargarPestaniaDescarga()

        ' With the tab removed, tbpLiquidacion can never be selected, so the liquidación form is
        ' never built.
        If Not cfg_Configuracion.Param_ESTADOS_HOJA_RUTA.Contains("LIQUIDADA") Then
            Me.tbpLiquidacion.Visible = False
            Me.tbcAdmHojaRuta.TabPages.Remove(tbpLiquidacion)
        End If

        ' The totals panel is hidden unless some comprobante has a factura, or a remito whose
        ' pertenece is not "VNL".
        If Not Cls.HojaDeRuta.lstHojaRutaComprobante.Exists(Function(x) x.factura_id > 0 OrElse (x.remito_id > 0 AndAlso x.Remito.pertenece <> "VNL")) Then

            TableLayoutPanel2.Visible = False
        End If
        cargarTotales()
    End Sub

    Private Sub FrmAdmLiqHojaRuta_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Me.activaLiquidar Then Me.tbcAdmHojaRuta.SelectedTab = tbpLiquidacion

    End Sub

    ''' <summary>
    ''' Only a validated descarga pulls recibos; otherwise the cuenta corriente, ya cobrado and
    ''' otros pagos totals stay 0.
    ''' </summary>
    Protected Friend Sub cargarTotales()
        ' si es rendicion agarro valore para mostrar
        Dim totalComprobante As Decimal = Me.Cls.HojaDeRuta.v_TotalComprobantes
        Dim totalNotaDeCredito As Decimal = Me.Cls.HojaDeRuta.v_TotalEnNotaCreditoDescarga
        Dim totalGasto As Decimal = Me.Cls.HojaDeRuta.v_TotalGastos
        Dim totalDevuelto As Decimal = Me.Cls.HojaDeRuta.v_TotalDevuelto
        Dim totalACtaCte As Decimal = 0
        Dim totalYaCobrado As Decimal = 0
        Dim totalOtrosPagos As Decimal = 0
        Dim totalRendir As Decimal

        If Me.Cls.HojaDeRuta.v_descargaValidada Then
            Dim recibos As List(Of recibo)
            Dim pagos As New List(Of pago)
            recibos = ClsLogistica.RecibosDeLaHoja(Cls.HojaDeRuta, True)
            For Each recibo In recibos
                ' Payments whose EstadoFila is "D" are left out of every sum.
                pagos.AddRange(recibo.lst_Pago.FindAll(Function(p) p.EstadoFila <> "D"))
            Next

            ' The part not covered by kept payments, e.g. comprobantes 1000, nota de crédito 0,
            ' payments 600 gives 400.
            totalOtrosPagos = ((Me.Cls.HojaDeRuta.v_TotalComprobantes +
                              totalNotaDeCredito) - pagos.Sum(Function(x) x.importe))

            ' With no recibos, cuenta corriente and ya cobrado stay 0.
            If recibos.Count > 0 Then
                totalACtaCte = ClsLogistica.TotalACtaCteDeLaHoja(Cls.HojaDeRuta)
                totalYaCobrado = ClsLogistica.TotalYaCobradoDeLaHoja(Cls.HojaDeRuta)
            End If
        End If


        ' Continuing the example with gastos 50 and devuelto 0: 1000 + 0 - 50 - 0 - 400 = 550.
        totalRendir = (totalComprobante + totalNotaDeCredito) - totalGasto - totalDevuelto - totalOtrosPagos


        Me.lblTotalFactura.Text = String.Format(" {0:c}", totalComprobante)
        Me.lblTotalNotaCredito.Text = String.Format(" {0:c}", totalNotaDeCredito)
        Me.lblTotalGastos.Text = String.Format(" {0:c}", totalGasto)
        Me.lblTotalACtaCte.Text = String.Format(" {0:c}", totalACtaCte)
        Me.lblTotalYaCobrado.Text = String.Format(" {0:c}", totalYaCobrado)
        Me.lblTotalDevuelto.Text = String.Format(" {0:c}", totalDevuelto)
        Me.lblTotalRendir.Text = String.Format(" {0:c}", totalRendir)

        ' When the parameter is not "1", only the labels are hidden; the devuelto amount is still
        ' subtracted above.
        If parametro.GetValor("HR RETORNAR PEDIDO", 0, "Si el parámetro está en 1: Muestra la accion de Retornar Pedido desde la Descarga de la HR. De lo contrario no.") <> "1" Then
            Me.lblTotalDevuelto.Visible = False
            Me.lblDevuelto.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' TopLevel must be False before the form can be added to a tab page's Controls. Tag holds this
    ''' host form for the child.
    ''' </summary>
    Private Sub cargarPestaniaDescarga()
        Dim f = New FrmDescargarHojaRuta(ClsVariablesSesion.Instancia, Me.Cls)
        f.TopLevel = False
        f.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        f.Dock = DockStyle.Fill

        tbcAdmHojaRuta.TabPages.Item(Me.tbpDescarga.Name).Controls.Add(f)
        tbcAdmHojaRuta.SelectedTab = tbcAdmHojaRuta.TabPages.Item(Me.tbpDescarga.Name)

        Me.tabDescargar = f
        f.Tag = Me
        f.Show()
    End Sub

    Private Sub cargarPestaniaLiquidacion()

        ' If liquidación is not enabled or CajaValida(True) fails, the whole window closes instead
        ' of showing the tab.
        If Me.activaLiquidar AndAlso ClsVariablesSesion.Instancia.Usuario.CajaValida(True) Then
            Dim liquidacion = New FrmLiquidarHojaRuta(ClsVariablesSesion.Instancia, Me.Cls)
            liquidacion.TopLevel = False
            liquidacion.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            liquidacion.Dock = DockStyle.Fill

            tbcAdmHojaRuta.TabPages.Item(Me.tbpLiquidacion.Name).Controls.Add(liquidacion)
            Me.tabLiquidar = liquidacion
            liquidacion.Tag = Me
            liquidacion.Show()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub tbcAdmHojaRuta_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tbcAdmHojaRuta.SelectedIndexChanged
        ' Setting SelectedTab raises this handler again, and that second pass finds descarga
        ' selected and does nothing.
        If Not Me.activaLiquidar AndAlso tbcAdmHojaRuta.SelectedTab Is tbpLiquidacion Then
            tbcAdmHojaRuta.SelectedTab = tbpDescarga
            MessageBox.Show("Para seguir con el proceso de liquidación primero debe guardar el proceso de descarga.")
            Exit Sub
        End If
        If tbcAdmHojaRuta.SelectedTab Is Me.tbpLiquidacion Then
            ' Built once; later selections reuse the same form.
            If Me.tabLiquidar Is Nothing Then
                cargarPestaniaLiquidacion()
            End If
        End If
    End Sub

    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        ' Every key press is routed through contDecimal, whose returned character replaces the
        ' typed one.
        e.KeyChar = FuncUtiles.contDecimal(sender, e.KeyChar, True, 2)
    End Sub

    Private Sub txtNumero_Leave(sender As Object, e As EventArgs) Handles txtNumero.Leave
        ' The number is padded again to width 8 on leaving the box.
        txtNumero.Text = FuncUtiles.CerosAIzq(txtNumero.Text, 8, "0", True)
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Dim lstHRC = Cls.FiltrarComprobantes(Me.txtFacturaNro.Text, Me.txtCliente.Text)
        ' The liquidación form gets the results only when its tab is selected and it already
        ' exists; otherwise they go to the descarga form.
        If Me.tbcAdmHojaRuta.SelectedTab Is tbpLiquidacion AndAlso Me.tabLiquidar IsNot Nothing Then
            Me.tabLiquidar.MostrarComprobantesFiltrados(lstHRC)
        ElseIf Me.tabDescargar IsNot Nothing Then
            Me.tabDescargar.MostrarComprobantesFiltrados(lstHRC)
        End If

    End Sub

    Private Sub txtFacturaNro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFacturaNro.KeyPress
        ' Enter runs the search; the handler does not read sender or e, so passing Nothing is
        ' fine.
        If e.KeyChar = ChrW(13) Then
            btnBuscar_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub txtCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCliente.KeyPress
        If e.KeyChar = ChrW(13) Then
            btnBuscar_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub lklMasDetalles_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklMasDetalles.LinkClicked
        Dim lstFP As List(Of pago)
        ' Requires at least one comprobante whose Recibo has lines.
        If Cls.HojaDeRuta.lstHojaRutaComprobante.Any AndAlso Me.Cls.HojaDeRuta.lstHojaRutaComprobante.Exists(Function(x) x.Recibo.lst_ReciboLinea.Any) Then
            lstFP = New List(Of pago)
            For Each recibo In ClsLogistica.RecibosDeLaHoja(Cls.HojaDeRuta, False)
                lstFP.AddRange(recibo.lst_Pago.FindAll(Function(p) p.EstadoFila <> "D"))
            Next


            Dim lstAnomFP As List(Of anom(Of String, Decimal, pago))
            ' One row per forma_pago_id: the first pago's name, then the ImportePesos sum rounded
            ' to 2 decimals, e.g. 100.004 + 50.003 gives 150.01.
            lstAnomFP = (From fpDetalle In lstFP
                        Group By fpDetalle.forma_pago_id Into comRef = Group
                        Select New anom(Of String, Decimal, pago)(comRef.First.NombreFormaPago,
                                                        Math.Round(comRef.Sum(Function(g) g.ImportePesos), 2), comRef.First)).ToList

            ' Shown modally, so this handler returns only after the grid is closed.
            Dim form = New FrmGrillaConBuscador(lstAnomFP, "Detalle Formas de Pago", False, False)
            ClsEstilo.AplicarEstilo(form, ClsVariablesSesion.Instancia)
            form.ShowDialog()
        Else
            MessageBox.Show("La Hoja de Ruta no posee Recibo asociados.")
        End If


    End Sub
End Class
