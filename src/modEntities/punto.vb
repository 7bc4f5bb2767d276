''' <summary>A point on the map: latitude and longitude in degrees.</summary>
Public Class punto

    Public Property latitud As Double
    Public Property longitud As Double

    Public Sub New()
    End Sub

    Public Sub New(lat As Double, lng As Double)
        latitud = lat
        longitud = lng
    End Sub

    ''' <summary>The latitude as a number literal of JavaScript (a dot for decimals, whatever the culture).</summary>
    Public Function lat2string() As String
        Return latitud.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function lng2string() As String
        Return longitud.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The point lies inside the zone's polygon (ray casting over its vertices in order).</summary>
    Public Function inZona(z As zona) As Boolean
        Dim v = z.lstZonaPunto.Where(Function(zp) zp.EstadoFila <> "D").Select(Function(zp) zp.punto).ToList
        If v.Count < 3 Then Return False
        Dim dentro As Boolean = False
        Dim j = v.Count - 1
        For i = 0 To v.Count - 1
            If (v(i).longitud > longitud) <> (v(j).longitud > longitud) AndAlso
               latitud < (v(j).latitud - v(i).latitud) * (longitud - v(i).longitud) / (v(j).longitud - v(i).longitud) + v(i).latitud Then
                dentro = Not dentro
            End If
            j = i
        Next
        Return dentro
    End Function

    ''' <summary>Great-circle distance between two points: unit "K" kilometres, "N" nautical miles, otherwise statute miles.</summary>
    Public Shared Function distance(lat1 As Double, lon1 As Double, lat2 As Double, lon2 As Double, unit As Char) As Double
        If lat1 = lat2 AndAlso lon1 = lon2 Then Return 0
        Dim rad = Math.PI / 180
        Dim dist = Math.Sin(lat1 * rad) * Math.Sin(lat2 * rad) + Math.Cos(lat1 * rad) * Math.Cos(lat2 * rad) * Math.Cos((lon1 - lon2) * rad)
        dist = Math.Acos(Math.Min(1, Math.Max(-1, dist))) / rad * 60 * 1.1515
        Select Case Char.ToUpper(unit)
            Case "K"c : Return dist * 1.609344
            Case "N"c : Return dist * 0.8684
        End Select
        Return dist
    End Function

End Class
