' Form for creating or editing a delivery zone drawn as a polygon on a GMap.NET map over Google
' maps, with its name, code, description, price, colour, driver and a default-zone flag. Load
' turns the zone's saved points into vertex markers and a polygon in the first overlay.
' Right-click adds a vertex, right-clicking a marker removes it, a left drag moves the selected
' marker, and Undo drops the last vertex. Several map handlers share the flags isDrag,
' isClickRight and isClickMarker and the Destino marker. Accept writes the edited zone through
' ClsLogistica inside one transaction and returns it in Tag.
Imports System.ComponentModel
Imports System.Drawing
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.MapProviders
Imports modEntities
Imports System.Threading
Imports modEstilos.ClsEstilo
Imports modFunciones.FuncUtiles

Public Class FrmZonaPuntoNueva

    ''' <summary>
    ''' Holds the zone being edited in Cls.Zona and supplies the driver list and the transaction
    ''' used on save.
    ''' </summary>
    Private Cls As New ClsLogistica()

#Region "VARIABLES PARA EL MAPA"
    ''' <summary>
    ''' The "polygons" overlay is added to the map before MarkerOverlay, so myMap.Overlays.First
    ''' throughout the form refers to it: its Markers are the zone vertices and its first polygon is
    ''' the zone outline.
    ''' </summary>
    Private polygons As GMapOverlay
    Private polygon As GMapPolygon
    Private puntoLatLng As PointLatLng
    ''' <summary>
    ''' Second overlay, holding only the green marker placed by the address search.
    ''' </summary>
    Private MarkerOverlay As New GMapOverlay(Me.Name)
    ''' <summary>
    ''' Marker that a left drag moves; it is either the last clicked vertex or the search marker.
    ''' </summary>
    Private _Destino As GMarkerGoogle
    Private isDrag As Boolean = False
    Private isClickRight As Boolean = False
    Private isClickMarker As Boolean = False
    ''' <summary>
    ''' Centre used for a new zone with no points: the session branch's coordinates.
    ''' </summary>
    Private PuntoDefecto As New PointLatLng(ClsVariablesSesion.Instancia.Sucursal.latitud, ClsVariablesSesion.Instancia.Sucursal.longitud)
    ''' <summary>
    ''' Builds a red marker at (0,0) on first read, so MouseMove can compare against
    ''' Destino.Position before any marker has been clicked.
    ''' </summary>
    Private Property Destino As GMarkerGoogle
        Get
            If _Destino Is Nothing Then
                _Destino = New GMarkerGoogle(New PointLatLng(), GMarkerGoogleType.red)
            End If
            Return _Destino
        End Get
        Set(value As GMarkerGoogle)
            _Destino = value
        End Set
    End Property

#End Region

