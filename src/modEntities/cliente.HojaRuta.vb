Imports MySql.Data.MySqlClient

''' <summary>Members of cliente that the route-sheet screens use.</summary>
Partial Public Class cliente

    ''' <summary>Clients by id (a client's id is its entity's id).</summary>
    Public Shared Function FillListByClienteIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of cliente)
        Return FillListIn(Of cliente)("id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function
End Class
