''' <summary>The totals of a route sheet that its unloading and settlement show.</summary>
Partial Public Class hoja_ruta

    Private ReadOnly Property vStops As IEnumerable(Of hoja_ruta_comprobante)
        Get
            Return lstHojaRutaComprobante.Where(Function(x) x.EstadoFila <> "D")
        End Get
    End Property
    Private ReadOnly Property vFacturasVenta As IEnumerable(Of hoja_ruta_comprobante)
        Get
            Return vStops.Where(Function(x) x.factura_id > 0 AndAlso x.Factura.anulado = 0 AndAlso Not x.Factura.tipo_factura.ToUpper.Contains("COMPRA")).GroupBy(Function(x) x.factura_id).Select(Function(g) g.First)
        End Get
    End Property

    ''' <summary>The sales invoices of the sheet (each once).</summary>
    Public ReadOnly Property v_TotalComprobantes As Decimal
        Get
            Return vFacturasVenta.Sum(Function(x) x.Factura.v_TotalFactura)
        End Get
    End Property
    ''' <summary>The credit notes of the sheet (negative): those saved and the lines still pending on its invoices.</summary>
    Public ReadOnly Property v_TotalEnNotaCredito As Decimal
        Get
            Return vStops.Sum(Function(x) x.vDevImporte) + vFacturasVenta.Sum(Function(x) x.Factura.lst_FacturaLinea.Where(Function(l) l.CredDeb.factura_linea_id > 0 AndAlso l.CredDeb.cred_deb_linea_id = 0).Sum(Function(l) l.CredDeb.Cred_Deb_Linea.v_SubtotalReal))
        End Get
    End Property
    Public ReadOnly Property v_TotalEnNotaCreditoDescarga As Decimal
        Get
            Return v_TotalEnNotaCredito
        End Get
    End Property
    ''' <summary>The invoices left on the client's account (marked now or when settled).</summary>
    Public ReadOnly Property v_TotalEnCtaCte As Decimal
        Get
            Return vFacturasVenta.Where(Function(x) x.v_ACtaCte OrElse x.v_EnCtaCte).Sum(Function(x) x.Factura.v_TotalFactura)
        End Get
    End Property
    ''' <summary>The delivery expenses (purchase invoices) carried on the sheet.</summary>
    Public ReadOnly Property v_TotalGastos As Decimal
        Get
            Return vStops.Where(Function(x) x.factura_id > 0 AndAlso x.Factura.tipo_factura.ToUpper.Contains("COMPRA")).Sum(Function(x) x.Factura.v_TotalFactura)
        End Get
    End Property
    ''' <summary>The invoices that were not delivered.</summary>
    Public ReadOnly Property v_TotalDevuelto As Decimal
        Get
            Return vFacturasVenta.Where(Function(x) x.estado = "NO ENTREGADO").Sum(Function(x) x.Factura.v_TotalFactura)
        End Get
    End Property

End Class
