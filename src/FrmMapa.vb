' Displays a zone on a GMap.NET map as a polygon. CargarZona puts one marker per stored point into
' a fresh overlay, builds the polygon from the marker positions in order, and makes that overlay
' the map's only one. PintarZona and ReDibujarZona then act on myMap.Overlays.First, so they need
' CargarZona to have run first.
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.ComponentModel
Imports modEntities
Imports modFunciones
Imports modEstilos

Public Class FrmMapa
    Public Event DatosActualizados(Zona As zona)
    Protected refrescar As Boolean = False
    Private Cls As ClsLogistica = New ClsLogistica

#Region "Map variables"
    Private polygons As GMapOverlay
    Private polygon As GMapPolygon

    Dim pointLatLng As PointLatLng

    ' layers
    Private MarkerOverlay As GMapOverlay = New GMapOverlay(Me.Name)

    Private _selectedVertex As GMarkerGoogle

    Private isDrag As Boolean = False
    Private isClickRight As Boolean = False
    Private isClickMarker As Boolean = False

    ''' <summary>
    ''' Evaluated when the form is built; CargarZona uses it as a one-vertex polygon for a zone with
    ''' no points.
    ''' </summary>
    Dim PuntoDefecto As PointLatLng = New PointLatLng(ClsVariablesSesion.Instancia.Sucursal.latitud, ClsVariablesSesion.Instancia.Sucursal.longitud)

#End Region


    Sub New()
        MyBase.New()
        ' Llamada necesaria para el diseñador(Designer).
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        Cls = New ClsLogistica
        Cls.Zona = New zona
    End Sub

    Sub New(Punto As punto, alFrente As Boolean)
        MyBase.New()
        ' Llamada necesaria para el diseñador(Designer).
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        Me.TopMost = alFrente

        Cls = New ClsLogistica
        Cls.Punto = New punto
        Cls.Punto = Punto
    End Sub

    Public Sub FrmMapa_Load(sender As Object, e As EventArgs) Handles Me.Load
        ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)
    End Sub
