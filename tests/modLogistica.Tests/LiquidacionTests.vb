Imports modEntities
Imports Xunit

<Collection("db")>
Public Class LiquidacionTests

    ''' <summary>
    ''' Every helper and query in these tests uses the single connection held by the session.
    ''' </summary>
    Private Shared Function Conn() As MySql.Data.MySqlClient.MySqlConnection
        Return ClsVariablesSesion.Instancia.getConn
    End Function
    Private Shared Function Escalar(sql As String, ParamArray p() As Object) As Decimal
        Dim v = EntidadBase.Escalar(sql, Conn, Nothing, p)
        Return If(v Is Nothing OrElse IsDBNull(v), 0D, CDec(v))
    End Function

    ''' <summary>A dispatched sheet with invoices on account (one unless asked): each 3 units at 100 of a product, for a client.</summary>
    Private Shared Function HojaConFactura(Optional facturas As Integer = 1) As hoja_ruta
        Dim c = Conn()
        ' A point of sale for branch 1 is needed because lstPtoVtaSucursal.First is read below.
        If Escalar("SELECT COUNT(*) FROM pto_vta WHERE sucursal_id = 1") = 0 Then Call New pto_vta With {.nro = 3, .sucursal_id = 1, .conciliado = True}.Insert(c, Nothing)
        ' Payment methods are matched by name, and each is inserted only if no row has that name
        ' yet.
        For Each fp In {New forma_pago With {.nombre = "EFECTIVO", .tipo = "EFECTIVO", .cuenta_id = 11}, New forma_pago With {.nombre = "CTA CTE", .tipo = "CTA CTE", .cuenta_id = 12}}
            If Escalar("SELECT COUNT(*) FROM forma_pago WHERE nombre = @p0", fp.nombre) = 0 Then fp.Insert(c, Nothing)
        Next
        If Escalar("SELECT COUNT(*) FROM deposito") = 0 Then Call New deposito With {.nombre = "Central", .sucursal_id = 1}.Insert(c, Nothing)
        If Escalar("SELECT COUNT(*) FROM caracteristica WHERE tipo = 'MOTIVO NOTA DE CREDITO'") = 0 Then Call New caracteristica With {.tipo = "MOTIVO NOTA DE CREDITO", .descripcion = "Roto"}.Insert(c, Nothing)
        ' Setting the cached lists to Nothing makes ClsEnumerados read them again, so the rows
        ' just inserted are visible to the lookups below and to the screens.
        With ClsEnumerados.Instancia
            .Formas_Pago = Nothing : .lst_Deposito = Nothing : .lstCaracteristica = Nothing : .lstPtoVtaSucursal = Nothing
        End With
        Dim ent = ClienteConEntidad("Almacén Liquidado", "")
        Dim prod As New producto With {.descripcion = "Yerba 1kg", .cod_bar = "YER1", .precio = 100}
        prod.Insert(c, Nothing)
        Dim pto = ClsEnumerados.Instancia.lstPtoVtaSucursal.First
        ' A day no other test's sheets use, so these sheets stay out of their lists.
        Dim hr = HojaRutaTests.NuevaHoja(Date.Today.AddDays(-3), "D"c)
        For i = 1 To facturas
            ' The invoice number is "0003-" plus the first 8 hex digits of a GUID, which makes
            ' each invoice distinct across runs.
            Dim f As New factura With {.entidad_id = ent.id, .sucursal_id = 1, .usuario_id = 1, .pto_vta_id = pto.id, .tipo = "B", .conciliado = True, .nro_factura = "0003-" & Guid.NewGuid.ToString("N").Substring(0, 8)}
            f.Insert(c, Nothing)
            ' The line carries a financed amount of 31.5 for its 3 units; returning one unit later
            ' yields 31.5 / 3 = 10.5 on the credit note.
            Call New factura_linea With {.factura_id = f.id, .producto_id = prod.id, .descripcion = prod.descripcion, .cantidad = 3, .precio = 100, .adicionales = "{""importe_financiado"":""31.5""}"}.Insert(c, Nothing)
            ' The single on-account payment of 300 matches the line, 3 × 100.
            Call New pago With {.factura_id = f.id, .forma_pago_id = ClsEnumerados.Instancia.Formas_Pago.Find(Function(x) x.nombre = "CTA CTE").id, .importe = 300}.Insert(c, Nothing)
            Call New hoja_ruta_comprobante With {.hoja_ruta_id = hr.id, .factura_id = f.id}.Insert(c, Nothing)
        Next
        ' The sheet is reloaded so that its stops and invoices come from the database, as the
        ' screens would get them.
        Return Recargada(hr)
    End Function

    ''' <summary>The sheet as the screens get it from the database.</summary>
    Private Shared Function Recargada(hr As hoja_ruta) As hoja_ruta
        Return EntidadBase.FillOne(Of hoja_ruta)("SELECT * FROM hoja_ruta WHERE id = @p0", Conn, Nothing, hr.id)
    End Function

    ''' <summary>While the action runs, each modal dialog of type T that opens is filled and accepted by the step given.</summary>
    Private Shared Sub Aceptando(Of T As Form)(paso As Action(Of T), accion As Action)
        ' A 50 ms timer polls the open forms while the action runs; a modal dialog keeps
        ' processing messages, so the ticks still fire during ShowDialog.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' Only visible, modal forms of type T are handled; ToList copies
                                ' them first, so a step that closes a dialog does not change the
                                ' collection being walked.
                                For Each frm In Application.OpenForms.OfType(Of T).Where(Function(x) x.Visible AndAlso x.Modal).ToList
                                    paso(frm)
                                Next
                            End Sub
        tm.Start()
        Try
            accion()
        Finally
            ' Disposing in Finally stops the polling even when the action throws, so it cannot
            ' leak into the next test.
            tm.Dispose()
        End Try
    End Sub

    Private Shared Sub DevolviendoCantidad(cantidad As Decimal, accion As Action)
        ' The quantity dialog opened by a return is given the amount as text and accepted.
        Aceptando(Of FrmNotaCreditoCantidad)(Sub(f)
                                                 f.txtCantidad.Text = cantidad.ToString
                                                 f.btnAceptar.PerformClick()
                                             End Sub, accion)
    End Sub

    ''' <summary>The form's handlers of the line grid's mouse-down and of the credit grid's drop: the first line dragged to the credit note.</summary>
    Private Shared Sub ArrastrarLineaANotaCredito(frm As FrmHojaRutaLiquidar, cantidad As Decimal)
        ' The first line is selected before the drag starts, so the drag begins from that line.
        frm.dgvLineasComprobante.Rows(0).Selected = True
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' The handlers are private, so they are found by name with NonPublic and Instance flags
        ' and invoked with a right-button press at 0,0.
        frm.GetType.GetMethod("dgvLineasComprobante_MouseDown", flags).Invoke(frm, {frm.dgvLineasComprobante, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)})
        ' The drop runs inside DevolviendoCantidad because it opens the quantity dialog; the drag
        ' data passed in is Nothing.
        DevolviendoCantidad(cantidad, Sub() frm.GetType.GetMethod("dgvLineasNotaCredito_DragDrop", flags).Invoke(frm, {frm.dgvLineasNotaCredito, New DragEventArgs(Nothing, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)}))
    End Sub

    <Fact>
    Public Sub Liquidar_una_hoja_guarda_nota_de_credito_recibo_stock_y_asiento_y_la_imprime()
        Dim hr = HojaConFactura()
        Dim f = hr.lstHojaRutaComprobante.First.Factura
        Dim frm As New FrmHojaRutaLiquidar(hr, ClsVariablesSesion.Instancia)
        frm.Show()
        ' One unit of the line comes back: the line is picked and dropped on the credit grid.
        ArrastrarLineaANotaCredito(frm, 1)
        Assert.Equal(1, frm.dgvLineasNotaCredito.RowCount)
        ' The receipt collects what is left: 300 less the 100 returned.
        Assert.Equal(200D, CDec(frm.dgvReciboLinea.Rows(0).Cells("colImporte").Value))

        ' Every message box raised by the click is answered OK, and the texts shown come back in
        ' vistos.
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
        Assert.Contains(vistos, Function(v) v.Contains("liquidado con éxito"))

        ' Settling stamps hoja_ruta.liquidada.
        Assert.True(Escalar("SELECT COUNT(*) FROM hoja_ruta WHERE id = @p0 AND liquidada IS NOT NULL", hr.id) = 1)
        Dim nc = CInt(Escalar("SELECT nota_credito_id FROM hoja_ruta_comprobante WHERE hoja_ruta_id = @p0", hr.id))
        ' The stop now points to a credit note whose lines add up to one unit at 100, with a
        ' negative sign.
        Assert.Equal(-100D, Escalar("SELECT SUM(precio * cantidad) FROM factura_linea WHERE factura_id = @p0", nc))
        ' The financed amount of the line, prorated to the unit returned.
        Assert.Equal(-10.5D, EntidadBase.FillOne(Of factura_linea)("SELECT * FROM factura_linea WHERE factura_id = @p0", Conn, Nothing, nc).vAdicImporteFinanciado)
        ' Exactly one cred_deb row ties the credit to a line of the original invoice.
        Assert.Equal(1D, Escalar("SELECT COUNT(*) FROM cred_deb d JOIN factura_linea l ON l.id = d.factura_linea_id WHERE l.factura_id = @p0", f.id))
        ' The product is new to this test, so a stock sum of 1 is exactly the unit returned.
        Assert.Equal(1D, Escalar("SELECT SUM(cantidad) FROM producto_cantidad WHERE producto_id = @p0", f.lst_FacturaLinea.First.producto_id))
        ' The note's accounting entries are found through the proceso_id of the note's invoice
        ' row.
        Assert.True(Escalar("SELECT COUNT(*) FROM libro_diario WHERE proceso_id = (SELECT proceso_id FROM factura WHERE id = @p0)", nc) > 0)
        ' Both the receipt lines for the invoice and the payments of those receipts add up to 200,
        ' the amount left after the return.
        Assert.Equal(200D, Escalar("SELECT SUM(rl.importe) FROM recibo_linea rl WHERE rl.factura_id = @p0", f.id))
        Assert.Equal(200D, Escalar("SELECT SUM(p.importe) FROM pago p JOIN recibo_linea rl ON rl.recibo_id = p.recibo_id WHERE rl.factura_id = @p0", f.id))
        Assert.Equal("ENTREGADO", CStr(EntidadBase.Escalar("SELECT estado FROM hoja_ruta_comprobante WHERE hoja_ruta_id = @p0", Conn, Nothing, hr.id)))
        ' The stop keeps its receipt.
        Assert.Equal(200D, Escalar("SELECT SUM(rl.importe) FROM recibo_linea rl JOIN hoja_ruta_comprobante h ON h.recibo_id = rl.recibo_id WHERE h.hoja_ruta_id = @p0", hr.id))

        ' Settled, the same button prints the settlement.
        Assert.Equal("Imprimir", frm.btnAceptar.Text)
        ' After settling, the same button opens the report form; Last picks the report form opened
        ' most recently.
        frm.btnAceptar.PerformClick()
        Dim rpt = Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).Last
        Assert.IsType(Of modReportes.rptHojaRutaLiquidar)(rpt.ReportViewer1.Report)
        Assert.Equal(200D.ToString("N2"), rpt.ReportViewer1.Grilla.Rows(0).Cells("cobrado").FormattedValue)
        rpt.Close()
        frm.Close()
        ' Opened again, the settled sheet shows the receipt.
        Using otra As New FrmHojaRutaLiquidar(Recargada(hr), ClsVariablesSesion.Instancia)
            otra.Show()
            Assert.Equal(200D, CDec(otra.dgvReciboLinea.Rows(0).Cells("colImporte").Value))
        End Using
    End Sub

    <Fact>
    Public Sub Una_factura_pagada_en_dos_pagos_reparte_su_nota_de_credito_entre_ellos()
        Dim hr = HojaConFactura()
        Dim f = hr.lstHojaRutaComprobante.First.Factura
        ' The invoice was paid on account in two payments, 200 + 100.
        EntidadBase.Ejecutar("UPDATE pago SET importe = 200 WHERE factura_id = @p0", Conn, Nothing, f.id)
        Call New pago With {.factura_id = f.id, .forma_pago_id = ClsEnumerados.Instancia.Formas_Pago.Find(Function(x) x.nombre = "CTA CTE").id, .importe = 100}.Insert(Conn, Nothing)
        ' The sheet is reloaded so that the form sees both payments.
        Dim frm As New FrmHojaRutaLiquidar(Recargada(hr), ClsVariablesSesion.Instancia)
        frm.Show()
        ArrastrarLineaANotaCredito(frm, 1)
        Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
        Dim nc = CInt(Escalar("SELECT nota_credito_id FROM hoja_ruta_comprobante WHERE hoja_ruta_id = @p0", hr.id))
        ' The note's payments add up to its total, not to the total once per payment.
        Assert.Equal(2D, Escalar("SELECT COUNT(*) FROM pago WHERE factura_id = @p0", nc))
        ' The note's two payments add up to -100 in total, not -100 for each payment.
        Assert.Equal(-100D, Escalar("SELECT SUM(importe) FROM pago WHERE factura_id = @p0", nc))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Descargar_y_liquidar_desde_la_administracion_de_la_liquidacion()
        ' Two invoices of 300 each, so the total label reads 600, with a leading space and
        ' currency format.
        Dim hr = HojaConFactura(2)
        Dim f = hr.lstHojaRutaComprobante.First.Factura
        Dim frm As New FrmAdmLiqHojaRuta(hr, ClsVariablesSesion.Instancia)
        frm.Show()
        Assert.Equal(String.Format(" {0:c}", 600D), frm.lblTotalFactura.Text)
        ' Settlement waits for the unloading.
        Dialogos.Responder(DialogResult.OK, Sub() frm.tbcAdmHojaRuta.SelectedTab = frm.tbpLiquidacion)
        Assert.Same(frm.tbpDescarga, frm.tbcAdmHojaRuta.SelectedTab)

        Dim desc = frm.tabDescargar
        ' The second invoice did not reach the client.
        desc.dgvComprobantes.Rows(1).Cells("colEstado").Value = "NO ENTREGADO"
        desc.dgvLineas.Rows(0).Selected = True
        ' Returning 2 units of the first invoice's line at 100 each gives the -200 credit-note
        ' total checked below.
        DevolviendoCantidad(2, Sub() desc.btnDevolver.PerformClick())
        ' Saving the unloading enables settlement and stamps descarga_validada.
        Dialogos.Responder(DialogResult.OK, Sub() desc.btnGuardar.PerformClick())
        Assert.True(frm.activaLiquidar)
        Assert.Equal((-200D).ToString("c"), frm.lblTotalNotaCredito.Text.Trim)
        Assert.True(Escalar("SELECT COUNT(*) FROM hoja_ruta WHERE id = @p0 AND descarga_validada IS NOT NULL", hr.id) = 1)
        Dim nc = CInt(Escalar("SELECT nota_credito_id FROM hoja_ruta_comprobante WHERE hoja_ruta_id = @p0", hr.id))
        Assert.Equal(-200D, Escalar("SELECT SUM(precio * cantidad) FROM factura_linea WHERE factura_id = @p0", nc))

        frm.tbcAdmHojaRuta.SelectedTab = frm.tbpLiquidacion
        Dim liq = frm.tabLiquidar
        Assert.NotNull(liq)
        ' A receipt for each stop, the undelivered one too, made out to the client.
        Assert.Equal({"Recibo · Almacén Liquidado", "Recibo · Almacén Liquidado"}, liq.dgvRecibos.Rows.Cast(Of DataGridViewRow).Where(Function(r) CType(r.DataBoundItem, ClsFilaRecibo).EsCabecera).Select(Function(r) r.Cells(0).FormattedValue).ToArray)
        frm.txtFacturaNro.Text = f.nro_factura
        ' Searching by the first invoice's number puts its receipt first, at 300 less the 200
        ' returned, which is 100.
        frm.btnBuscar.PerformClick()
        Assert.Equal(100D, CType(liq.dgvRecibos.Rows(0).DataBoundItem, ClsFilaRecibo).importe)
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() liq.btnLiquidar.PerformClick())
        Assert.Contains(vistos, Function(v) v.Contains("liquidado con éxito"))
        Assert.True(Escalar("SELECT COUNT(*) FROM hoja_ruta WHERE id = @p0 AND liquidada IS NOT NULL", hr.id) = 1)
        ' The receipt is looked up for the stop of the first invoice only.
        Dim reciboId = Escalar("SELECT recibo_id FROM hoja_ruta_comprobante WHERE hoja_ruta_id = @p0 AND factura_id = @p1", hr.id, f.id)
        Assert.Equal(100D, Escalar("SELECT SUM(importe) FROM pago WHERE recibo_id = @p0", reciboId))
        ' To hand in: the payments (100 + 300) less the undelivered invoice.
        Assert.Equal(String.Format(" {0:c}", 100D), frm.lblTotalRendir.Text)
        Assert.Equal(100D, Escalar("SELECT SUM(importe) FROM recibo_linea WHERE recibo_id = @p0 AND factura_id = @p1", reciboId, f.id))
        Assert.Equal("Imprimir", liq.btnLiquidar.Text)
        ' The payment methods of the sheet's receipts, added up.
        Dim detalle = frm.GetType.GetMethod("lklMasDetalles_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        vistos = Dialogos.Responder(DialogResult.OK, Sub() detalle.Invoke(frm, {frm.lklMasDetalles, New LinkLabelLinkClickedEventArgs(Nothing)}))
        Assert.Contains(vistos, Function(v) v.StartsWith("Detalle Formas de Pago"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Un_recibo_de_dos_facturas_de_la_hoja_descuenta_su_pago_anterior_una_vez()
        Dim hr = HojaConFactura(2)
        Dim f1 = hr.lstHojaRutaComprobante(0).Factura, f2 = hr.lstHojaRutaComprobante(1).Factura
        ' The second invoice is 200; one receipt holds both, and 150 was already paid on it.
        EntidadBase.Ejecutar("UPDATE factura_linea SET cantidad = 2 WHERE factura_id = @p0", Conn, Nothing, f2.id)
        Dim rec As New recibo With {.cliente_id = f1.entidad_id, .sucursal_id = 1, .fechahora = Now}
        rec.Insert(Conn, Nothing)
        Call New recibo_linea With {.recibo_id = rec.id, .factura_id = f1.id, .comprobante = f1.nro_factura, .importe = 300}.Insert(Conn, Nothing)
        Call New recibo_linea With {.recibo_id = rec.id, .factura_id = f2.id, .comprobante = f2.nro_factura, .importe = 200}.Insert(Conn, Nothing)
        Call New pago With {.recibo_id = rec.id, .forma_pago_id = ClsEnumerados.Instancia.Formas_Pago.Find(Function(x) x.nombre = "EFECTIVO").id, .importe = 150}.Insert(Conn, Nothing)
        ' Every stop on the sheet points to that single receipt.
        EntidadBase.Ejecutar("UPDATE hoja_ruta_comprobante SET recibo_id = @p0 WHERE hoja_ruta_id = @p1", Conn, Nothing, rec.id, hr.id)
        Dim frm As New FrmAdmLiqHojaRuta(Recargada(hr), ClsVariablesSesion.Instancia)
        frm.Show()
        ' Saving the unloading unchanged is what allows the settlement tab to open.
        Dialogos.Responder(DialogResult.OK, Sub() frm.tabDescargar.btnGuardar.PerformClick())
        frm.tbcAdmHojaRuta.SelectedTab = frm.tbpLiquidacion
        Dim liq = frm.tabLiquidar
        ' A row per line: the earlier payment is taken off the first line only.
        liq.chkAgrupado.Checked = False
        Assert.Equal({150D.ToString("C2"), 200D.ToString("C2")}, liq.dgvRecibos.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, ClsFilaRecibo).vSaldoCtaCte).ToArray)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Una_factura_que_no_paga_queda_en_cuenta_corriente_sin_recibo()
        Dim hr = HojaConFactura()
        Dim frm As New FrmHojaRutaLiquidar(hr, ClsVariablesSesion.Instancia)
        frm.Show()
        ' Two of the three units come back; the rest goes on account: nothing to hand in.
        ArrastrarLineaANotaCredito(frm, 2)
        ' The flag is set on the bound row, and the private cell-click handler (column 1, row 0)
        ' is invoked so the form recalculates the receipt and totals.
        CType(frm.dgvComprobantes.Rows(0).DataBoundItem, hoja_ruta_comprobante).v_ACtaCte = True
        Dim clic = frm.GetType.GetMethod("dgvComprobante_CellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        clic.Invoke(frm, {frm.dgvComprobantes, New DataGridViewCellEventArgs(1, 0)})
        Assert.Equal(0D, CDec(frm.dgvReciboLinea.Rows(0).Cells("colImporte").Value))
        Assert.Equal((0D).ToString("c"), frm.lblTotalRendir.Text.Trim)
        ' Its receipt can't be given an amount.
        frm.dgvReciboLinea.CurrentCell = frm.dgvReciboLinea.Rows(0).Cells("colImporte")
        frm.dgvReciboLinea.BeginEdit(True)
        frm.dgvReciboLinea.EditingControl.Text = "50"
        ' Ending the edit raises a message rejecting the amount; CancelEdit then puts the cell
        ' back.
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() frm.dgvReciboLinea.EndEdit())
        Assert.Contains(vistos, Function(v) v.Contains("No puede modificar El importe del recibo"))
        frm.dgvReciboLinea.CancelEdit()
        ' Paying after all brings the receipt back to what is left after the credit.
        CType(frm.dgvComprobantes.Rows(0).DataBoundItem, hoja_ruta_comprobante).v_ACtaCte = False
        clic.Invoke(frm, {frm.dgvComprobantes, New DataGridViewCellEventArgs(1, 0)})
        ' With payment back on, the receipt returns to 300 − 200 = 100.
        Assert.Equal(100D, CDec(frm.dgvReciboLinea.Rows(0).Cells("colImporte").Value))
        CType(frm.dgvComprobantes.Rows(0).DataBoundItem, hoja_ruta_comprobante).v_ACtaCte = True
        clic.Invoke(frm, {frm.dgvComprobantes, New DataGridViewCellEventArgs(1, 0)})
        ' Settling while still ticked as on account leaves no receipt line at all for the invoice.
        Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
        Assert.True(Escalar("SELECT COUNT(*) FROM hoja_ruta WHERE id = @p0 AND liquidada IS NOT NULL", hr.id) = 1)
        Assert.Equal(0D, Escalar("SELECT COUNT(*) FROM recibo_linea WHERE factura_id = @p0", hr.lstHojaRutaComprobante.First.factura_id))
        frm.Close()
        ' Opened again, it is still on account and nothing is to hand in for it.
        Using otra As New FrmHojaRutaLiquidar(Recargada(hr), ClsVariablesSesion.Instancia)
            otra.Show()
            Assert.True(CBool(otra.dgvComprobantes.Rows(0).Cells("ColCtacte").Value))
            ' Reopened, the on-account label reads 300 and the amount to hand in reads 0.
            Assert.Equal({(300D).ToString("c"), (0D).ToString("c")}, {otra.lblTotalCtaCte.Text.Trim, otra.lblTotalRendir.Text.Trim})
        End Using
    End Sub

    <Fact>
    Public Sub Una_parada_no_entregada_tiene_su_linea_de_recibo_y_puede_no_pagar()
        Dim hr = HojaConFactura(2)
        ' The second stop is marked undelivered directly in the table before the form loads.
        EntidadBase.Ejecutar("UPDATE hoja_ruta_comprobante SET estado = 'NO ENTREGADO' WHERE id = @p0", Conn, Nothing, hr.lstHojaRutaComprobante(1).id)
        Dim frm As New FrmHojaRutaLiquidar(Recargada(hr), ClsVariablesSesion.Instancia)
        frm.Show()
        ' Making the second stop the current row shows its receipt, at the full 300 because
        ' nothing was returned.
        frm.dgvComprobantes.CurrentCell = frm.dgvComprobantes.Rows(1).Cells(0)
        Assert.Equal(300D, CDec(frm.dgvReciboLinea.Rows(0).Cells("colImporte").Value))
        Dim clic = frm.GetType.GetMethod("dgvComprobante_CellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each noPaga In {True, False}
            CType(frm.dgvComprobantes.Rows(1).DataBoundItem, hoja_ruta_comprobante).v_ACtaCte = noPaga
            clic.Invoke(frm, {frm.dgvComprobantes, New DataGridViewCellEventArgs(1, 1)})
            ' With No Paga ticked, the receipt is 0, 300 goes on account and only the first stop's
            ' 300 is handed in; cleared, nothing is on account and both stops, 600, are handed in.
            Assert.Equal(If(noPaga, 0D, 300D), CDec(frm.dgvReciboLinea.Rows(0).Cells("colImporte").Value))
            Assert.Equal({If(noPaga, 300D, 0D).ToString("c"), If(noPaga, 300D, 600D).ToString("c")}, {frm.lblTotalCtaCte.Text.Trim, frm.lblTotalRendir.Text.Trim})
        Next
        frm.Close()
    End Sub

    <Fact>
    Public Sub Quitar_la_nota_de_credito_y_sumar_y_quitar_cuotas_del_recibo()
        Dim hr = HojaConFactura()
        Dim f = hr.lstHojaRutaComprobante.First.Factura
        ' A 50 debit on account 12, the account the on-account payment method uses in the setup,
        ' gives the client one open installment due today for the installments dialog to offer.
        Call New libro_diario With {.entidad_id = f.entidad_id, .cuenta_id = 12, .debe = 50, .cuota = 1, .cuotas = 1, .comprobante = "B 0003-00000099", .vencimiento = Date.Today}.Insert(Conn, Nothing)
        Dim frm As New FrmHojaRutaLiquidar(hr, ClsVariablesSesion.Instancia)
        frm.Show()
        ArrastrarLineaANotaCredito(frm, 1)
        frm.dgvLineasNotaCredito.CurrentCell = frm.dgvLineasNotaCredito.Rows(0).Cells(1)
        ' Deleting the only credit-note line brings the receipt back to the full 300.
        frm.btnEliminar.PerformClick()
        Assert.Equal(0, frm.dgvLineasNotaCredito.RowCount)
        Assert.Equal(300D, CDec(frm.dgvReciboLinea.Rows(0).Cells("colImporte").Value))

        ' In the installments dialog every row is selected and accepted, which adds the 50
        ' installment as a second receipt line.
        Aceptando(Of modTesoreria.DlgCuotasCliente)(Sub(d)
                                                       d.dgvCuotas.SelectAll()
                                                       d.btnAceptar.PerformClick()
                                                   End Sub, Sub() frm.btnAgregarReciboLinea.PerformClick())
        Assert.Equal(2, frm.dgvReciboLinea.RowCount)
        Assert.Equal(50D, CDec(frm.dgvReciboLinea.Rows(1).Cells("colImporte").Value))
        frm.dgvReciboLinea.CurrentCell = frm.dgvReciboLinea.Rows(1).Cells(1)
        frm.btnQuitarReciboLinea.PerformClick()
        Assert.Equal(1, frm.dgvReciboLinea.RowCount)
        ' With the invoice's own line taken off too, No Paga can still be ticked and cleared.
        frm.dgvReciboLinea.CurrentCell = frm.dgvReciboLinea.Rows(0).Cells(1)
        ' Once the invoice's own line is removed, the receipt grid is empty, yet toggling No Paga
        ' still moves the on-account total between 300 and 0.
        frm.btnQuitarReciboLinea.PerformClick()
        Assert.Equal(0, frm.dgvReciboLinea.RowCount)
        Dim clic = frm.GetType.GetMethod("dgvComprobante_CellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each noPaga In {True, False}
            CType(frm.dgvComprobantes.Rows(0).DataBoundItem, hoja_ruta_comprobante).v_ACtaCte = noPaga
            clic.Invoke(frm, {frm.dgvComprobantes, New DataGridViewCellEventArgs(1, 0)})
            Assert.Equal(If(noPaga, 300D, 0D).ToString("c"), frm.lblTotalCtaCte.Text.Trim)
        Next
        frm.Close()
    End Sub

    <Fact>
    Public Sub Un_pedido_agregado_en_la_liquidacion_es_una_parada_mas_con_su_recibo()
        Dim hr = HojaConFactura()
        ' A GUID fragment keeps the client's name unique, so the order dialog can find it by id in
        ' its list.
        Dim cli As New cliente With {.ApeyNom = "Kiosco " & Guid.NewGuid.ToString("N").Substring(0, 6)}
        cli.Insert(Conn, Nothing)
        Dim frm As New FrmHojaRutaLiquidar(hr, ClsVariablesSesion.Instancia)
        frm.Show()
        ' The order is filled for the new client with the first product at 2 × 40 = 80, and
        ' accepting it adds a second stop to the sheet.
        Aceptando(Of modVentas.FrmPedido)(Sub(p)
                                             p.cbxCliente.SelectedItem = CType(p.cbxCliente.DataSource, List(Of cliente)).Find(Function(x) x.id = cli.id)
                                             p.cbxProducto.SelectedIndex = 0
                                             p.txtCantidad.Text = "2"
                                             p.txtPrecio.Text = "40"
                                             p.btnAceptar.PerformClick()
                                         End Sub, Sub() frm.btnAgregarPedido.PerformClick())
        Assert.Equal(2, frm.dgvComprobantes.RowCount)
        ' The order's invoice is taken to be the highest invoice id on the sheet.
        Dim fId = CInt(Escalar("SELECT MAX(factura_id) FROM hoja_ruta_comprobante WHERE hoja_ruta_id = @p0", hr.id))
        Assert.Equal(80D, Escalar("SELECT SUM(precio * cantidad) FROM factura_linea WHERE factura_id = @p0", fId))
        Assert.Equal(80D, CDec(frm.dgvReciboLinea.Rows(0).Cells("colImporte").Value))
        Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
        Assert.Equal(80D, Escalar("SELECT SUM(importe) FROM recibo_linea WHERE factura_id = @p0", fId))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Liquidar_con_retencion_pide_sus_datos_y_los_guarda()
        Dim hr = HojaConFactura()
        ' A suffered retention is created, and a RETENCION payment method is added if none exists;
        ' the two caches are cleared so the screens reload them.
        Dim ret As New retencion With {.nombre = "Ganancias", .tipo = "SUFRIDA"}
        ret.Insert(Conn, Nothing)
        If Escalar("SELECT COUNT(*) FROM forma_pago WHERE tipo = 'RETENCION'") = 0 Then Call New forma_pago With {.nombre = "RETENCION", .tipo = "RETENCION"}.Insert(Conn, Nothing)
        ClsEnumerados.Instancia.Formas_Pago = Nothing : ClsEnumerados.Instancia.lstRetencion = Nothing
        Dim frm As New FrmAdmLiqHojaRuta(hr, ClsVariablesSesion.Instancia)
        frm.Show()
        Dialogos.Responder(DialogResult.OK, Sub() frm.tabDescargar.btnGuardar.PerformClick())
        frm.tbcAdmHojaRuta.SelectedTab = frm.tbpLiquidacion
        Dim liq = frm.tabLiquidar
        ' The first receipt row is ticked and RETENCION is chosen before applying, so applying
        ' opens the payment-data dialog.
        CType(liq.dgvFormaPago.Rows(0).DataBoundItem, ClsFilaFormaPagoRecibo).Seleccionado = True
        liq.cbxFormaPago.SelectedItem = CType(liq.cbxFormaPago.DataSource, List(Of forma_pago)).Find(Function(x) x.tipo = "RETENCION")
        Aceptando(Of FrmLiquidarHojaRuta.DlgDatosPago)(Sub(d)
                                                          ' The retention number is typed into the first
                                                          ' per-receipt row of the dialog.
                                                          d.dgvPorRecibo.Rows(0).Cells("nro_retencion").Value = "R-77"
                                                          d.btnAceptar.PerformClick()
                                                      End Sub, Sub() liq.btnAplicarFormaPago.PerformClick())
        Dialogos.Responder(DialogResult.OK, Sub() liq.btnLiquidar.PerformClick())
        Dim reciboId = Escalar("SELECT recibo_id FROM hoja_ruta_comprobante WHERE hoja_ruta_id = @p0", hr.id)
        Assert.Equal(ret.id, Escalar("SELECT r.retencion_id FROM pago_retencion r JOIN pago p ON p.id = r.pago_id WHERE p.recibo_id = @p0 AND r.nro_retencion = 'R-77'", reciboId))
        ' The retention's net amount is the whole invoice, 300.
        Assert.Equal(300D, Escalar("SELECT r.importe_neto FROM pago_retencion r JOIN pago p ON p.id = r.pago_id WHERE p.recibo_id = @p0", reciboId))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Liquidar_con_vale_en_cuotas_guarda_sus_vencimientos_y_comprobantes()
        Dim hr = HojaConFactura()
        ' A VALE payment method and a convenio are created if missing, and their caches are
        ' cleared.
        If Escalar("SELECT COUNT(*) FROM forma_pago WHERE tipo = 'VALE'") = 0 Then Call New forma_pago With {.nombre = "VALE", .tipo = "VALE"}.Insert(Conn, Nothing)
        If Escalar("SELECT COUNT(*) FROM convenio") = 0 Then Call New convenio With {.nombre = "Mutual", .entidad_id = 1}.Insert(Conn, Nothing)
        ClsEnumerados.Instancia.Formas_Pago = Nothing : ClsEnumerados.Instancia.lstConvenios = Nothing
        Dim frm As New FrmAdmLiqHojaRuta(hr, ClsVariablesSesion.Instancia)
        frm.Show()
        Dialogos.Responder(DialogResult.OK, Sub() frm.tabDescargar.btnGuardar.PerformClick())
        frm.tbcAdmHojaRuta.SelectedTab = frm.tbpLiquidacion
        Dim liq = frm.tabLiquidar
        CType(liq.dgvFormaPago.Rows(0).DataBoundItem, ClsFilaFormaPagoRecibo).Seleccionado = True
        liq.cbxFormaPago.SelectedItem = CType(liq.cbxFormaPago.DataSource, List(Of forma_pago)).Find(Function(x) x.tipo = "VALE")
        ' Three installments from 31 March, the first voucher "0012".
        Dim marzo31 As New Date(Date.Today.Year, 3, 31)
        Aceptando(Of FrmLiquidarHojaRuta.DlgDatosPago)(Sub(d)
                                                          ' The count and first due date are the first TextBox
                                                          ' and the first DateTimePicker in the dialog's first
                                                          ' FlowLayoutPanel.
                                                          Dim campos = d.Controls.OfType(Of FlowLayoutPanel).First.Controls
                                                          campos.OfType(Of TextBox).First.Text = "3"
                                                          campos.OfType(Of DateTimePicker).First.Value = marzo31
                                                          d.dgvPorRecibo.Rows(0).Cells("vale_comprobante").Value = "0012"
                                                          d.btnAceptar.PerformClick()
                                                      End Sub, Sub() liq.btnAplicarFormaPago.PerformClick())
        Dialogos.Responder(DialogResult.OK, Sub() liq.btnLiquidar.PerformClick())
        Dim reciboId = Escalar("SELECT recibo_id FROM hoja_ruta_comprobante WHERE hoja_ruta_id = @p0", hr.id)
        Dim cuotas = EntidadBase.FillList(Of pago_vale_linea)("SELECT l.* FROM pago_vale_linea l JOIN pago_vale v ON v.id = l.pago_vale_id JOIN pago p ON p.id = v.pago_id WHERE p.recibo_id = @p0 ORDER BY l.cuota", Conn, Nothing, reciboId)
        ' Each later due date falls at the end of the following month: 31 March, then 30 April,
        ' then 31 May.
        Assert.Equal({marzo31, New Date(marzo31.Year, 4, 30), New Date(marzo31.Year, 5, 31)}, cuotas.Select(Function(l) l.vencimiento.Date).ToArray)
        ' Voucher numbers count up from "0012" and keep four digits.
        Assert.Equal({"0012", "0013", "0014"}, cuotas.Select(Function(l) l.nro_comprobante).ToArray)
        frm.Close()
    End Sub

    <Fact>
    Public Sub La_administracion_de_hojas_abre_la_descarga_y_la_liquidacion_de_la_hoja_elegida()
        Dim hr = HojaConFactura()
        ' The screen is opened through the same Inicio.Abrir entry point the menu uses.
        Dim adm = CType(Inicio.Abrir("FrmAdmHojaDeRuta"), FrmAdmHojaDeRuta)
        adm.Show()
        ' The start date is moved back 3 days to match the date HojaConFactura gives the sheet.
        adm.dtpDesdeHoja.Value = Date.Today.AddDays(-3)
        ' The private link handler that lists dispatched sheets is invoked with Nothing for both
        ' arguments.
        adm.GetType.GetMethod("lklDespachadas_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(adm, {Nothing, Nothing})
        ' The row is found by the sheet's id, so it still works after the grid is reloaded.
        Dim elegir = Sub() adm.dgvHojaRuta.CurrentCell = adm.dgvHojaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, hoja_ruta).id = hr.id).Cells(0)
        elegir()
        Dim abiertos As New List(Of String)
        Aceptando(Of FrmAdmLiqHojaRuta)(Sub(f)
                                            ' Each opened unloading form records how many
                                            ' FrmDescargarHojaRuta it hosts and its number labels,
                                            ' then is closed.
                                            abiertos.Add(f.tbpDescarga.Controls.OfType(Of FrmDescargarHojaRuta).Count & " " & f.lblSucNro.Text & f.txtNumero.Text)
                                            f.Close()
                                        End Sub, Sub() adm.btnDescargarHR.PerformClick())
        elegir() ' the grid was reloaded when the unloading closed
        Dim espera = 0
        Aceptando(Of FrmHojaRutaLiquidar)(Sub(f)
                                              ' The dialog may show before its Load has bound the grid.
                                              espera += 1
                                              ' Up to 200 ticks, about 10 seconds at 50 ms, are
                                              ' allowed for the grid to be filled before its state
                                              ' is recorded anyway.
                                              If f.dgvComprobantes.RowCount = 0 AndAlso espera < 200 Then Exit Sub
                                              abiertos.Add(f.dgvComprobantes.RowCount & " " & f.btnAceptar.Text)
                                              f.Close()
                                          End Sub, Sub() adm.btnLiquidarHR.PerformClick())
        ' Expected: one unloading control and "0001 -" followed by the sheet number from its sixth
        ' character; then one stop and a "Liquidar" button.
        Assert.Equal({"1 0001 -" & hr.nro.Substring(5), "1 Liquidar"}, abiertos.ToArray)
        adm.Close()
    End Sub

End Class
