' Stand-in for the ALRERO web service, which receives the route sheets of the day (vehicle, driver
' and stops with their documents) as XML. It records each sheet it gets (see Registro) and answers
' as the service does: "OK <receipt>" for a sheet it takes, or "ERROR: <reason>".
Public Class ServidorAlrero

    Public Property Url As String

    Public Sub New(url As String)
        Me.Url = url
    End Sub

    Public Function SubirHojaRuta(xml As String) As String
        Dim archivo = Recibir(Url, "hoja_ruta", xml)
        Dim doc As XDocument
        Try
            doc = XDocument.Parse(xml)
        Catch ex As Exception
            Return "ERROR: documento mal formado"
        End Try
        If doc.Root Is Nothing OrElse doc.Root.Name.LocalName <> "hoja_ruta" OrElse String.IsNullOrWhiteSpace(CStr(doc.Root.Attribute("nro"))) Then
            Return "ERROR: falta el numero de hoja de ruta"
        End If
        If Not doc.Root.Descendants("parada").Any Then Return "ERROR: la hoja de ruta no tiene paradas"
        Return "OK " & IO.Path.GetFileNameWithoutExtension(archivo)
    End Function

End Class
