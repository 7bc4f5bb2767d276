''' <summary>A payment into a digital wallet account, with its coupon.</summary>
Public Class pago_digital
    Inherits EntidadBase

    Public Property id As Integer
    Public Property pago_id As Integer
    Public Property cuenta_digital_id As Integer
    Public Property nro_cupon As String = ""
    Public Property Pago As pago
End Class
