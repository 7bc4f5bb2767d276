''' <summary>Members of cheque that a payment of many receipts fills.</summary>
Partial Public Class cheque
    Public Property pertenece As String = ""
    Public Property titular_cuenta As String = ""
    Public Property paguese_a As String = ""
    Public Property e_cheq As Boolean
    Public Property Pago As pago
End Class
