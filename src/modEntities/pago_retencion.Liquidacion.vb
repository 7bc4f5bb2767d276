''' <summary>Members of pago_retencion that a payment of many receipts fills.</summary>
Partial Public Class pago_retencion
    Public Property importe_retenido As Decimal
    Public Property importe_neto As Decimal
    Public Property Pago As pago
End Class
