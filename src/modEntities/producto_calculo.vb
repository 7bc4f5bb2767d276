Imports MySql.Data.MySqlClient

''' <summary>How a product's price is computed for a company (cost, margin, tax).</summary>
Public Class producto_calculo
    Inherits EntidadBase

    Public Property id As Integer
    Public Property producto_id As Integer
    Public Property empresa_id As Integer
    Public Property costo As Decimal
    Public Property margen As Decimal
    Public Property iva As Decimal

    Public Shared Function FillListByProductoIds(ids As List(Of Integer), conn As MySqlConnection, empresaId As Integer) As List(Of producto_calculo)
        ' Reads the rows of all the given products inside the session's transaction, then keeps in
        ' memory only those whose empresa_id equals empresaId, so products with rows only for
        ' other companies yield nothing.
        Return FillListIn(Of producto_calculo)("producto_id", ids, conn, ClsVariablesSesion.Instancia.getTrn).Where(Function(x) x.empresa_id = empresaId).ToList
    End Function
End Class
