''' <summary>An installment of a voucher payment.</summary>
Public Class pago_vale_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property pago_vale_id As Integer
    Public Property nro_comprobante As String = ""
    ''' <summary>
    ''' The installment's number; importe and vencimiento are its amount and due date.
    ''' </summary>
    Public Property cuota As Integer
    Public Property importe As Decimal
    Public Property vencimiento As Date
End Class
