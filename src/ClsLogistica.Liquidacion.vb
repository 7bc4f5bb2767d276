Imports modEntities

''' <summary>Unloading and settlement of a route sheet: receipts, credit notes and the sheet's totals.</summary>
Partial Public Class ClsLogistica

    ''' <summary>The stops whose invoice number or client contains the texts (blank: any).</summary>
    Public Function FiltrarComprobantes(nroFactura As String, cliente As String) As List(Of hoja_ruta_comprobante)
        nroFactura = If(nroFactura, "").Trim : cliente = If(cliente, "").Trim.ToUpper
        Return HojaDeRuta.lstHojaRutaComprobante.FindAll(Function(h) h.EstadoFila <> "D" AndAlso
            (nroFactura = "" OrElse h.v_Comprobante.Contains(nroFactura)) AndAlso (cliente = "" OrElse If(h.v_ClienteAyN, "").ToUpper.Contains(cliente)))
    End Function

    ''' <summary>The credit links pending on the current stop's invoice lines.</summary>
    Public Function CargarNotasDeCredito() As List(Of cred_deb)
        Dim lst As New List(Of cred_deb)
        If HojaRutaComprobante Is Nothing OrElse HojaRutaComprobante.factura_id = 0 Then Return lst
        For Each fl In HojaRutaComprobante.Factura.lst_FacturaLinea.Where(Function(l) l.CredDeb.factura_linea_id > 0)
            fl.CredDeb.Factura_linea = fl
            lst.Add(fl.CredDeb)
        Next
        Return lst
    End Function

    Public Function ArmarListaDeReciboLinea() As SortList(Of recibo_linea)
        Return New SortList(Of recibo_linea)(HojaRutaComprobante.Recibo.lst_ReciboLinea)
    End Function

    ''' <summary>The client's chosen open installments become lines of the current stop's receipt.</summary>
    Public Sub CargarReciboLinea(lst As List(Of libro_diario))
        If lst Is Nothing Then Exit Sub
        Dim rec = HojaRutaComprobante.Recibo
        For Each ld In lst.Where(Function(x) Not rec.lst_ReciboLinea.Exists(Function(l) l.comprobante = x.comprobante AndAlso l.cuota = x.cuota))
            Dim l As New recibo_linea With {.comprobante = ld.comprobante, .cuota = ld.cuota, .cuenta_id = ld.cuenta_id, .vencimiento = ld.vencimiento,
                                            .importe = ld.debe - ld.haber, .descripcion = "Cuota " & ld.cuota & " de " & ld.comprobante}
            Dim f = factura.FillListByProcesoIds({ld.proceso_id}, getConn, gettrn).FirstOrDefault
            If f IsNot Nothing Then l.fv_id = f.id
            rec.lst_ReciboLinea.Add(l)
            lstReciboLinea.Add(l)
        Next
    End Sub

    ''' <summary>Each stop with a sales invoice and no receipt gets a new receipt with one line for what is left to collect.</summary>
    Public Sub CargarRecibosAutomaticamente()
        For Each h In HojaDeRuta.lstHojaRutaComprobante.Where(Function(x) x.factura_id > 0 AndAlso x.recibo_id = 0 AndAlso x.EstadoFila <> "D" AndAlso
                                                                    x.Factura.anulado = 0 AndAlso Not x.Factura.tipo_factura.ToUpper.Contains("COMPRA"))
            If h.Recibo.lst_ReciboLinea.Exists(Function(l) l.factura_id = h.factura_id) Then Continue For
            CrearNotaCredito(h)
        Next
    End Sub

    ''' <summary>Readies a stop for settlement: a line of its receipt, made out to the invoice's client, for what is left to collect of its invoice.</summary>
    Public Sub CrearNotaCredito(h As hoja_ruta_comprobante)
        Dim l = lstReciboLinea.Find(Function(x) x.factura_id = h.factura_id)
        If l Is Nothing Then l = CrearReciboLinea(h)
        ' Credit notes already saved for the invoice (negative) and what was already collected are taken off.
        l.importe = Math.Max(0, l.importe + HojaDeRuta.lstHojaRutaComprobante.Where(Function(x) x.factura_id = h.factura_id).Sum(Function(x) x.vDevImporte) - YaCobradoDelComprobante(h))
        Dim ctaCte = ClsEnumerados.Instancia.Formas_Pago.Find(Function(x) x.tipo.ToUpper = "CTA CTE")
        If ctaCte IsNot Nothing Then l.cuenta_id = ctaCte.cuenta_id
        l.vencimiento = FechaHoy
        If Not h.Recibo.lst_ReciboLinea.Contains(l) Then h.Recibo.lst_ReciboLinea.Add(l)
        h.Recibo.cliente_id = h.Factura.Cliente.id
    End Sub

    ''' <summary>The sheet's invoices that are not conciliated take the point of sale given; those left out come back in the list.</summary>
    Public Sub ConciliarFactura(pto As pto_vta, ByRef lstNoConciliadas As List(Of factura))
        If lstNoConciliadas Is Nothing Then lstNoConciliadas = New List(Of factura)
        For Each f In HojaDeRuta.lstHojaRutaComprobante.Where(Function(x) x.factura_id > 0 AndAlso x.EstadoFila <> "D").Select(Function(x) x.Factura).Distinct
            If f.conciliado OrElse f.anulado <> 0 Then Continue For
            If pto Is Nothing OrElse pto.id = 0 Then
                lstNoConciliadas.Add(f)
                Continue For
            End If
            f.conciliado = True
            f.pto_vta_id = pto.id
            f.Pto_vta = pto
            f.nro_factura = pto.vNro & "-" & modFunciones.FuncUtiles.CerosAIzq(f.ReturnLastNro(f.sucursal_id, f.tipo_factura, True, pto.id), 8, "0", True)
            f.Update(getConn, gettrn)
        Next
    End Sub

    ''' <summary>What came back is taken off the line's delivery orders and delivery-note lines.</summary>
    Public Sub AnularOEyRemitos(linea As factura_linea, cantidad As Decimal)
        Dim resto = cantidad
        For Each oel In linea.lst_OrdenEntregaLinea.Where(Function(x) Not x.vEstaAnulada AndAlso x.cantidad > 0)
            If resto <= 0 Then Exit For
            Dim q = Math.Min(resto, oel.cantidad)
            oel.cantidad -= q
            oel.Update(getConn, gettrn)
            resto -= q
        Next
        resto = cantidad
        For Each rl In linea.lst_Remito_Linea.Where(Function(x) x.cantidad > 0)
            If resto <= 0 Then Exit For
            Dim q = Math.Min(resto, rl.cantidad)
            rl.cantidad -= q
            rl.Update(getConn, gettrn)
            resto -= q
        Next
    End Sub

