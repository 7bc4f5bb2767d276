' Stand-in for GMap.NET (namespace GMap.NET): the point, route and enumeration types of the map library,
' which no registry here serves. Only the members that modLogistica's map screens use.
Namespace GMap.NET

    ''' <summary>A latitude/longitude pair, compared by value.</summary>
    Public Structure PointLatLng
        Public Property Lat As Double
        Public Property Lng As Double

        Public Sub New(lat As Double, lng As Double)
            Me.Lat = lat
            Me.Lng = lng
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "{{Lat={0}, Lng={1}}}", Lat, Lng)
        End Function
    End Structure

    ''' <summary>A named list of points: the base of polygons and routes.</summary>
    Public Class MapRoute
        Public ReadOnly Property Points As New List(Of PointLatLng)
        Public Property Name As String

        Public Sub New(points As IEnumerable(Of PointLatLng), name As String)
            If points IsNot Nothing Then Me.Points.AddRange(points)
            Me.Name = name
        End Sub
    End Class

    Public Enum MouseWheelZoomType
        MousePositionWithoutCenter
    End Enum

    Public Enum GeoCoderStatusCode
        Unknown = 0
        OK
        ZERO_RESULTS
    End Enum

End Namespace

Namespace GMap.NET.MapProviders

    ''' <summary>A map source. The stand-in has no tiles and no network, so an address is never found.</summary>
    Public MustInherit Class GMapProvider
        Public Overridable Function GetPoint(keywords As String, ByRef status As GeoCoderStatusCode) As PointLatLng?
            status = GeoCoderStatusCode.ZERO_RESULTS
            Return Nothing
        End Function
    End Class

    Public Class GoogleMapProvider
        Inherits GMapProvider

        Public Shared ReadOnly Instance As New GoogleMapProvider
        Public Property ApiKey As String
    End Class

End Namespace
