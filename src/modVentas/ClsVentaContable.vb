Imports modEntities

''' <summary>The accounting of a sales document.</summary>
Public Class ClsVentaContable

    ''' <summary>
    ''' Posts the document's entry in the currency given: its payments in that currency against the revenue (net of
    ''' IVA) of its lines and the IVA debit of each rate. A credit note posts the reverse. The rows are also added to
    ''' lstLibroDiario when one is given.
    ''' </summary>
    Public Shared Sub VentaContable(factura As factura, moneda As moneda, sesion As ClsVariablesSesion, lstLibroDiario As List(Of libro_diario))
        Dim esNC = factura.tipo_factura = "NOTA DE CREDITO"
        Dim lst As New List(Of libro_diario)
        Dim fila = Sub(cuenta As Integer, importe As Decimal, alDebe As Boolean, venc As Date)
                       If importe = 0 Then Return
                       If esNC Then alDebe = Not alDebe
                       If importe < 0 Then importe = -importe : alDebe = Not alDebe
                       lst.Add(New libro_diario(cuenta, If(alDebe, importe, 0D), If(alDebe, 0D, importe), factura.conciliado, venc, factura.proceso_id,
                                                factura.entidad_id, moneda.id, True, factura.vNroComprobante, 0, 0) With {.fecha = factura.fecha})
                   End Sub
        For Each p In factura.lst_Pago.Where(Function(x) x.EstadoFila <> "D" AndAlso x.Forma_pago.moneda_id = moneda.id)
            fila(p.Forma_pago.cuenta_id, p.importe, True, If(p.Forma_pago.tipo.ToUpper = "CTA CTE" AndAlso p.PagoCtaCte.vencimiento > Date.MinValue, p.PagoCtaCte.vencimiento, factura.vencimiento))
        Next
        For Each fl In factura.lst_FacturaLinea.Where(Function(x) x.EstadoFila <> "D" AndAlso If(x.moneda_id = 0, 1, x.moneda_id) = moneda.id)
            Dim cuenta = If(fl.servicio_id > 0, fl.Servicio.cuenta_id,
                         If(fl.producto_stk_id > 0, fl.Producto_stk.Rubro.cuenta_id, If(fl.producto_id > 0, fl.Producto.Rubro.cuenta_id, 0)))
            fila(cuenta, fl.v_Subtotal - fl.v_montoIvaPeso, False, factura.vencimiento)
            fila(impuesto.getCuentaId("IVA", "DEBITO", fl.iva), fl.v_montoIvaPeso, False, factura.vencimiento)
        Next
        ' One row per account and side.
        Dim asiento = lst.GroupBy(Function(x) New With {Key x.cuenta_id, Key .alDebe = x.debe > 0, Key x.vencimiento}) _
                         .Select(Function(g)
                                     Dim ld = g.First.Clone
                                     ld.debe = g.Sum(Function(x) x.debe)
                                     ld.haber = g.Sum(Function(x) x.haber)
                                     Return ld
                                 End Function).ToList
        libro_diario.AsientoContable(asiento, sesion.getConn, sesion.getTrn)
        If lstLibroDiario IsNot Nothing Then lstLibroDiario.AddRange(asiento)
    End Sub

End Class
