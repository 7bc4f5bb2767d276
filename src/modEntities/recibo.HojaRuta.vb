Imports MySql.Data.MySqlClient

''' <summary>Members of recibo that the route-sheet screens use.</summary>
Partial Public Class recibo

    Public Shared Function FillListByIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of recibo)
        Return FillListIn(Of recibo)("id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function
End Class
