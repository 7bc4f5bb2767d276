''' <summary>Members of pago_cuenta that a payment of many receipts fills.</summary>
Partial Public Class pago_cuenta
    Public Property nro_referencia As String = ""
    ''' <summary>The supplier a crossed transfer goes to.</summary>
    Public Property npProveedorDestinatario_id As Integer
    Public Property npProveedorDestinatario As proveedor
    Public Property Pago As pago
End Class