#Region "PROCEDIMIENTOS"
    ''' <summary>
    ''' New zone: Cls.Zona starts empty, so its id is not above 0 and CargarPanelIzquierdo fills in
    ''' defaults.
    ''' </summary>
    Sub New()
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Cls.Zona = New zona
    End Sub
    ''' <summary>
    ''' Existing zone: its points and fields are loaded on Load.
    ''' </summary>
    Sub New(Zona As zona)
        InitializeComponent()
        Cls.Zona = Zona
    End Sub

#End Region
#Region "FUNCIONES"
    ''' <summary>
    ''' Gris
    ''' 222; 222; 221
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FrmClienteSucursal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AplicarEstilo(Me, ClsVariablesSesion.Instancia)
        CargarPanelIzquierdo()
        'ZONAS
        polygons = New GMap.NET.WindowsForms.GMapOverlay("polygons")
        ' Each saved zona_punto becomes a vertex marker, and the polygon is built from those
        ' marker positions in the same order, so marker index i matches polygon point i.
        puntoLatLng = New PointLatLng()
        If Cls.Zona.lstZonaPunto.Count > 0 Then
            For Each zp As zona_punto In Cls.Zona.lstZonaPunto
                Dim mkrDestino = New GMarkerGoogle(New PointLatLng(zp.punto.latitud, zp.punto.longitud), My.Resources.fancybox_overlay)
                polygons.Markers.Add(mkrDestino)
            Next
            polygon = New GMapPolygon(polygons.Markers.Select(Function(p) CType(p, GMap.NET.WindowsForms.Markers.GMarkerGoogle)).Select(Function(p) p.Position).ToList(), Cls.Zona.nombre)
            polygon.IsHitTestVisible = True
            polygons.Polygons.Add(polygon)
        Else
            ' The default-point polygon is not added to the overlay, so a right-click later
            ' creates the real first polygon.
            puntoLatLng = PuntoDefecto
            polygon = New GMapPolygon(New List(Of PointLatLng) From {puntoLatLng}, Cls.Zona.nombre)
        End If

        txtNombre.SelectAll()
        txtNombre.Focus()
        GoogleMapProvider.Instance.ApiKey = cfg_Configuracion.Param_GOOGLE_API_KEY
        With myMap
            .MapProvider = GoogleMapProvider.Instance
            .DragButton = MouseButtons.Left
            .Overlays.Add(polygons)
            .Overlays.Add(MarkerOverlay)

            ' Both branches above set polygon, so the map centres on its first point: the first
            ' saved vertex, or the branch location for a new zone.
            If polygon Is Nothing Then
                .Position = puntoLatLng
            Else
                .Position = polygon.Points.First
            End If

            PintarZona(ColorTranslator.FromHtml(Cls.Zona.HtmlColor))
        End With
        ' With isDrag set for the call, OnMarkerClick with Nothing skips marker selection and
        ' takes its AddHandler branch, subscribing myMap_MouseMove; isDrag is then reset so no
        ' drag happens until the left button goes down.
        isDrag = True
        myMap_OnMarkerClick(Nothing, Nothing)
        isDrag = False
        txtNombre.SelectAll()
        txtNombre.Focus()
    End Sub

    Private Sub CargarPanelIzquierdo()
        CargarChofer()
        ' An id above 0 marks a zone already stored.
        If Cls.Zona.id > 0 Then
            With Cls.Zona
                txtNombre.Text = .nombre
                txtCodigo.Text = .codigo
                txtDescripcion.Text = .descripcion
                tbxPrecio.Text = .importe
                btnColor.BackColor = ConvertToRbg(Cls.Zona.HtmlColor)
                btnColor.FlatAppearance.BorderColor = ColorTranslator.FromHtml((Cls.Zona.HtmlColor))
                ' Needs CargarChofer to have run first, since SelectedValue is matched against the
                ' "id" member of that data source.
                cbxChofer.SelectedValue = .usuario_chofer_id
                chkZonaDefecto.Checked = .vEsZonaDefecto
            End With
        Else
            txtNombre.Text = ""
            txtCodigo.Text = ""
            ' A new zone's description defaults to "branch address, locality name".
            txtDescripcion.Text = ClsVariablesSesion.Instancia.Sucursal.direccion & ", " & ClsVariablesSesion.Instancia.Sucursal.Localidad.nombre
            tbxPrecio.Text = "0"
            chkZonaDefecto.Checked = False
        End If

    End Sub
    Private Sub CargarChofer()
        With cbxChofer
            .DisplayMember = "ApeyNom"
            .ValueMember = "id"
            .DataSource = Cls.getChoferesVacio
        End With
    End Sub
    Private Sub AgregarZonas()
        ' Builds a polygon with translucent fill and opaque stroke for each cached zone that has
        ' points, and adds it to MarkerOverlay.
        For Each zon As zona In ClsEnumerados.Instancia.lstZona.Where(Function(zo) zo.lstZonaPunto.Count > 0).ToList
            Dim VerticesPoligono As New List(Of PointLatLng)
            For Each zp As zona_punto In zon.lstZonaPunto
                Dim p As New PointLatLng(zp.punto.latitud, zp.punto.longitud)
                VerticesPoligono.Add(p)
            Next
            Dim nuevozona As New GMapPolygon(VerticesPoligono, zon.nombre)
            nuevozona.Fill = New SolidBrush(Color.FromArgb(50, ConvertToRbg(zon.HtmlColor)))
            nuevozona.Stroke = New Pen(ConvertToRbg(zon.HtmlColor))
            MarkerOverlay.Polygons.Add(nuevozona)
        Next
    End Sub
    Private Sub PintarZona(colorZona As Color)
        ' The polygon is painted once it exists; the button keeps the colour chosen before that too.
        If myMap.Overlays.First.Polygons.Count > 0 Then
            ' The fill is the translucent version (alpha 50, as ConvertToRbg gives) and the stroke uses the
            ' opaque colour. btnColor.FlatAppearance.BorderColor keeps the opaque colour, and
            ' redraw, drag, the colour dialog and save all read it from there.
            myMap.Overlays.First.Polygons.First.Fill = New SolidBrush(Color.FromArgb(50, colorZona))
            myMap.Overlays.First.Polygons.First.Stroke = New Pen(colorZona)
        End If
        btnColor.BackColor = Color.FromArgb(50, colorZona)
        btnColor.FlatAppearance.BorderColor = colorZona

    End Sub
    Private Sub ReDibujarZona()
        ' Rebuilds the outline from the remaining vertex markers in their current order, labelled
        ' with the typed name, then repaints with the opaque colour stored on the button border.
        polygon = New GMapPolygon(myMap.Overlays.First.Markers.Select(Function(m) CType(m, GMap.NET.WindowsForms.Markers.GMarkerGoogle)).Select(Function(m) m.Position).ToList(), txtNombre.Text)
        polygons.Polygons.Clear()
        polygons.Polygons.Add(polygon)
        myMap.UpdatePolygonLocalPosition(polygons.Polygons.First())
        PintarZona(btnColor.FlatAppearance.BorderColor)
        myMap.Refresh()
    End Sub
    Private Function ConvertToRbg(HexColor As String) As Color
        ' Strips "#" and reads two hex digits per channel by position; for example "#FF8000" gives
        ' r 255, g 128, b 0, returned as ARGB(50, 255, 128, 0).
        HexColor = Replace(HexColor, "#", "")
        Dim r As String, g As String, b As String
        r = Val("&H" & Mid(HexColor, 1, 2))
        g = Val("&H" & Mid(HexColor, 3, 2))
        b = Val("&H" & Mid(HexColor, 5, 2))
        Return Drawing.Color.FromArgb(50, r, g, b)
    End Function
