' Stand-in for the Zalritix web shop's order service. The program tells it that the order paid
' with an invoice has been dispatched. It records each change (see Registro) and answers as the
' shop does: "OK" when the state is taken, "ERROR: <reason>" otherwise.
Public Class ServidorZalritix

    Private Shared ReadOnly Estados As String() = {"PENDIENTE", "PAGADA", "DESPACHADA", "ENTREGADA", "CANCELADA"}

    Public Property Url As String

    Public Sub New(url As String)
        Me.Url = url
    End Sub

    Public Function CambiarEstadoOrden(nroOrden As String, estado As String, comprobante As String) As String
        Recibir(Url, "orden", $"orden={nroOrden}{vbCrLf}estado={estado}{vbCrLf}comprobante={comprobante}")
        If String.IsNullOrWhiteSpace(nroOrden) Then Return "ERROR: orden inexistente"
        If Not Estados.Contains(estado) Then Return "ERROR: estado desconocido"
        Return "OK"
    End Function

End Class
