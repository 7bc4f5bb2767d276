Imports MySql.Data.MySqlClient

''' <summary>Members of producto_cantidad that the route-sheet screens use.</summary>
Partial Public Class producto_cantidad

    Public ReadOnly Property v_CantidadEnStock As Decimal
        Get
            Return cantidad
        End Get
    End Property

    ''' <summary>What pending delivery-order lines of the product still owe from this store.</summary>
    Public ReadOnly Property v_CantidadComprometida As Decimal
        Get
            Dim v = Escalar("SELECT SUM(oel.cantidad - COALESCE((SELECT SUM(r.cantidad) FROM orden_entrega_retiro_linea r WHERE r.orden_entrega_linea_id = oel.id), 0)) " &
                            "FROM orden_entrega_linea oel WHERE oel.producto_id = @p0 AND oel.deposito_id = @p1 AND oel.anulada IS NULL", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, producto_id, deposito_id)
            Return If(IsDBNull(v) OrElse v Is Nothing, 0D, Math.Max(0D, CDec(v)))
        End Get
    End Property

    ''' <summary>The stock rows of the product in the stores of the branch.</summary>
    Public Shared Function getProductoCantidad(conn As MySqlConnection, productoId As Integer, sucursalId As Integer) As List(Of producto_cantidad)
        Return FillList(Of producto_cantidad)("SELECT pc.* FROM producto_cantidad pc JOIN deposito d ON d.id = pc.deposito_id WHERE pc.producto_id = @p0 AND d.sucursal_id = @p1",
                                              conn, ClsVariablesSesion.Instancia.getTrn, productoId, sucursalId)
    End Function
End Class
