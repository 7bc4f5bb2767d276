Imports modEntities

''' <summary>Payment orders to suppliers.</summary>
Public Class ClsOrdenesDePago
    Inherits ClsMain

    Public Property OrdenPago As orden_pago
    Public Property Proveedor As proveedor
    Public Property PagoProv As pago_prov

    ''' <summary>Deletes OrdenPago with its lines and payments, in the caller's transaction.</summary>
    Public Sub EliminarOrdenDePago()
        EntidadBase.Ejecutar("DELETE FROM pago_prov WHERE orden_pago_id = @p0", getConn, gettrn, OrdenPago.id)
        EntidadBase.Ejecutar("DELETE FROM orden_pago_linea WHERE orden_pago_id = @p0", getConn, gettrn, OrdenPago.id)
        OrdenPago.Delete(getConn, gettrn)
    End Sub

End Class
