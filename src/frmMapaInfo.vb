' Shows a map centred on the coordinate passed to the constructor, with a house marker at the
' session's branch and a car marker at that coordinate. The constructor only stores the
' coordinate. The Load handler applies the style, sets up the Google provider with the configured
' API key, attaches the shared overlay and then calls UbicarPunto to place both markers. The OK
' button closes the form.
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.MapProviders
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports System.Drawing.Drawing2D
Imports modRecursos
Imports modEntities
Imports modEstilos

Public Class FrmMapaInfo
    ''' <summary>
    ''' Single overlay that holds both markers. It is attached to the map in Load before UbicarPunto
    ''' fills it.
    ''' </summary>
    Private MarkerOverlay As New GMapOverlay(Me.Name)

    Private latitud As Double
    Private longitud As Double

    Private Property Destino As GMarkerGoogle
        Get
            ' The getter never returns Nothing: if nothing was assigned, it creates a placeholder
            ' marker at latitude 0, longitude 0.
            If _Destino Is Nothing Then _Destino = New GMarkerGoogle(New PointLatLng, GMarkerGoogleType.green)
            Return _Destino
        End Get
        Set(value As GMarkerGoogle)
            _Destino = value
        End Set
    End Property
    Private _Destino As GMarkerGoogle

    Private Property Sucursal As GMarkerGoogle
        Get
            If _Sucursal Is Nothing Then _Sucursal = New GMarkerGoogle(New PointLatLng, GMarkerGoogleType.red_dot)
            Return _Sucursal
        End Get
        Set(value As GMarkerGoogle)
            _Sucursal = value
        End Set
    End Property
    Private _Sucursal As GMarkerGoogle
    ''' <summary>
    ''' The branch position is read from the session when the form is created, not when it loads.
    ''' </summary>
    Dim PuntoDefecto As New PointLatLng(ClsVariablesSesion.Instancia.Sucursal.latitud, ClsVariablesSesion.Instancia.Sucursal.longitud)

    Private isDrag As Boolean = False
    ''' <summary>
    ''' Constructor de la clase FrmMapaInfo.
    ''' </summary>
    ''' <param name="latitud">Latitud de la ubicación.</param>
    ''' <param name="longitud">Longitud de la ubicación.</param>
    Public Sub New(ByVal latitud As Double, longitud As Double)
        InitializeComponent()
        Me.latitud = latitud
        Me.longitud = longitud
    End Sub

    Private Sub FrmClienteSucursal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)

        Dim latlng As New GMap.NET.PointLatLng
        latlng = New PointLatLng(latitud, longitud)

        GMap.NET.MapProviders.GoogleMapProvider.Instance.ApiKey = cfg_Configuracion.Param_GOOGLE_API_KEY
        With Me.myMap
            .MapProvider = GMap.NET.MapProviders.GoogleMapProvider.Instance
            .Position = latlng
            .DragButton = Windows.Forms.MouseButtons.Left
            ' This keyword lookup replaces the position set just above. The map only ends up
            ' centred on the target because UbicarPunto sets Position again at its end.
            .SetPositionByKeywords("Capital, Corrientes")
            .Zoom = 50
        End With

        Me.myMap.Overlays.Add(MarkerOverlay)

        UbicarPunto(latlng)

        myMap.DragButton = MouseButtons.Left

    End Sub

    ''' <summary>
    ''' Replaces both backing markers with image markers and adds them to the overlay. Calling it
    ''' twice would add a second pair, because the overlay is never cleared.
    ''' </summary>
    Private Sub UbicarPunto(ByVal latlng As PointLatLng)

        'Carga el marcador sobre la ubicación de la sucursal para referencia.
        Sucursal = New Markers.GMarkerGoogle(PuntoDefecto, My.Resources.Resources.house_32x32)
        Sucursal.ToolTipText = ClsVariablesSesion.Instancia.Sucursal.v_EmpresaSucursal
        Me.MarkerOverlay.Markers.Add(Sucursal)

        Destino = New Markers.GMarkerGoogle(latlng, My.Resources.Resources.car_front2_nortario)
        Me.MarkerOverlay.Markers.Add(Destino)
        Destino.Position = latlng
        Destino.ToolTipMode = MarkerTooltipMode.Always

        Me.myMap.Position = latlng
    End Sub
    ''' <summary>
    ''' Returns the arithmetic mean of the vertices, for example (0,0) and (2,4) give (1,2). An
    ''' empty list gives 0/0, which is NaN for Double.
    ''' </summary>
    Private Function CalculateCenterOfPolygon(ByVal polyPoints As List(Of GMap.NET.PointLatLng)) As GMap.NET.PointLatLng
        Dim center As GMap.NET.PointLatLng = New GMap.NET.PointLatLng
        Dim y As Double = 0
        Dim x As Double = 0
        Dim pointsCount As Integer = 0

        For Each p As GMap.NET.PointLatLng In polyPoints
            pointsCount = pointsCount + 1
            y = y + p.Lat
            x = x + p.Lng
        Next

        'Get our Latitude and Longitude By Dividing Our Total Latitude and Longitude with total the number of points
        y = y / pointsCount
        x = x / pointsCount

        'assign values to our center point
        center.Lat = y
        center.Lng = x
        'Return the center point
        Return center
    End Function

    ''' <summary>
    ''' Closes the form without returning any value.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