#Region "Eventos Mapa"

    Private Sub AgregarZonas()
        ' Zones with no points are skipped; vertex order follows lstZonaPunto.
        For Each Zona In ClsEnumerados.Instancia.lstZona.Where(Function(zo) zo.lstZonaPunto.Count > 0).ToList
            Dim lstPuntos As New List(Of PointLatLng)
            For Each Punto In Zona.lstZonaPunto
                Dim p = New PointLatLng(Punto.punto.latitud, Punto.punto.longitud)
                lstPuntos.Add(p)
            Next

            Dim pl As New GMapPolygon(lstPuntos, Zona.nombre)

            ' ConvertToRbg already returns alpha 50, so the stroke is translucent too.
            pl.Fill = New SolidBrush(Color.FromArgb(50, ConvertToRbg(Zona.HtmlColor)))
            pl.Stroke = New Pen(ConvertToRbg(Zona.HtmlColor))
            MarkerOverlay.Polygons.Add(pl)

        Next
    End Sub

    Private Sub PintarZona(color As Color)
        ' Overlays.First throws on a map with no overlay; the Count check only covers an overlay
        ' without a polygon.
        If myMap.Overlays.First.Polygons.Count > 0 Then
            ' The fill is the translucent version of the colour (alpha 50, as ConvertToRbg gives), while the
            ' stroke keeps the colour as passed, so the outline stays stronger than the fill.
            myMap.Overlays.First.Polygons.First.Fill = New SolidBrush(Color.FromArgb(50, color))
            myMap.Overlays.First.Polygons.First.Stroke = New Pen(color)
        End If
    End Sub

    Private Sub ReDibujarZona()
        ' Reads vertices back from the current marker positions, so moved markers reshape the
        ' zone; polygons is Nothing until CargarZona runs.
        polygon = New GMapPolygon(myMap.Overlays.First.Markers.Cast(Of GMarkerGoogle).Select(Function(m) m.Position).ToList, Cls.Zona.nombre)
        polygons.Polygons.Clear()
        polygons.Polygons.Add(polygon)
        myMap.UpdatePolygonLocalPosition(polygons.Polygons.First)
        PintarZona(ConvertToRbg(Cls.Zona.HtmlColor))
        myMap.Refresh()
    End Sub

    Private Sub CargarPunto()

    End Sub

    Public Sub CargarZona(Zona As zona)
        Cls.Zona = Zona

        ' A fresh overlay each call, so the previous zone's markers vanish with the Overlays.Clear
        ' below.
        polygons = New GMapOverlay("polygons")

        Me.pointLatLng = New PointLatLng()

        ' field text 
        Me.lblTitulo.Text = "Zona: " & Cls.Zona.v_CodNombre & vbNewLine & "Descripción: " & Cls.Zona.descripcion

        If Cls.Zona.lstZonaPunto.Count > 0 Then
            For Each Consulta In Cls.Zona.lstZonaPunto
                Dim marker = New GMarkerGoogle(New PointLatLng(Consulta.punto.latitud, Consulta.punto.longitud), My.Resources.fancybox_overlay)
                polygons.Markers.Add(marker)
            Next
            ' For example, three stored points give three markers and a triangle whose corners
            ' follow lstZonaPunto order.
            Me.polygon = New GMapPolygon(polygons.Markers.Cast(Of GMarkerGoogle).Select(Function(p) p.Position).ToList(), Cls.Zona.nombre)

        Else

            Me.pointLatLng = PuntoDefecto
            Me.polygon = New GMapPolygon(New List(Of PointLatLng) From {Me.pointLatLng}, Cls.Zona.nombre)

        End If


        Me.polygon.IsHitTestVisible = True

        polygons.Polygons.Add(Me.polygon)

        With myMap
            .MapProvider = GoogleMapProvider.Instance
            .DragButton = MouseButtons.Left
            ' clear
            .Overlays.Clear()
            ' As the only overlay, polygons becomes Overlays.First for PintarZona and
            ' ReDibujarZona.
            .Overlays.Add(polygons)
            ' set position
            If Me.polygon Is Nothing Then
                .Position = PuntoDefecto
            Else
                ' Centres on the first vertex, which is PuntoDefecto for a zone without points.
                .Position = CType(polygon, MapRoute).Points.First
            End If

            ' FromHtml gives full alpha for a six-digit colour, so the stroke is opaque here,
            ' unlike after ReDibujarZona.
            PintarZona(ColorTranslator.FromHtml(Cls.Zona.HtmlColor))

        End With


        Me.Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' Depth-first walk, each control before its children. A non-empty nombre takes precedence over
    ''' tipo; tipo matches the exact runtime type, not subclasses; with neither, nothing is added.
    ''' </summary>
    Private Function getControles(lstC As IList, Optional nombre As String = "", Optional tipo As Type = Nothing) As List(Of Control)
        Dim c As New List(Of Control)
        For Each al As Object In lstC
            If nombre <> "" Then
                If FuncUtiles.ContienePalabras(al.Name, nombre) Then
                    c.Add(al)
                End If
            Else
                If tipo IsNot Nothing Then
                    If al.GetType Is tipo Then
                        c.Add(al)
                    End If
                End If
            End If
            If al.HasChildren Then
                c.AddRange(getControles(al.Controls, nombre, tipo))
            End If
        Next
        Return c
    End Function

    Private Function ConvertToRbg(HexColor As String) As Color

        HexColor = Replace(HexColor, "#", "")

        Dim R As String
        Dim G As String
        Dim B As String

        ' Each hex pair is parsed by Val on an &H literal; "#FF8000" gives R 255, G 128, B 0,
        ' returned as ARGB (50, 255, 128, 0).
        R = Val("&H" & Mid(HexColor, 1, 2))
        G = Val("&H" & Mid(HexColor, 3, 2))
        B = Val("&H" & Mid(HexColor, 5, 2))

        Return Color.FromArgb(50, R, G, B)

    End Function



End Class
