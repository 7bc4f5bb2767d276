Imports MySql.Data.MySqlClient

''' <summary>Members of orden_entrega that the route-sheet screens use.</summary>
Partial Public Class orden_entrega

    Public Function Clone() As orden_entrega
        Return CType(MemberwiseClone(), orden_entrega)
    End Function
    ''' <summary>The delivery orders that some line of the invoices belongs to.</summary>
    Public Shared Function FillListByFacturaIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of orden_entrega)
        Dim lista = If(ids, New List(Of Integer)).Distinct.ToList
        If lista.Count = 0 Then Return New List(Of orden_entrega)
        Return FillList(Of orden_entrega)("SELECT * FROM orden_entrega WHERE id IN (SELECT oel.orden_entrega_id FROM orden_entrega_linea oel JOIN factura_linea fl ON fl.id = oel.factura_linea_id WHERE fl.factura_id IN (" &
                                          String.Join(",", lista.Select(Function(x, i) "@p" & i)) & "))", conn, ClsVariablesSesion.Instancia.getTrn, lista.Cast(Of Object).ToArray)
    End Function
End Class
