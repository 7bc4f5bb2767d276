Imports MySql.Data.MySqlClient

''' <summary>Members of recibo_linea that the route-sheet screens use.</summary>
Partial Public Class recibo_linea

    Private _Recibo As recibo
    Public Property Recibo As recibo
        Get
            ' Loaded by recibo_id only when nothing is cached, so a later change of recibo_id
            ' keeps the earlier receipt until the property is set.
            If _Recibo Is Nothing Then _Recibo = Uno(Of recibo)(recibo_id)
            Return _Recibo
        End Get
        Set(value As recibo)
            _Recibo = value
        End Set
    End Property

    Public Shared Function FillListByFacturaIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of recibo_linea)
        ' Lines paying any of the given invoices, whatever receipt they belong to.
        Return FillListIn(Of recibo_linea)("factura_id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function

    Public Shared Function FillListByRecibosIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of recibo_linea)
        ' All lines of the given receipts, read inside the session's transaction.
        Return FillListIn(Of recibo_linea)("recibo_id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function
End Class
