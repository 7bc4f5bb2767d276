' Stand-in for the SimpleCommerce web shop's loyalty-points service ("Delicoins"). The program
' adds the points of an invoice to the customer and takes back those of a credit note. It records
' each movement (see Registro), keeps each customer's balance in <Carpeta>/saldos.txt and answers
' as the shop does: "OK <balance>", or "ERROR: <reason>".
Imports System.IO

Public Class ServidorSimpleCommerce

    Private Shared ReadOnly Bloqueo As New Object

    Public Property Url As String

    Public Sub New(url As String)
        Me.Url = url
    End Sub

    Public Function MoverPuntos(cliente As String, comprobante As String, puntos As Decimal) As String
        Recibir(Url, "puntos", $"cliente={cliente}{vbCrLf}comprobante={comprobante}{vbCrLf}puntos={puntos.ToString(Globalization.CultureInfo.InvariantCulture)}")
        If String.IsNullOrWhiteSpace(cliente) Then Return "ERROR: cliente inexistente"
        SyncLock Bloqueo
            Dim archivo = Path.Combine(Carpeta, "saldos.txt")
            Dim saldos As New Dictionary(Of String, Decimal)
            If File.Exists(archivo) Then
                For Each l In File.ReadAllLines(archivo).Where(Function(x) x.Contains("="))
                    saldos(l.Split("="c)(0)) = Decimal.Parse(l.Split("="c)(1), Globalization.CultureInfo.InvariantCulture)
                Next
            End If
            Dim saldo = If(saldos.ContainsKey(cliente), saldos(cliente), 0D) + puntos
            If saldo < 0 Then Return "ERROR: saldo insuficiente"
            saldos(cliente) = saldo
            File.WriteAllLines(archivo, saldos.Select(Function(k) k.Key & "=" & k.Value.ToString(Globalization.CultureInfo.InvariantCulture)))
            Return "OK " & saldo.ToString(Globalization.CultureInfo.InvariantCulture)
        End SyncLock
    End Function

End Class
