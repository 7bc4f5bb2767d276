' Shows a customer's branches in a grid and as house markers on a Google map, with each branch's
' zone drawn as a coloured outline. The branch list kept in Cls is the shared state: the
' constructor seeds it, the search replaces it, and DibujarCapaSucursales redraws the overlay from
' it and then calls AgregarZonas for the zone outlines. The search panel can be hidden, and OK
' returns the selected grid row through Tag.
Imports modEntities
Imports modEstilos
Imports modFunciones
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.MapProviders

Public Class DlgClienteSucursal
    ''' <summary>
    ''' Holds the current branch list read by the grid, the markers and the zone outlines.
    ''' </summary>
    Private Cls As New ClsLogistica
    Private VerZonas As Boolean
    Private polygon As GMapPolygon
    Private pointLatLng As PointLatLng
    Private CapaSucursales As GMapOverlay

    ''' <summary>
    ''' The list must be non-empty because First supplies the window title; OK and Cancel start
    ''' hidden.
    ''' </summary>
    Public Sub New(ByVal lstClienteSucursal As List(Of cliente_sucursal), ByVal VerBuscador As Boolean)
        InitializeComponent()
        Cls.lstClienteSucursal = lstClienteSucursal
        Me.splConBuscador.Panel2Collapsed = (Not VerBuscador)
        Me.OK_Button.Visible = False
        Me.Cancel_Button.Visible = False
        Me.VerZonas = VerZonas

        Me.Text = "Sucursales del Cliente: " & lstClienteSucursal.First.Cliente.ApeyNom
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        ' The caller reads the chosen branch from Tag; this needs a current row in the grid.
        Me.Tag = Me.dgvClienteSucursal.CurrentRow.DataBoundItem
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Tag = Nothing
        Me.Close()
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBuscar.Click

        Cls.BuscarClienteSucursal(Me.txtStrBusqueda.Text, Me.cbxZona.SelectedValue)

        ' With 100 or more results, only the first 100 are kept and a red warning is shown; 250
        ' results become 100 rows and 100 markers.
        If Cls.lstClienteSucursal.Count >= 100 Then
            Cls.lstClienteSucursal = Cls.lstClienteSucursal.Take(100).ToList
            Me.lbl.Text = "Se encontraron mas de 100 sucursales. Por cuestiones de performance se muestran solo 100. Por favor, ajuste los parametros de busqueda"
            Me.lbl.ForeColor = Color.Red
        Else
            Me.lbl.Text = Cls.lstClienteSucursal.Count & " Sucursales encontradas"
            Me.lbl.ForeColor = Color.Black
        End If

        Me.dgvClienteSucursal.DataSource = Cls.lstClienteSucursal

        ' Clearing the overlay first stops the previous search's markers and zone outlines from
        ' piling up under the new ones.
        Me.CapaSucursales.Clear()
        Me.DibujarCapaSucursales()
    End Sub

    Private Sub DlgClienteSucursal_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)
        Me.dgvClienteSucursal.AutoGenerateColumns = False
        Me.lbl.Text = ""
        With Me.cbxZona
            .DisplayMember = "v_CodNombre"
            .ValueMember = "id"
            .DataSource = Cls.getZonas
        End With

        ' The overlay must exist before DibujarCapaSucursales, which adds markers to it.
        Me.CapaSucursales = New GMapOverlay("sucursales")
        Me.DibujarCapaSucursales()

        With Me.myMap
            .MapProvider = GoogleMapProvider.Instance
            .DragButton = MouseButtons.Left
            .Overlays.Add(CapaSucursales)
            .ZoomAndCenterMarkers("sucursales")
            ' Stepping out one zoom level after fitting the markers leaves a margin around them.
            .Zoom = .Zoom - 1
        End With


    End Sub

    Private Sub DibujarCapaSucursales()

        ' An empty list draws nothing, so no zone outlines are added either.
        If Not Cls.lstClienteSucursal.Any Then Exit Sub

        For Each cs As cliente_sucursal In Cls.lstClienteSucursal

            Dim mGoogleMarker As GMarkerGoogle = New GMap.NET.WindowsForms.Markers.GMarkerGoogle(New PointLatLng(cs.punto.latitud, cs.punto.longitud), My.Resources.house)

            With mGoogleMarker
                .ToolTipText = vbCrLf & cs.v_NombreDireccion
                .Size = New Size(16, 16)



                .ToolTipMode = MarkerTooltipMode.OnMouseOver
                ' With the search panel hidden, every branch label stays visible without hovering.
                If Me.splConBuscador.Panel2Collapsed Then .ToolTipMode = MarkerTooltipMode.Always

            End With


            CapaSucursales.Markers.Add(mGoogleMarker)
        Next

        Me.myMap.ZoomAndCenterMarkers("sucursales")

        Me.AgregarZonas()

    End Sub

    Private Sub AgregarZonas()
        ' Distinct uses the zone type's equality, so a zone shared by several branches and matched
        ' as equal is drawn only once.
        Dim lstZonas As List(Of zona) = Me.Cls.lstClienteSucursal.Select(Function(cs) cs.Zona).Distinct.ToList
        For Each z As zona In lstZonas
            Dim lstGMapPoint As New List(Of PointLatLng)
            For Each zp As zona_punto In z.lstZonaPunto
                lstGMapPoint.Add(New PointLatLng(zp.punto.latitud, zp.punto.longitud))
            Next

            Dim oPolygon As New GMapPolygon(lstGMapPoint, z.v_CodNombre)

            ' The stored color has no leading '#'; HtmlColor adds it, so "FF0000" becomes "#FF0000".
            Dim myColor As Color = ColorTranslator.FromHtml(z.HtmlColor)

            ' A transparent fill shows only the outline, so markers inside the zone stay visible.
            oPolygon.Fill = New SolidBrush(Color.Transparent)
            oPolygon.Stroke = New Pen(myColor, 2)

            'Se crea el Marker del centro
            Dim marker As GMapMarker
            ' The zone label marker sits at the plain average of the vertices. For example, the
            ' square (0,0), (0,2), (2,2), (2,0) gives (1,1).
            marker = New GMap.NET.WindowsForms.Markers.GMarkerGoogle(CalculateCenterOfPolygon(oPolygon.Points), GMap.NET.WindowsForms.Markers.GMarkerGoogleType.black_small)
            marker.ToolTipText = vbCrLf & z.v_CodNombre

            marker.ToolTipMode = GMap.NET.WindowsForms.MarkerTooltipMode.OnMouseOver

            'Capa principal
            Me.CapaSucursales.Polygons.Add(oPolygon)
            Me.CapaSucursales.Markers.Add(marker)

        Next

    End Sub

    Private Function CalculateCenterOfPolygon(ByVal polyPoints As List(Of PointLatLng)) As PointLatLng


        Dim p As PointLatLng = New PointLatLng


        Dim numpoints As Integer = 0

        Dim latavg As Double = 0
        Dim lonavg As Double = 0

        For Each pt As PointLatLng In polyPoints
            numpoints = numpoints + 1
            latavg = latavg + pt.Lat
            lonavg = lonavg + pt.Lng
        Next
        ' With no points, this divides zero by zero in Double and yields NaN coordinates.
        latavg = latavg / numpoints
        lonavg = lonavg / numpoints

        p.Lat = latavg
        p.Lng = lonavg

        Return p
    End Function

    Private Sub txtStrBusqueda_Enter(sender As Object, e As EventArgs) Handles txtStrBusqueda.Enter
        ' While typing, Enter must not press OK, so the KeyDown handler can run the search
        ' instead.
        Me.AcceptButton = Nothing
    End Sub

    Private Sub txtStrBusqueda_Leave(sender As Object, e As EventArgs) Handles txtStrBusqueda.Leave
        ' Restores Enter as the OK shortcut once focus leaves the search box.
        Me.AcceptButton = Me.OK_Button
    End Sub

    Private Sub txtStrBusqueda_KeyDown(sender As Object, e As KeyEventArgs) Handles txtStrBusqueda.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnBuscar_Click(sender, e)
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Me.myMap.ToImage()
    End Sub
End Class