#End Region

#Region "Boton Posicionar en el Mapa / Ubicar"
    Private Sub btnRefrescarMapaDomi_Click(sender As Object, e As EventArgs) Handles btnRefrescarMapaDomi.Click
        Dim eStat As GeoCoderStatusCode = Nothing
        Dim ptoDirec As New PointLatLng
        Dim lstPuntos As New List(Of PointLatLng)
        ' Geocodes the typed address; only an OK status with a point moves the marker, and
        ' otherwise the status code is shown as a number.
        Dim resultado As PointLatLng? = GoogleMapProvider.Instance.GetPoint(txtPosicionarMapa.Text, eStat)
        If eStat = GeoCoderStatusCode.OK AndAlso resultado.HasValue Then 'Si encontro la direccion
            ptoDirec = resultado.Value
            UbicarPunto(txtNombre.Text, ptoDirec)
        Else
            MessageBox.Show("No se encontro la direccion especificada" & vbCrLf & CType(eStat, Integer))
        End If
    End Sub
    Private Sub UbicarPunto(Descripcion As String, latlng As PointLatLng)
        ' Reuses the first search marker when one exists, so repeated searches move one green
        ' marker instead of adding more.
        If MarkerOverlay.Markers.Count > 0 Then
            Destino = CType(MarkerOverlay.Markers.First, GMarkerGoogle)
        Else
            Destino = New GMarkerGoogle(latlng, GMarkerGoogleType.green)
            MarkerOverlay.Markers.Add(Destino)
        End If
        Destino.Position = latlng
        Destino.ToolTipMode = MarkerTooltipMode.Always
        Destino.ToolTipText = Descripcion
        myMap.Position = latlng

        ' Detaches the drag handler so mouse movement does not pull the marker away from the found
        ' address.
        RemoveHandler myMap.MouseMove, AddressOf myMap_MouseMove
    End Sub
#End Region

