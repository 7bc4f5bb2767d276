' Shows a map dialog for placing a vehicle point. The session branch appears as a house marker and
' a car marker that the user moves by holding the left button and moving the mouse, with the car's
' coordinates mirrored into txtLat and txtLong. Load puts both markers on one shared overlay at
' the branch position. The mouse-down, marker-click, mouse-move and mouse-up handlers cooperate
' through isDrag and by attaching or detaching the MouseMove handler. Accepting stores a map
' screenshot in picCaptura and the coordinates in Tag before returning OK.
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms
Imports GMap.NET
Imports Telerik.WinControls
Imports modEntities
Imports modFunciones


Public Class FrmMapaPunto

    Private dir As String
    Public picCaptura As Image
    Private _Destino As GMarkerGoogle
    Private _Sucursal As GMarkerGoogle
    ''' <summary>
    ''' Single overlay holding both markers; UbicarPunto uses its marker count to tell a first
    ''' placement from later ones.
    ''' </summary>
    Private MarkerOverlay As New GMapOverlay(Name)
    ''' <summary>
    ''' Read from the session branch when the form is built, then used as the start point and as the
    ''' house marker's position.
    ''' </summary>
    Private PuntoDefecto As New PointLatLng(ClsVariablesSesion.Instancia.Sucursal.latitud, ClsVariablesSesion.Instancia.Sucursal.longitud)
    Private Ypos As Integer

    Private Xpos As Integer
    ''' <summary>
    ''' Lazily creates a green marker when none is assigned, so MouseMove can set Position even
    ''' before UbicarPunto runs; that placeholder is never added to the overlay.
    ''' </summary>
    Private Property Destino As GMarkerGoogle
        Get
            If _Destino Is Nothing Then _Destino = New GMarkerGoogle(Nothing, GMarkerGoogleType.green)
            Return _Destino
        End Get
        Set(ByVal value As GMarkerGoogle)
            _Destino = value
        End Set
    End Property

    Private Property Sucursal As GMarkerGoogle
        Get
            If _Sucursal Is Nothing Then _Sucursal = New GMarkerGoogle(Nothing, GMarkerGoogleType.red_dot)
            Return _Sucursal
        End Get
        Set(ByVal value As GMarkerGoogle)
            _Sucursal = value
        End Set
    End Property

    ''' <summary>
    ''' True while the left button is down on the map; MouseMove only updates the car marker while
    ''' it is set.
    ''' </summary>
    Dim isDrag As Boolean = False
    Dim ocultarBtnAtras As Boolean = True


    ''' <summary>
    ''' Restores the size and position saved for "FrmInicio", but only when both width and height
    ''' are non-empty and positive; the saved location is applied together with them.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        'tamaño de venta
        Dim Wform = formulario_configuracion.vGetPropiedad("FrmInicio", "width", Nothing, Nothing)
        Dim Hform = formulario_configuracion.vGetPropiedad("FrmInicio", "height", Nothing, Nothing)
        Dim Xform = formulario_configuracion.vGetPropiedad("FrmInicio", "locationX", Nothing, Nothing)
        Dim Yforn = formulario_configuracion.vGetPropiedad("FrmInicio", "locationY", Nothing, Nothing)

        If Wform <> "" AndAlso CInt(Wform) > 0 AndAlso Hform <> "" AndAlso CInt(Hform) > 0 Then
            Me.Size = New Size(CInt(Wform), CInt(Hform))
            Me.Location = New Point(CInt(Xform), CInt(Yforn))
        End If

    End Sub

    ''' <summary>
    ''' Skips the saved size and position and only records whether the back button is hidden.
    ''' </summary>
    Public Sub New(ByVal ocultarAtras As Boolean)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ocultarBtnAtras = ocultarAtras
    End Sub

    Private Sub FrmClienteSucursal_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Icon = FuncUtiles.Bytes2Icon(ClsVariablesSesion.Instancia.Sucursal.pic_icon)
        pnlCabecera.BackColor = Color.FromArgb(255, 228, 19)
        Text = "Localización del vehículo"

        ' The button is hidden when the flag is True, which is the default for the parameterless
        ' constructor.
        btnAtras.Visible = Not ocultarBtnAtras

        Dim punto As New PointLatLng

        punto = PuntoDefecto

        ' The key is set on the shared provider instance before the map is assigned to it, so tile
        ' requests use it.
        GoogleMapProvider.Instance.ApiKey = cfg_Configuracion.Param_GOOGLE_API_KEY

        With myMap
            .MapProvider = GoogleMapProvider.Instance
            .Position = punto
            .DragButton = MouseButtons.Left
            ' The keyword lookup moves the view, but UbicarPunto later sets myMap.Position again,
            ' so the map ends up centred on the branch.
            .SetPositionByKeywords("Capital, Corrientes")
            .Zoom = 90
        End With

        ' The overlay must be on the map before UbicarPunto adds markers, or they would not be
        ' drawn.
        myMap.Overlays.Add(MarkerOverlay)
        UbicarPunto(punto)

        myMap.DragButton = MouseButtons.Left

        ' UbicarPunto has just detached MouseMove; calling the click handler with isDrag True
        ' attaches it again, and the flag is then cleared so moves do nothing until the button is
        ' pressed.
        isDrag = True
        myMap_OnMarkerClick(Nothing, Nothing)
        isDrag = False


        txtLat.Text = ClsVariablesSesion.Instancia.Sucursal.latitud
        txtLong.Text = ClsVariablesSesion.Instancia.Sucursal.longitud

    End Sub

    ''' <summary>
    ''' On the first call, with an empty overlay, adds the house marker and then the car marker at
    ''' latlng. Later calls take the overlay's first marker, which is the house marker added first,
    ''' as Destino before moving it to latlng.
    ''' </summary>
    Private Sub UbicarPunto(ByVal latlng As PointLatLng)

        If MarkerOverlay.Markers.Count > 0 Then
            Destino = MarkerOverlay.Markers.First
        Else
            'MARCADOR SUCURSAL-------------------------------------------------
            Sucursal = New GMarkerGoogle(PuntoDefecto, My.Resources.Resources.house_32x32)
            Sucursal.ToolTipText = "SUCURSAL"
            MarkerOverlay.Markers.Add(Sucursal)

            'MARCADOR DESTINO---------------------------------------------------
            Destino = New GMarkerGoogle(latlng, My.Resources.Resources.car_front2_nortario)
            MarkerOverlay.Markers.Add(Destino)
        End If
        Destino.Position = latlng
        Destino.ToolTipMode = MarkerTooltipMode.Always

        myMap.Position = latlng
        RemoveHandler myMap.MouseMove, AddressOf myMap_MouseMove

    End Sub

    Private Function CalculateCenterOfPolygon(polyPoints As List(Of PointLatLng)) As PointLatLng
        Dim center As New PointLatLng

        Dim points As Integer = 0
        Dim lngtot As Double = 0.0
        Dim lattot As Double = 0.0
        For Each r As PointLatLng In polyPoints
            points += 1
            lattot += r.Lat
            lngtot += r.Lng
        Next
        lattot /= points
        lngtot /= points
        center.Lat = lattot
        center.Lng = lngtot
        Return center
    End Function

    ''' <summary>
    ''' Copies the screen area at the form location plus fixed offsets of 20 and 35 pixels, at the
    ''' map control's size, so the result shows whatever is on screen there.
    ''' </summary>
    Private Function CapturarMapa() As Image

        Dim g As Graphics = Me.CreateGraphics()
        ' Dimensiones de la imagen
        Dim tam As Size = myMap.Size
        ' Imagen para guardar la captura
        Dim bmp As New Bitmap(tam.Width, tam.Height, g)
        ' Se le asigna como origen el formulario
        Dim g2 As Graphics = Graphics.FromImage(bmp)
        ' Se copia en la imagen la captura de la zona del mapa.
        g2.CopyFromScreen(Location.X + 20, Location.Y + pnlMapa.Location.Y + 35, 0, 0, tam)
        g2.Dispose()
        g.Dispose()
        Return bmp
    End Function


    ''' <summary>
    ''' Runs only if validation passes. For example, txtLat "1.5" and txtLong "2.5" set Tag to "1.5
    ''' | 2.5".
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click


        If ValidateChildren() = True Then

            picCaptura = CapturarMapa()

            Dim strPoints As String = txtLat.Text & " | " & txtLong.Text
            Me.Tag = strPoints



            Me.DialogResult = DialogResult.OK
            Me.Close()


        End If

    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Turns the cursor pixel into coordinates, shows them, and moves the car marker.
    ''' UpdateMarkerLocalPosition recomputes its pixel position so it is redrawn under the cursor.
    ''' </summary>
    Private Sub myMap_MouseMove(sender As Object, e As MouseEventArgs) Handles myMap.MouseMove


        If isDrag Then
            MyBase.OnMouseMove(e)
            Dim Lat As Double = 0

            Dim Lng As Double = 0

            Lat = myMap.FromLocalToLatLng(e.X, e.Y).Lat
            Lng = myMap.FromLocalToLatLng(e.X, e.Y).Lng

            txtLat.Text = Lat
            txtLong.Text = Lng

            Destino.Position = New PointLatLng(Lat, Lng)
            myMap.UpdateMarkerLocalPosition(Destino)
        End If

    End Sub

    ''' <summary>
    ''' Attaches MouseMove when isDrag is set and detaches it otherwise.
    ''' </summary>
    Private Sub myMap_OnMarkerClick(ByVal item As GMapMarker, ByVal e As System.Windows.Forms.MouseEventArgs) Handles myMap.OnMarkerClick
        If isDrag Then
            AddHandler myMap.MouseMove, AddressOf myMap_MouseMove
        Else
            RemoveHandler myMap.MouseMove, AddressOf myMap_MouseMove
        End If
    End Sub

    Private Sub myMap_MouseDown(sender As Object, e As MouseEventArgs) Handles myMap.MouseDown
        If e.Button = MouseButtons.Left Then
            isDrag = True
        End If
    End Sub

    Private Sub myMap_MouseUp(sender As Object, e As MouseEventArgs) Handles myMap.MouseUp

        isDrag = False

    End Sub

    ''' <summary>
    ''' Returns OK like the accept button but leaves picCaptura and Tag unchanged.
    ''' </summary>
    Private Sub btnAtras_Click(sender As Object, e As EventArgs) Handles btnAtras.Click

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub
End Class
