Partial Public Class cheque_movimiento
    ''' <summary>
    ''' A plain property: nothing here loads it from pago_id.
    ''' </summary>
    Public Property Pago As pago
End Class
