Imports modEntities

''' <summary>Stock of the products that are counted by quantity (not serialized): producto_cantidad per deposit and its movements.</summary>
Partial Public Class ClsProductoCantidad

    ''' <summary>
    ''' Adds (tipo "INGRESO") or takes out (tipo "EGRESO") each quantity in its deposit and records a movement of state
    ''' estado for the document. With validarStock an egress may not leave a deposit below zero. ordenLinea and deposito,
    ''' when given, are the work-order line (its id) and the deposit that replaces each item's.
    ''' </summary>
    Public Shared Sub ActualizarStock(tipo As String, estado As String, validarStock As Boolean, lst As List(Of producto_cantidad), factura As factura,
                                      ordenLinea As Object, deposito As deposito, propio As Boolean)
        Dim s = ClsVariablesSesion.Instancia
        Dim estadoId = movimiento_estado.getIdEstado(estado, tipo)
        Dim signo As Decimal = If(tipo = "EGRESO", -1D, 1D)
        For Each pc In lst
            Dim depId = If(deposito IsNot Nothing AndAlso deposito.id > 0, deposito.id, pc.deposito_id)
            Dim actual = producto_cantidad.FillByProductoDeposito(pc.producto_id, depId, s.getConn, s.getTrn)
            If actual Is Nothing Then actual = New producto_cantidad With {.producto_id = pc.producto_id, .deposito_id = depId}
            actual.cantidad += signo * pc.cantidad
            If validarStock AndAlso actual.cantidad < 0 Then Throw New Exception("No hay stock suficiente del producto " & pc.producto_id & " en el depósito " & depId)
            actual.InsertUpdate(s.getConn, s.getTrn)
            Dim m As New movimiento With {.fechahora = s.FechaHora, .movimiento_estado_id = estadoId, .producto_id = pc.producto_id, .cantidad = pc.cantidad,
                                          .deposito_id = depId, .usuario_id = s.Usuario.id, .factura_id = If(factura Is Nothing, 0, factura.id), .propio = propio,
                                          .orden_linea_id = If(ordenLinea Is Nothing, 0, CInt(ordenLinea.id))}
            m.Insert(s.getConn, s.getTrn)
        Next
    End Sub

End Class
