Imports MySql.Data.MySqlClient

''' <summary>The current-account details of a payment.</summary>
Public Class pago_cta_cte
    Inherits EntidadBase

    Public Property id As Integer
    Public Property pago_id As Integer
    Public Property interes As Decimal
    ''' <summary>
    ''' Starts at 1; pago.v_importe_cuota treats any value below 1 as 1.
    ''' </summary>
    Public Property cuotas As Integer = 1
    Public Property vencimiento As Date

End Class
