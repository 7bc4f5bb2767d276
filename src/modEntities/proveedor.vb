Imports MySql.Data.MySqlClient

''' <summary>A supplier: an entity we buy from.</summary>
Public Class proveedor
    Inherits EntidadBase

    Public Property id As Integer
    Public Property entidad_id As Integer

    Public Shared Function FillListByEntidadIDS(ids As List(Of Integer), conn As MySqlConnection) As List(Of proveedor)
        ' Returns the suppliers whose entidad_id is in ids, read on the given connection inside
        ' the session's transaction.
        Return FillListIn(Of proveedor)("entidad_id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function
End Class
