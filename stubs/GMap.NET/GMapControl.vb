' Stand-in for GMap.NET.WindowsForms.GMapControl, which no registry here serves: a map control without
' tiles or network. It keeps its overlays and draws their polygons, routes and markers on a blank surface
' from their latitude and longitude, with a linear projection around Position at Zoom (256 * 2^Zoom pixels
' for 360 degrees). The mouse drags the map with DragButton, the wheel zooms, and a press on a marker or a
' polygon raises OnMarkerClick/OnPolygonClick between the control's MouseDown and MouseUp, as the screens'
' handlers expect.
Imports GMap.NET.MapProviders

Namespace GMap.NET.WindowsForms

    Public Class GMapControl
        Inherits UserControl

        Private _position As PointLatLng
        Private _zoom As Double = 2
        Private arrastrando As Boolean
        Private inicioArrastre As Point
        Private posicionArrastre As PointLatLng
        Private marcadorEncima As GMapMarker
        Private poligonoEncima As GMapPolygon

        Public Event OnMarkerClick(item As GMapMarker, e As MouseEventArgs)
        Public Event OnPolygonClick(item As GMapPolygon, e As MouseEventArgs)
        Public Event OnPolygonLeave(item As GMapPolygon)

        ''' <summary>
        ''' Bearing and the tile settings down to ShowTileGridLines are only kept: nothing here
        ''' reads them, so the map never rotates, greys or inverts, unlike the library, where
        ''' Bearing rotates the map.
        ''' </summary>
        Public Property Bearing As Single
        Public Property CanDragMap As Boolean = True
        Public Property EmptyTileColor As Color = Color.Navy
        Public Property GrayScaleMode As Boolean
        Public Property NegativeMode As Boolean
        Public Property HelperLineOption As HelperLineOptions
        Public Property LevelsKeepInMemory As Integer
        Public Property RetryLoadTile As Integer
        Public Property ScaleMode As ScaleModes
        Public Property SelectedAreaFillColor As Color
        Public Property ShowTileGridLines As Boolean
        Public Property MarkersEnabled As Boolean = True
        Public Property PolygonsEnabled As Boolean = True
        Public Property RoutesEnabled As Boolean = True
        Public Property MaxZoom As Integer = 17
        Public Property MinZoom As Integer = 2
        Public Property MouseWheelZoomEnabled As Boolean = True
        Public Property MouseWheelZoomType As MouseWheelZoomType
        Public Property DragButton As MouseButtons = MouseButtons.Right
        Public Property MapProvider As GMapProvider
        Public ReadOnly Property Overlays As New ObjectModel.ObservableCollection(Of GMapOverlay)

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
            BackColor = Color.WhiteSmoke
            AddHandler Overlays.CollectionChanged, Sub(s, e)
                                                      If e.NewItems IsNot Nothing Then
                                                          For Each o As GMapOverlay In e.NewItems
                                                              o.Control = Me
                                                          Next
                                                      End If
                                                      Invalidate()
                                                  End Sub
        End Sub

        Public Property Position As PointLatLng
            Get
                Return _position
            End Get
            Set(value As PointLatLng)
                _position = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Kept within MinZoom..MaxZoom.</summary>
        Public Property Zoom As Double
            Get
                Return _zoom
            End Get
            Set(value As Double)
                _zoom = Math.Max(MinZoom, Math.Min(MaxZoom, value))
                Invalidate()
            End Set
        End Property

        Private ReadOnly Property PixelesPorGrado As Double
            Get
                Return 256 * Math.Pow(2, Zoom) / 360
            End Get
        End Property

        ''' <summary>
        ''' The scale is a plain linear one in degrees, unlike the library's Mercator projection,
        ''' where a degree of latitude takes more pixels towards the poles; at zoom 2 both axes get
        ''' 256 * 4 / 360, about 2.84 pixels per degree.
        ''' </summary>
        Public Function FromLocalToLatLng(x As Integer, y As Integer) As PointLatLng
            Dim k = PixelesPorGrado
            Return New PointLatLng(Position.Lat - (y - Height / 2) / k, Position.Lng + (x - Width / 2) / k)
        End Function

        Public Function FromLatLngToLocal(p As PointLatLng) As Point
            Dim k = PixelesPorGrado
            Return New Point(Pixel(Width / 2 + (p.Lng - Position.Lng) * k), Pixel(Height / 2 - (p.Lat - Position.Lat) * k))
        End Function

        ' A pixel coordinate kept within what a drawing takes (far-off or undefined points land off the surface).
        Private Shared Function Pixel(v As Double) As Integer
            If Double.IsNaN(v) Then Return -1000000
            Return CInt(Math.Round(Math.Max(-1000000.0, Math.Min(1000000.0, v))))
        End Function

        Public Sub UpdateMarkerLocalPosition(marker As GMapMarker)
            marker.LocalPosition = FromLatLngToLocal(marker.Position)
            Invalidate()
        End Sub

        ''' <summary>
        ''' This only repaints: polygon points are projected at each drawing, whereas the library
        ''' projects them here and keeps them on the polygon.
        ''' </summary>
        Public Sub UpdatePolygonLocalPosition(polygon As GMapPolygon)
            Invalidate()
        End Sub

        ''' <summary>Centres on the markers of the overlay with that id (all overlays for Nothing) and takes
        ''' the closest zoom that shows them all; a marker that can't be placed (NaN) is skipped.</summary>
        Public Function ZoomAndCenterMarkers(overlayId As String) As Boolean
            Dim puntos = Overlays.Where(Function(o) overlayId Is Nothing OrElse o.Id = overlayId).SelectMany(Function(o) o.Markers).Select(Function(m) m.Position).Where(Function(p) Not Double.IsNaN(p.Lat + p.Lng)).ToList()
            If puntos.Count = 0 Then Return False
            Dim alto = puntos.Max(Function(p) p.Lat) - puntos.Min(Function(p) p.Lat)
            Dim ancho = puntos.Max(Function(p) p.Lng) - puntos.Min(Function(p) p.Lng)
            Position = New PointLatLng(puntos.Min(Function(p) p.Lat) + alto / 2, puntos.Min(Function(p) p.Lng) + ancho / 2)
            Dim z As Integer = MaxZoom
            While z > MinZoom AndAlso (ancho * 256 * Math.Pow(2, z) / 360 > Width OrElse alto * 256 * Math.Pow(2, z) / 360 > Height)
                z -= 1
            End While
            Zoom = z
            Return True
        End Function

        ''' <summary>Looks the address up through the map provider and centres on it when found.</summary>
        Public Function SetPositionByKeywords(keys As String) As GeoCoderStatusCode
            Dim estado As GeoCoderStatusCode = GeoCoderStatusCode.Unknown
            If MapProvider Is Nothing Then Return estado
            Dim p = MapProvider.GetPoint(keys, estado)
            If estado = GeoCoderStatusCode.OK AndAlso p.HasValue Then Position = p.Value
            Return estado
        End Function

        ''' <summary>A picture of the map as drawn on the control.</summary>
        Public Function ToImage() As Image
            Dim bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
            Using g = Graphics.FromImage(bmp)
                g.Clear(BackColor)
                Dibujar(g)
            End Using
            Return bmp
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dibujar(e.Graphics)
        End Sub

        Private Sub Dibujar(g As Graphics)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim capas = Overlays.Distinct().ToList()
            For Each o In capas
                If PolygonsEnabled Then
                    For Each p In o.Polygons
                        p.Dibujar(g, Me)
                    Next
                End If
                If RoutesEnabled Then
                    For Each r In o.Routes
                        r.Dibujar(g, Me)
                    Next
                End If
            Next
            If Not MarkersEnabled Then Return
            Dim marcadores = capas.SelectMany(Function(o) o.Markers).ToList()
            For Each m In marcadores
                m.LocalPosition = FromLatLngToLocal(m.Position)
                m.OnRender(g)
            Next
            For Each m In marcadores
                If Not String.IsNullOrWhiteSpace(m.ToolTipText) AndAlso (m.ToolTipMode = MarkerTooltipMode.Always OrElse m Is marcadorEncima) Then
                    m.ToolTip.OnRender(g, m)
                End If
            Next
        End Sub

        ''' <summary>The topmost marker under the point, if any.</summary>
        Private Function MarcadorEn(pt As Point) As GMapMarker
            If Not MarkersEnabled Then Return Nothing
            For Each m In Overlays.Distinct().SelectMany(Function(o) o.Markers).Reverse()
                m.LocalPosition = FromLatLngToLocal(m.Position)
                If m.LocalArea.Contains(pt) Then Return m
            Next
            Return Nothing
        End Function

        Private Function PoligonoEn(pt As Point) As GMapPolygon
            If Not PolygonsEnabled Then Return Nothing
            Dim p = FromLocalToLatLng(pt.X, pt.Y)
            Return Overlays.Distinct().SelectMany(Function(o) o.Polygons).Reverse().FirstOrDefault(Function(x) x.IsHitTestVisible AndAlso x.IsInside(p))
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim m = MarcadorEn(e.Location)
            If m IsNot Nothing Then
                ' The event is raised on the press itself, and a press on a marker starts no drag;
                ' the library raises it from the click, once the button is up and only when the
                ' map was not dragged.
                RaiseEvent OnMarkerClick(m, e)
                Return
            End If
            Dim p = PoligonoEn(e.Location)
            If p IsNot Nothing Then RaiseEvent OnPolygonClick(p, e)
            If CanDragMap AndAlso e.Button = DragButton Then
                arrastrando = True
                inicioArrastre = e.Location
                posicionArrastre = Position
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If arrastrando Then
                Dim k = PixelesPorGrado
                Position = New PointLatLng(posicionArrastre.Lat + (e.Y - inicioArrastre.Y) / k, posicionArrastre.Lng - (e.X - inicioArrastre.X) / k)
            End If
            Dim m = MarcadorEn(e.Location)
            If m IsNot marcadorEncima Then
                marcadorEncima = m
                Invalidate()
            End If
            Dim p = PoligonoEn(e.Location)
            If p IsNot poligonoEncima Then
                Dim anterior = poligonoEncima
                poligonoEncima = p
                If anterior IsNot Nothing Then RaiseEvent OnPolygonLeave(anterior)
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            arrastrando = False
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            marcadorEncima = Nothing
            If poligonoEncima IsNot Nothing Then
                Dim anterior = poligonoEncima
                poligonoEncima = Nothing
                RaiseEvent OnPolygonLeave(anterior)
            End If
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        ''' <summary>Zooms one level per notch, keeping the point under the mouse in place.</summary>
        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            ' MouseWheelZoomType is never read, so the point under the mouse always stays put, as
            ' with MousePositionWithoutCenter; the library's other modes instead centre on the
            ' mouse or zoom about the view centre.
            If MouseWheelZoomEnabled AndAlso e.Delta <> 0 Then
                Dim p = FromLocalToLatLng(e.X, e.Y)
                Zoom += Math.Sign(e.Delta)
                Dim k = PixelesPorGrado
                Position = New PointLatLng(p.Lat + (e.Y - Height / 2) / k, p.Lng - (e.X - Width / 2) / k)
            End If
            MyBase.OnMouseWheel(e)
        End Sub
    End Class

End Namespace
