Imports modEntities

''' <summary>Suppliers' invoices.</summary>
Public Class ClsFacturasCompra
    Inherits ClsMain

    Public Property Factura As factura
    Public Property Proveedor As proveedor

    ''' <summary>Deletes Factura with its lines, in the caller's transaction.</summary>
    Public Sub EliminarFactura()
        EntidadBase.Ejecutar("DELETE FROM factura_linea WHERE factura_id = @p0", getConn, gettrn, Factura.id)
        Factura.Delete(getConn, gettrn)
    End Sub

End Class
