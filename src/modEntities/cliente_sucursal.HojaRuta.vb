Imports MySql.Data.MySqlClient

''' <summary>Members of cliente_sucursal that the route-sheet screens use.</summary>
Partial Public Class cliente_sucursal

    Public Property horario As String = ""

    ''' <summary>
    ''' Same id filter as FillListByIds, but always inside the session transaction from getTrn
    ''' instead of an optional one.
    ''' </summary>
    Public Shared Function FillListByClienteSucursalIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of cliente_sucursal)
        Return FillListIn(Of cliente_sucursal)("id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function
End Class
