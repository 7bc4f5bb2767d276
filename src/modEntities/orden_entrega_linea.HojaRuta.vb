Imports MySql.Data.MySqlClient

''' <summary>Members of orden_entrega_linea that the route-sheet screens use.</summary>
Partial Public Class orden_entrega_linea

    Public Shared Function FillListByOrdenEntregaIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of orden_entrega_linea)
        Return FillListIn(Of orden_entrega_linea)("orden_entrega_id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function

    ''' <summary>Lines not annulled and not fully picked up, of the delivery type given, whose order is of the branch and
    ''' whose delivery date falls in the range; optionally only for clients of the zones given.</summary>
    Public Shared Function FillListByPendientes(conn As MySqlConnection, desde As DateTime, hasta As DateTime, sucId As Integer, tipoEntrega As String,
                                                zonasIds As List(Of Integer), Optional entregadas As Integer = 0) As List(Of orden_entrega_linea)
        Dim pars As New List(Of Object) From {sucId, tipoEntrega, desde.Date, hasta.Date.AddDays(1)}
        Dim sql = "SELECT oel.* FROM orden_entrega_linea oel JOIN orden_entrega oe ON oe.id = oel.orden_entrega_id " &
                  "WHERE oe.sucursal_id = @p0 AND oel.tipo_entrega = @p1 AND oel.fecha_entrega >= @p2 AND oel.fecha_entrega < @p3 " &
                  "AND (oel.anulada IS NULL OR oel.anulada < '1000-01-01') AND (oe.anulada IS NULL OR oe.anulada < '1000-01-01') " &
                  "AND oel.cantidad > COALESCE((SELECT SUM(r.cantidad) FROM orden_entrega_retiro_linea r WHERE r.orden_entrega_linea_id = oel.id), 0)"
        If zonasIds IsNot Nothing AndAlso zonasIds.Count > 0 Then
            sql &= " AND oel.factura_linea_id IN (SELECT fl.id FROM factura_linea fl JOIN factura f ON f.id = fl.factura_id JOIN cliente_sucursal cs ON cs.id = f.cliente_sucursal_id WHERE cs.zona_id IN (" &
                   String.Join(",", zonasIds.Select(Function(z, i) "@p" & (i + 4))) & "))"
            pars.AddRange(zonasIds.Cast(Of Object))
        End If
        Return FillList(Of orden_entrega_linea)(sql, conn, ClsVariablesSesion.Instancia.getTrn, pars.ToArray)
    End Function

End Class
