''' <summary>The Zalritix web shop (parameter "ZALRITIX URL"): the state of the shop order an invoice came from.</summary>
Public Class ClsZalritix

    ''' <summary>
    ''' Tells the shop that the order of the invoice (the online cart invoiced as it) was dispatched. An invoice that
    ''' came from no cart is not a shop order and is left alone; a refusal of the shop throws.
    ''' </summary>
    Public Shared Sub CambiarEstadoOrderDespachada(fac As factura)
        Dim s = ClsVariablesSesion.Instancia
        Dim c = EntidadBase.FillOne(Of carrito)("SELECT * FROM carrito WHERE factura_id = @p0", s.getConn, s.getTrn, fac.id)
        If c Is Nothing Then Return
        Dim res = New Zalritix.ServidorZalritix(Direccion("ZALRITIX URL", "zalritix/orden")).CambiarEstadoOrden(c.nro_comprobante, "DESPACHADA", fac.vNroComprobante)
        If res <> "OK" Then Throw New Exception("La tienda no aceptó el despacho de la orden " & c.nro_comprobante & ": " & res)
    End Sub

End Class