#Region "Boton aceptar - cancelar"
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim miZona As zona
        Dim ZonaPunto As zona_punto
        ' ValidateChildren runs the Validating handlers below, so an empty name or description
        ' stops the save.
        If ValidateChildren = False Then Exit Sub
        If MessageBox.Show("¿Está seguro que desea guardar los cambios?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        miZona = Cls.Zona
        If miZona.id > 0 Then
            miZona.EstadoFila = "U"
        Else
            miZona.EstadoFila = "I"
        End If
        miZona.nombre = txtNombre.Text
        miZona.codigo = txtCodigo.Text
        miZona.descripcion = txtDescripcion.Text
        miZona.importe = tbxPrecio.Text
        ' Stores the opaque colour as hex of its ARGB value; for example opaque red, &HFFFF0000,
        ' is saved as "FFFF0000".
        miZona.color = Hex(btnColor.FlatAppearance.BorderColor.ToArgb)
        miZona.usuario_chofer_id = CInt(cbxChofer.SelectedValue)
        miZona.setAdicional("zona_defecto", IIf(chkZonaDefecto.Checked, "1", "0"))
        'Borro todos los vertices de la zona
        For Each zp As zona_punto In miZona.lstZonaPunto
            zp.EstadoFila = "D"
        Next
        'Armo los nuevos vertices
        If myMap.Overlays.Count > 0 AndAlso myMap.Overlays.First.Polygons.Count > 0 Then
            For Each punto As PointLatLng In myMap.Overlays.First.Polygons.First.Points
                ZonaPunto = New zona_punto
                ZonaPunto.EstadoFila = "I"
                ZonaPunto.zona_id = miZona.id
                ZonaPunto.punto.latitud = punto.Lat
                ZonaPunto.punto.longitud = punto.Lng
                miZona.lstZonaPunto.Add(ZonaPunto)
            Next
        End If

        ' Saving the zone and clearing the default flag on other zones share one transaction, so a
        ' failure in either rolls back both.
        Cls.IniciarTrn()
        Try
            Cls.PersistirZona()

            If chkZonaDefecto.Checked Then
                Cls.QuitarZonaDefectoAOtras()
            End If

            Cls.gettrn.Commit()
            ' Drops the cached zone lists held in ClsEnumerados after the commit.
            ClsEnumerados.Instancia.lstZona = Nothing
            ClsEnumerados.Instancia.lstZonaTodas = Nothing
            MessageBox.Show("La zona se guardó correctamente", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The caller reads the saved zone from Tag when DialogResult is OK; on failure Tag
            ' holds an empty zona instead.
            MyBase.Tag = Cls.Zona
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Cls.gettrn.Rollback()
            MessageBox.Show(ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            MyBase.Tag = New zona
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Try
        ' The form closes both after success and after a rolled-back failure.
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

#Region "VALIDATING"
    Private Sub tbxDescripcion_Validating(sender As Object, e As CancelEventArgs) Handles txtDescripcion.Validating
        If txtDescripcion.Text.Length = 0 Then
            ErrorProvider1.SetError(txtDescripcion, "Debe ingresar una descripción para la Zona")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(txtDescripcion, Nothing)
        End If
    End Sub

    Private Sub txtNombre_Validating(sender As Object, e As CancelEventArgs) Handles txtNombre.Validating
        If txtNombre.Text.Length = 0 Then
            ErrorProvider1.SetError(txtNombre, "Debe un  nombre para la Zona")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(txtNombre, Nothing)
        End If
    End Sub
#End Region

    Private Sub tbxPrecio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbxPrecio.KeyPress
        ' While the price has no separator yet, "." or "," is turned into the current culture's
        ' decimal separator, so either key types the right one; the result then goes through
        ' contDecimal, whose returned character replaces the key.
        If Not tbxPrecio.Text.Contains(".") AndAlso Not tbxPrecio.Text.Contains(",") Then
            If e.KeyChar = "." OrElse e.KeyChar = "," Then
                e.KeyChar = Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator.Chars(0)
            End If
        End If
        e.KeyChar = contDecimal(sender, e.KeyChar, False, 2)
    End Sub

#Region "EVENTOS MAPA"

    Private Sub myMap_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles myMap.MouseMove
        ' isDrag is true only between a left MouseDown and MouseUp, or during the call from Load.
        If isDrag Then
            MyBase.OnMouseMove(e) 'Determino las coordenadas al mover el mouse
            Dim lat As Double = 0
            Dim lng As Double = 0
            lat = myMap.FromLocalToLatLng(e.X, e.Y).Lat
            lng = myMap.FromLocalToLatLng(e.X, e.Y).Lng
            'Si el checkbox esta marcado alejo el destino con el mouse
            'Si en la posicion inicial las diferencias de lat y lng son menores a 0.005 muevo el marcador
            If cbxSeguime.Checked OrElse (Math.Abs(Destino.Position.Lat - lat) < 0.005 AndAlso Math.Abs(Destino.Position.Lng - lng) < 0.005) Then 'sync Mark with mouse Location
                Destino.Position = New PointLatLng(lat, lng)
                myMap.UpdateMarkerLocalPosition(Destino)
                ' The outline is rebuilt from the vertex markers, so the shape follows only when
                ' Destino is one of those markers.
                polygon = New GMapPolygon(myMap.Overlays.First.Markers.Select(Function(m) CType(m, GMap.NET.WindowsForms.Markers.GMarkerGoogle)).Select(Function(m) m.Position).ToList(), Cls.Zona.nombre) 'Creo la zona
                polygons.Polygons.Clear() 'Limpio las zonas
                polygons.Polygons.Add(polygon) 'Agregarle las nuevas
                myMap.UpdatePolygonLocalPosition(polygons.Polygons.First()) 'Refresco el poligono
            End If
        End If
    End Sub

    Private Sub myMap_OnMarkerClick(ByVal item As GMapMarker, ByVal e As MouseEventArgs) Handles myMap.OnMarkerClick
        ' Tells MouseUp that a marker was clicked, so MouseUp skips the repaint and then clears
        ' the flag.
        isClickMarker = True
        If Not item Is Nothing Then
            Destino = CType(item, GMarkerGoogle)
            ' isClickRight is set by a right MouseDown; when it is set here the clicked vertex is
            ' removed and the flag cleared, in which case MouseUp adds no new vertex.
            If isClickRight Then
                myMap.Overlays.First.Markers.Remove(item)
                ReDibujarZona()
                isClickRight = False
            End If
        End If
        If isDrag Then
            'Agrego el movimiento (MouseMove) cuando clickeo en el marcador
            AddHandler myMap.MouseMove, AddressOf myMap_MouseMove
        Else
            'Removo el movimiento (MouseMove) cuando clickeo en el marcador
            RemoveHandler myMap.MouseMove, AddressOf myMap_MouseMove
        End If
    End Sub

    Private Sub myMap_MouseDown(sender As Object, e As MouseEventArgs) Handles myMap.MouseDown
        If e.Button = MouseButtons.Left Then
            isDrag = True
        Else
            If e.Button = MouseButtons.Right Then
                isClickRight = True
            End If
        End If
    End Sub

    Private Sub myMap_MouseUp(sender As Object, e As MouseEventArgs) Handles myMap.MouseUp
        ' Ends any drag started by a left MouseDown.
        isDrag = False
        If Not isClickMarker Then
            PintarZona(btnColor.FlatAppearance.BorderColor)
        End If
        isClickMarker = False
        If isClickRight Then 'Agregar marcador
            isClickRight = False
            Dim lat As Double = 0
            Dim lng As Double = 0
            lat = myMap.FromLocalToLatLng(e.X, e.Y).Lat
            lng = myMap.FromLocalToLatLng(e.X, e.Y).Lng

            Dim mkrDestino = New GMarkerGoogle(New PointLatLng(lat, lng), My.Resources.fancybox_overlay)
            ' The first right-click creates the polygon in the overlay; later ones append to its
            ' Points.
            If myMap.Overlays.First.Polygons.Count = 0 Then
                polygon = New GMapPolygon(New List(Of PointLatLng) From {mkrDestino.Position}, Cls.Zona.nombre)
                polygon.IsHitTestVisible = True
                polygons.Polygons.Add(polygon)
            Else
                myMap.Overlays.First.Polygons.First.Points.Add(mkrDestino.Position)
            End If
            ' The marker is appended in the same step as the point, keeping both lists the same
            ' length for btnUndo.
            myMap.Overlays.First.Markers.Add(mkrDestino)
            myMap.UpdatePolygonLocalPosition(polygons.Polygons.First())
        End If
    End Sub

    Private Sub btnUndo_Click(sender As Object, e As EventArgs) Handles btnUndo.Click
        If myMap.Overlays.Count = 0 Then Exit Sub
        If myMap.Overlays.First.Polygons.Count = 0 Then Exit Sub
        ' Removes the last point and the last marker together, relying on the two lists having
        ' been appended in step.
        If myMap.Overlays.First.Polygons.First.Points.Count > 0 Then
            myMap.Overlays.First.Polygons.First.Points.RemoveAt(myMap.Overlays.First.Polygons.First.Points.Count - 1)
            myMap.Overlays.First.Markers.RemoveAt(myMap.Overlays.First.Markers.Count - 1)
            myMap.UpdatePolygonLocalPosition(polygons.Polygons.First())
        End If
    End Sub

    Private Sub btnColor_Click(sender As Object, e As EventArgs) Handles btnColor.Click
        Dim colorDiag As New ColorDialog()
        colorDiag.AllowFullOpen = True
        colorDiag.ShowHelp = True
        ' The dialog opens on the current opaque colour kept on the button border.
        colorDiag.Color = btnColor.FlatAppearance.BorderColor
        If colorDiag.ShowDialog = Windows.Forms.DialogResult.OK Then
            PintarZona(colorDiag.Color)
            myMap.Refresh()
        End If
    End Sub

#End Region

End Class
