Imports MySql.Data.MySqlClient

''' <summary>Members of cred_deb that the route-sheet screens use.</summary>
Partial Public Class cred_deb

    Public Shared Function FillListByFacturaLineaIDS(ids As List(Of Integer), conn As MySqlConnection) As List(Of cred_deb)
        ' The transaction always comes from the session, not from a parameter, so the read runs
        ' inside whatever transaction the session has open. Returns the links whose credited line
        ' is in ids.
        Return FillListIn(Of cred_deb)("factura_linea_id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function

    Public Shared Function FillListByCredDebLineaIDS(ids As List(Of Integer), conn As MySqlConnection) As List(Of cred_deb)
        ' Same lookup as the one above, keyed on the credit-note line instead of the credited
        ' line.
        Return FillListIn(Of cred_deb)("cred_deb_linea_id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function
End Class