#Region "Totales de la hoja"
    ''' <summary>The ids of the sheet's invoices (tipo 0: every document with an invoice).</summary>
    Public Shared Function IdsComprobantesDeLaHoja(hr As hoja_ruta, tipo As Integer) As List(Of Integer)
        Return hr.lstHojaRutaComprobante.Where(Function(x) x.factura_id > 0 AndAlso x.EstadoFila <> "D").Select(Function(x) x.factura_id).Distinct.ToList
    End Function

    ''' <summary>The receipts of the sheet: those of its stops and those with lines for its invoices; unless only saved ones are asked, also the ones not yet saved.</summary>
    Public Shared Function RecibosDeLaHoja(hr As hoja_ruta, soloVivos As Boolean) As List(Of recibo)
        Dim s = ClsVariablesSesion.Instancia
        Dim ids = hr.lstHojaRutaComprobante.Where(Function(x) x.recibo_id > 0).Select(Function(x) x.recibo_id).ToList
        ids.AddRange(recibo_linea.FillListByFacturaIds(IdsComprobantesDeLaHoja(hr, 0), s.getConn).Select(Function(l) l.recibo_id))
        Dim lst = recibo.FillListByIds(ids.Where(Function(i) i > 0).Distinct.ToList, s.getConn)
        If Not soloVivos Then
            For Each h In hr.lstHojaRutaComprobante.Where(Function(x) x.recibo_id = 0 AndAlso x.factura_id > 0)
                If h.Recibo.id = 0 AndAlso h.Recibo.lst_ReciboLinea.Count > 0 AndAlso Not lst.Contains(h.Recibo) Then lst.Add(h.Recibo)
            Next
        End If
        Return lst
    End Function

    ''' <summary>What the invoice of a receipt line still owes, apart from this line.</summary>
    Public Shared Function SaldoPendienteDeLinea(l As recibo_linea) As Decimal
        If l.factura_id = 0 Then Return l.importe
        Dim otros = recibo_linea.FillListByFacturaIds(New List(Of Integer) From {l.factura_id}, ClsVariablesSesion.Instancia.getConn).Where(Function(x) x.id <> l.id).Sum(Function(x) x.importe)
        Return l.Factura.v_TotalFactura - otros
    End Function

    Public Shared Function TotalYaCobradoDeLaHoja(hr As hoja_ruta) As Decimal
        Return hr.lstHojaRutaComprobante.Where(Function(x) x.factura_id > 0 AndAlso x.EstadoFila <> "D").GroupBy(Function(x) x.factura_id).Sum(Function(g) YaCobradoDelComprobante(g.First))
    End Function

    ''' <summary>What the sheet's sales invoices still owe, with their credit notes, after what was collected.</summary>
    Public Shared Function TotalACtaCteDeLaHoja(hr As hoja_ruta) As Decimal
        Return hr.lstHojaRutaComprobante.Where(Function(x) x.factura_id > 0 AndAlso x.EstadoFila <> "D" AndAlso Not x.Factura.tipo_factura.ToUpper.Contains("COMPRA")) _
            .GroupBy(Function(x) x.factura_id).Sum(Function(g) Math.Max(0, g.First.Factura.v_TotalFactura + g.Sum(Function(x) x.vDevImporte) - YaCobradoDelComprobante(g.First)))
    End Function
#End Region

End Class
