' Stand-in for the SMS gateway: the outside HTTP service that sends a text message to a phone.
' It records each message it gets (see Registro) and answers as the gateway does: "OK" when the
' message is taken, or "ERROR: <reason>" when the phone or the text can't be sent.
Public Class ServidorSms

    Public Property Url As String

    Public Sub New(url As String)
        Me.Url = url
    End Sub

    ''' <summary>Sends one message. The phone goes as digits only (area code and number, at most 15).</summary>
    Public Function Enviar(usuario As String, telefono As String, mensaje As String, referencia As String) As String
        Recibir(Url, "sms", $"usuario={usuario}{vbCrLf}telefono={telefono}{vbCrLf}referencia={referencia}{vbCrLf}mensaje={mensaje}")
        If String.IsNullOrEmpty(telefono) OrElse Not telefono.All(AddressOf Char.IsDigit) OrElse telefono.Length < 8 OrElse telefono.Length > 15 Then
            Return "ERROR: numero de telefono invalido"
        End If
        If String.IsNullOrWhiteSpace(mensaje) Then Return "ERROR: mensaje vacio"
        If mensaje.Length > 160 Then Return "ERROR: el mensaje supera los 160 caracteres"
        Return "OK"
    End Function

End Class
