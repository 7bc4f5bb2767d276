' Maps a supplier payment row under a payment order; FillListByOrden_pago loads an order's
' payments on the given connection within the session's transaction.
Imports MySql.Data.MySqlClient

''' <summary>A payment made to a supplier under a payment order.</summary>
Public Class pago_prov
    Inherits EntidadBase

    Public Property id As Integer
    Public Property orden_pago_id As Integer
    Public Property forma_pago_id As Integer
    Public Property importe As Decimal

    ''' <summary>
    ''' The query has no ORDER BY, so the payments come back in whatever order the database returns
    ''' them.
    ''' </summary>
    Public Shared Function FillListByOrden_pago(ordenPagoId As Integer, conn As MySqlConnection) As List(Of pago_prov)
        Return FillList(Of pago_prov)("SELECT * FROM pago_prov WHERE orden_pago_id = @p0", conn, ClsVariablesSesion.Instancia.getTrn, ordenPagoId)
    End Function

End Class
