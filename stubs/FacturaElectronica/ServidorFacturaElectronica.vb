' Stand-in for the tax authority's electronic-invoice web service, which authorizes each invoice or
' credit note of an electronic point of sale and gives it its CAE (authorization code) and the
' code's due date. It records each request (see Registro), keeps the last number authorized for
' each company, point of sale and document type in <Carpeta>/ultimos.txt, and answers as the
' service does: "A" with the CAE, or "R" with the reason of the rejection.
Imports System.IO

Public Class RespuestaCAE
    Public Property Resultado As String
    Public Property CAE As String
    Public Property Vencimiento As Date
    Public Property Observaciones As String
End Class

Public Class ServidorFacturaElectronica

    Private Shared ReadOnly Bloqueo As New Object

    Public Property Url As String

    Public Sub New(url As String)
        Me.Url = url
    End Sub

    Private Shared Function Leer() As Dictionary(Of String, Integer)
        Dim d As New Dictionary(Of String, Integer)
        Dim archivo = Path.Combine(Carpeta, "ultimos.txt")
        If File.Exists(archivo) Then
            For Each l In File.ReadAllLines(archivo).Where(Function(x) x.Contains("="))
                d(l.Split("="c)(0)) = CInt(l.Split("="c)(1))
            Next
        End If
        Return d
    End Function

    ''' <summary>The last number authorized for the company, point of sale and document type (0 if none).</summary>
    Public Function UltimoAutorizado(cuit As String, ptoVta As Integer, tipoComprobante As Integer) As Integer
        Recibir(Url, "ultimo", $"cuit={cuit}{vbCrLf}pto_vta={ptoVta}{vbCrLf}tipo={tipoComprobante}")
        SyncLock Bloqueo
            Dim d = Leer()
            Dim k = $"{cuit}|{ptoVta}|{tipoComprobante}"
            Return If(d.ContainsKey(k), d(k), 0)
        End SyncLock
    End Function

    Public Function SolicitarCAE(cuit As String, ptoVta As Integer, tipoComprobante As Integer, numero As Integer, fecha As Date,
                                 docTipo As Integer, docNro As String, neto As Decimal, iva As Decimal, exento As Decimal, total As Decimal) As RespuestaCAE
        Dim ic = Globalization.CultureInfo.InvariantCulture
        Recibir(Url, "cae", $"cuit={cuit}{vbCrLf}pto_vta={ptoVta}{vbCrLf}tipo={tipoComprobante}{vbCrLf}numero={numero}{vbCrLf}fecha={fecha:yyyyMMdd}{vbCrLf}" &
                $"doc_tipo={docTipo}{vbCrLf}doc_nro={docNro}{vbCrLf}neto={neto.ToString(ic)}{vbCrLf}iva={iva.ToString(ic)}{vbCrLf}exento={exento.ToString(ic)}{vbCrLf}total={total.ToString(ic)}")
        Dim r As New RespuestaCAE With {.Resultado = "R"}
        SyncLock Bloqueo
            Dim d = Leer()
            Dim k = $"{cuit}|{ptoVta}|{tipoComprobante}"
            Dim ultimo = If(d.ContainsKey(k), d(k), 0)
            If String.IsNullOrWhiteSpace(cuit) Then
                r.Observaciones = "CUIT del emisor inexistente"
            ElseIf numero <> ultimo + 1 Then
                r.Observaciones = $"El numero de comprobante debe ser el siguiente al ultimo autorizado ({ultimo})"
            ElseIf Math.Abs(neto + iva + exento - total) > 0.01D Then
                r.Observaciones = "El importe total no es la suma del neto, el IVA y el exento"
            ElseIf Math.Abs((fecha.Date - Date.Today).TotalDays) > 5 Then
                r.Observaciones = "La fecha del comprobante esta fuera del rango permitido"
            Else
                d(k) = numero
                File.WriteAllLines(Path.Combine(Carpeta, "ultimos.txt"), d.Select(Function(x) x.Key & "=" & x.Value))
                r.Resultado = "A"
                r.CAE = $"{Date.Today:yyMMdd}{ptoVta Mod 100:00}{numero Mod 1000000:000000}"
                r.Vencimiento = fecha.Date.AddDays(10)
            End If
        End SyncLock
        Return r
    End Function

End Class
