Imports modEntities

''' <summary>The route planner's visit order.</summary>
Partial Public Class ClsLogistica

    ''' <summary>Numbers the documents given (remitos or facturas; the other list is Nothing) 1..n by nearest neighbour,
    ''' starting from the point given: each next stop is the closest one not yet visited to the previous stop.</summary>
    Public Sub OrdenarPorPuntoMasCercano(lat As Double, lng As Double, remitos As List(Of remito), facturas As List(Of factura))
        Dim paradas As New List(Of KeyValuePair(Of punto, Action(Of Integer)))
        For Each r In If(remitos, New List(Of remito))
            Dim x = r
            Dim p = If(x.cliente_sucursal_id > 0, x.ClienteSucursal.punto, New punto(x.Sucursal_destino.latitud, x.Sucursal_destino.longitud))
            paradas.Add(New KeyValuePair(Of punto, Action(Of Integer))(p, Sub(n) x.vAdicOrdenVisita = n))
        Next
        For Each f In If(facturas, New List(Of factura))
            Dim x = f
            paradas.Add(New KeyValuePair(Of punto, Action(Of Integer))(x.ClienteSucursal.punto, Sub(n) x.vAdicOrdenVisita = n))
        Next
        Dim actual As New punto(lat, lng)
        For n = 1 To paradas.Count
            Dim desde = actual
            Dim sig = paradas.OrderBy(Function(k) CalcularDistancia(desde, k.Key)).First
            sig.Value.Invoke(n)
            actual = sig.Key
            paradas.Remove(sig)
        Next
    End Sub

End Class
