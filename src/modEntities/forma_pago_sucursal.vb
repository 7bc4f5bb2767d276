''' <summary>A branch where a payment method may be used.</summary>
Public Class forma_pago_sucursal
    Inherits EntidadBase

    Public Property id As Integer
    Public Property forma_pago_id As Integer
    Public Property sucursal_id As Integer

End Class
