Imports MySql.Data.MySqlClient

''' <summary>Members of pedido that the route-sheet screens use.</summary>
Partial Public Class pedido

    Public Shared Function FillListByPedidoIdsIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of pedido)
        Return FillListIn(Of pedido)("id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function
End Class
