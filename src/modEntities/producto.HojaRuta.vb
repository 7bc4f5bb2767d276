Imports MySql.Data.MySqlClient

''' <summary>Members of producto that the route-sheet screens use.</summary>
Partial Public Class producto

    Public Shared Function FillListByIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of producto)
        Return FillListIn(Of producto)("id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function
End Class
