Imports MySql.Data.MySqlClient

''' <summary>A pickup of (part of) a delivery-order line, by a delivery note line.</summary>
Public Class orden_entrega_retiro_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property orden_entrega_linea_id As Integer
    Public Property remito_linea_id As Integer
    Public Property cantidad As Decimal
    Public Property fechahora As DateTime

    Public Function Clone() As orden_entrega_retiro_linea
        Dim c = CType(MemberwiseClone(), orden_entrega_retiro_linea)
        ' The copy gets id 0 so it stands for a new pickup row, not the same one.
        c.id = 0
        Return c
    End Function

    Public Shared Function FillListByOrden_entrega_linea(id As Integer, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of orden_entrega_retiro_linea)
        ' Falls back to the session transaction Trn when no trn is passed.
        Return FillList(Of orden_entrega_retiro_linea)("SELECT * FROM orden_entrega_retiro_linea WHERE orden_entrega_linea_id = @p0", conn, If(trn, Trn), id)
    End Function

    Public Shared Function FillListByOrdenEntregaLineaIds(ids As IEnumerable(Of Integer), conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of orden_entrega_retiro_linea)
        ' Reads the pickups of several lines in one query; trn is passed as given, with no
        ' fallback to Trn.
        Return FillListIn(Of orden_entrega_retiro_linea)("orden_entrega_linea_id", ids, conn, trn)
    End Function

End Class
