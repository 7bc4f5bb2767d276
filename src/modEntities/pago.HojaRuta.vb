Imports MySql.Data.MySqlClient

''' <summary>Members of pago that the route-sheet screens use.</summary>
Partial Public Class pago

    Public Shared Function FillListByFacturaIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of pago)
        Return FillListIn(Of pago)("factura_id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function
End Class
