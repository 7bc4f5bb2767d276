' Stand-in for GMap.NET.WindowsForms (overlays, markers, polygons, routes): plain objects that keep what the
' map screens give them and draw themselves on the stand-in GMapControl's surface.
Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D
Imports GMap.NET.WindowsForms.ToolTips

Namespace GMap.NET.WindowsForms

    Public Enum HelperLineOptions
        DontShow
    End Enum

    Public Enum ScaleModes
        [Integer]
    End Enum

    Public Enum MarkerTooltipMode
        OnMouseOver
        Always
    End Enum

    ''' <summary>A layer of markers, polygons and routes shown by one map control.</summary>
    Public Class GMapOverlay
        Public Property Id As String
        Public ReadOnly Property Markers As New ObservableCollection(Of GMapMarker)
        Public ReadOnly Property Polygons As New ObservableCollection(Of GMapPolygon)
        Public ReadOnly Property Routes As New ObservableCollection(Of GMapRoute)
        Public Property Control As GMapControl

        Public Sub New(id As String)
            Me.Id = id
            AddHandler Markers.CollectionChanged, Sub(s, e)
                                                     If e.NewItems IsNot Nothing Then
                                                         For Each m As GMapMarker In e.NewItems
                                                             m.Overlay = Me
                                                         Next
                                                     End If
                                                     Control?.Invalidate()
                                                 End Sub
            AddHandler Polygons.CollectionChanged, Sub(s, e) Control?.Invalidate()
            AddHandler Routes.CollectionChanged, Sub(s, e) Control?.Invalidate()
        End Sub

        Public Sub Clear()
            Markers.Clear()
            Polygons.Clear()
            Routes.Clear()
        End Sub
    End Class

    ''' <summary>A point on the map drawn as a picture anchored at its bottom centre.</summary>
    Public MustInherit Class GMapMarker
        Private _position As PointLatLng

        Public Property Overlay As GMapOverlay
        Public Property Tag As Object
        Public Property ToolTipText As String
        Public Property ToolTipMode As MarkerTooltipMode = MarkerTooltipMode.OnMouseOver
        Public Property ToolTip As New GMapToolTip
        Public Property Size As Size
        ''' <summary>Where the marker stands on the control, set by the control on each drawing.</summary>
        Public Property LocalPosition As Point

        Protected Sub New(p As PointLatLng)
            _position = p
        End Sub

        Public Property Position As PointLatLng
            Get
                Return _position
            End Get
            Set(value As PointLatLng)
                _position = value
                Overlay?.Control?.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' LocalPosition here is the projected map point itself, and the area is shifted left by
        ''' half the width and up by the full height from it; the library instead applies a separate
        ''' Offset and keeps LocalPosition at the area's top-left corner.
        ''' </summary>
        Public ReadOnly Property LocalArea As Rectangle
            Get
                Return New Rectangle(LocalPosition.X - Size.Width \ 2, LocalPosition.Y - Size.Height, Size.Width, Size.Height)
            End Get
        End Property

        Public MustOverride Sub OnRender(g As Graphics)
    End Class

    ''' <summary>A closed area: filled with Fill and outlined with Stroke.</summary>
    Public Class GMapPolygon
        Inherits MapRoute

        Public Property Fill As Brush = New SolidBrush(Color.FromArgb(100, Color.MidnightBlue))
        Public Property Stroke As Pen = New Pen(Color.FromArgb(160, Color.MidnightBlue), 3)
        Public Property IsHitTestVisible As Boolean
        Public Property Tag As Object
        Public Property Overlay As GMapOverlay

        Public Sub New(points As List(Of PointLatLng), name As String)
            MyBase.New(points, name)
        End Sub

        ''' <summary>Whether the point lies inside the polygon (ray casting on latitude/longitude).</summary>
        Public Function IsInside(p As PointLatLng) As Boolean
            Dim dentro As Boolean = False
            Dim j As Integer = Points.Count - 1
            For i As Integer = 0 To Points.Count - 1
                Dim a = Points(i), b = Points(j)
                If (a.Lat > p.Lat) <> (b.Lat > p.Lat) AndAlso p.Lng < (b.Lng - a.Lng) * (p.Lat - a.Lat) / (b.Lat - a.Lat) + a.Lng Then dentro = Not dentro
                j = i
            Next
            Return dentro
        End Function

        Friend Sub Dibujar(g As Graphics, mapa As GMapControl)
            Dim pts = Points.Select(Function(p) CType(mapa.FromLatLngToLocal(p), PointF)).ToArray()
            If pts.Length >= 3 AndAlso Fill IsNot Nothing Then g.FillPolygon(Fill, pts)
            If pts.Length >= 2 AndAlso Stroke IsNot Nothing Then g.DrawPolygon(Stroke, pts)
        End Sub
    End Class

    ''' <summary>A line through its points, in order.</summary>
    Public Class GMapRoute
        Inherits MapRoute

        Public Property Stroke As Pen = New Pen(Color.FromArgb(160, Color.MidnightBlue), 4)
        Public Property Tag As Object

        Public Sub New(points As IEnumerable(Of PointLatLng), name As String)
            MyBase.New(points, name)
        End Sub

        Friend Sub Dibujar(g As Graphics, mapa As GMapControl)
            Dim pts = Points.Select(Function(p) CType(mapa.FromLatLngToLocal(p), PointF)).ToArray()
            If pts.Length >= 2 Then g.DrawLines(Stroke, pts)
        End Sub
    End Class

End Namespace

Namespace GMap.NET.WindowsForms.ToolTips

    ''' <summary>The box that shows a marker's ToolTipText beside it.</summary>
    Public Class GMapToolTip
        Public Property Font As New Font(FontFamily.GenericSansSerif, 8)
        Public Property Fill As Brush = New SolidBrush(Color.FromArgb(230, Color.White))
        Public Property Stroke As Pen = New Pen(Color.DimGray)
        Public Property Foreground As Brush = Brushes.Black

        Public Overridable Sub OnRender(g As Graphics, marker As GMapMarker)
            Dim texto = marker.ToolTipText.Trim()
            Dim tam = g.MeasureString(texto, Font)
            Dim caja As New RectangleF(marker.LocalPosition.X + 8, marker.LocalPosition.Y - marker.Size.Height - tam.Height - 4, tam.Width + 8, tam.Height + 4)
            g.FillRectangle(Fill, caja)
            g.DrawRectangle(Stroke, caja.X, caja.Y, caja.Width, caja.Height)
            g.DrawString(texto, Font, Foreground, caja.X + 4, caja.Y + 2)
        End Sub
    End Class

End Namespace
