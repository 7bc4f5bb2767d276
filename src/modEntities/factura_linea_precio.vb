Imports MySql.Data.MySqlClient

''' <summary>A price component of a sales line.</summary>
Public Class factura_linea_precio
    Inherits EntidadBase

    Public Property id As Integer
    Public Property factura_linea_id As Integer
    Public Property descripcion As String = ""
    Public Property importe As Decimal

    ''' <summary>
    ''' Loads the price components of several sales lines in one call by matching factura_linea_id
    ''' against the ids, inside trn when given.
    ''' </summary>
    Public Shared Function FillListByFacturaLineaIDS(ids As IEnumerable(Of Integer), conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of factura_linea_precio)
        Return FillListIn(Of factura_linea_precio)("factura_linea_id", ids, conn, trn)
    End Function

End Class
