Imports MySql.Data.MySqlClient

''' <summary>A tax total of a sales document.</summary>
Public Class factura_impuesto
    Inherits EntidadBase

    Public Property id As Integer
    Public Property factura_id As Integer
    Public Property impuesto_id As Integer
    Public Property base_imponible As Decimal
    Public Property importe As Decimal

    ''' <summary>
    ''' Loads the tax totals of several invoices in one call by matching factura_id against the
    ''' given ids, inside trn when one is passed.
    ''' </summary>
    Public Shared Function FillListByFacturaIDS(ids As IEnumerable(Of Integer), conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of factura_impuesto)
        Return FillListIn(Of factura_impuesto)("factura_id", ids, conn, trn)
    End Function

End Class
