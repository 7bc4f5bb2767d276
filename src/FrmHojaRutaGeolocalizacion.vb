' Builds or edits a route sheet for one kind of document, chosen by the pertenece string: delivery
' notes ("VNL") kept in Cls.lstRemitos, or invoices ("FACTURA") kept in Cls.lstFacturaNoAsignadas.
' The grid lists the documents of the chosen zone. Ticking one gives it the next visit order,
' drops a marker at its destination and redraws a line from the branch through the ticked stops,
' sorted by that order. Typing an order either swaps it with another document or closes up the
' other orders, and the grid and map refresh after each change. On accept the ticked documents
' become hoja_ruta_comprobante links, written in one transaction through the ClsLogistica instance
' that carries the sheet, the lists, the current row and the transaction through every handler.
Imports modEntities
Imports modFunciones
Imports modEstilos

Public Class FrmHojaRutaGeolocalizacion
    ''' <summary>
    ''' Shared state for every handler: HojaDeRuta with its links, the two document lists, the row
    ''' being worked on (Remito or Factura) and the open transaction.
    ''' </summary>
    Dim Cls As New ClsLogistica
    Dim capaPuntos As GMap.NET.WindowsForms.GMapOverlay
    Dim gMarkerSel As GMap.NET.WindowsForms.Markers.GMarkerGoogle
    ''' <summary>
    ''' Grid source. Refrescar passes it to FiltrarComprobantesPorZona to fill with the selected
    ''' zone's documents, and the tick and order handlers reset it so the grid shows the changed
    ''' values.
    ''' </summary>
    Dim bgsLstComprobantes As New BindingSource
    ''' <summary>
    ''' Lets the first chofer without a zone pass without the warning in
    ''' cbxChofer_SelectedIndexChanged. It is cleared only in that branch, so every later chofer
    ''' without a zone shows the message.
    ''' </summary>
    Dim esInicio As Boolean = True
    ''' <summary>
    ''' Holds the branch marker and the stop markers. RefrescarMapa clears all of them;
    ''' ReubicarPuntos clears all but the branch marker.
    ''' </summary>
    Private MarkerOverlay As New GMap.NET.WindowsForms.GMapOverlay(Me.Name)
    ''' <summary>
    ''' Gate for marker dragging: while True, myMap_OnMarkerClick attaches the MouseMove handler and
    ''' myMap_MouseMove moves Destino. Every caller sets it True only around one call and then back
    ''' to False.
    ''' </summary>
    Dim isDrag As Boolean = False

    ''' <summary>
    ''' Route layer. TrazarRuta empties it and adds one GMapRoute built from Puntos on each call,
    ''' and adds the layer to the map only once.
    ''' </summary>
    Private Ruta As New GMap.NET.WindowsForms.GMapOverlay("CapaRuta")
    ''' <summary>
    ''' Route vertices in order: the branch first, then the ticked documents' destinations by visit
    ''' order.
    ''' </summary>
    Private Puntos As New List(Of GMap.NET.PointLatLng)

    ''' <summary>
    ''' Start of every route and position of the branch marker. It is read once, when the form is
    ''' created, from the session's branch.
    ''' </summary>
    Dim latLngSucursal As New GMap.NET.PointLatLng(ClsVariablesSesion.Instancia.Sucursal.latitud, ClsVariablesSesion.Instancia.Sucursal.longitud)

    ''' <summary>
    ''' Last marker placed by UbicarPunto; this is the marker that myMap_MouseMove repositions.
    ''' </summary>
    Private Destino As GMap.NET.WindowsForms.Markers.GMarkerGoogle
    ''' <summary>
    ''' Branch marker, which ReubicarPuntos keeps when it clears the stop markers.
    ''' </summary>
    Private Sucursal As GMap.NET.WindowsForms.Markers.GMarkerGoogle
    ''' <summary>
    ''' Marker found by an exact coordinate match when a document is unticked; it is then removed
    ''' from MarkerOverlay.
    ''' </summary>
    Private RemoveAux As GMap.NET.WindowsForms.Markers.GMarkerGoogle

    ''' <summary>
    ''' Visit order of the row at the moment it became current, set in dgvRemitos_SelectionChanged.
    ''' The order edit handler treats it as the value before the edit.
    ''' </summary>
    Private nroVisita As Integer = 0
    ''' <summary>
    ''' Mode string: "VNL" or "FACTURA" decides which list, fields and grid casts each method uses.
    ''' Any other value makes Buscar show a message and close the form.
    ''' </summary>
    Dim pertenece As String = ""
    ''' <summary>
    ''' New-sheet constructor. The sheet row is flagged "N", the branch number is padded to 4 digits
    ''' and the value from ReturnLastNro to 8, so branch 3 and value 42 show as 0003 and 00000042.
    ''' </summary>
    Public Sub New(Optional pertenece As String = "")
        InitializeComponent()
        Me.Cls.HojaDeRuta.EstadoFila = "N"
        Me.pertenece = pertenece
        lblSucNro.Text = FuncUtiles.CerosAIzq(ClsVariablesSesion.Instancia.Sucursal.nro, 4, 0, True)
        Me.txtNumero.Text = FuncUtiles.CerosAIzq(Me.Cls.HojaDeRuta.ReturnLastNro(), 8, "0", True)
    End Sub

    ''' <summary>
    ''' Edit constructor. It takes an existing sheet and flags it "U"; CargarControles later fills
    ''' the number fields from its nro.
    ''' </summary>
    Public Sub New(HojaDeRuta As hoja_ruta, Optional pertenece As String = "")
        InitializeComponent()
        Me.Cls.HojaDeRuta = HojaDeRuta
        Me.Cls.HojaDeRuta.EstadoFila = "U"
        Me.pertenece = pertenece
    End Sub

    ''' <summary>
    ''' The load order matters. CargarControles fills the combos, whose change handlers already
    ''' refresh. Buscar then loads the documents. For a saved sheet its linked documents are ticked
    ''' next, and only after that does Refrescar build the grid and the map.
    ''' </summary>
    Private Sub FrmHojaRutaAlrero_Load(sender As Object, e As EventArgs) Handles Me.Load
        ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)
        ' A new sheet starts at the current time; CargarControles replaces it with the stored date
        ' when the sheet is saved.
        Me.dtpFecha.Value = ClsMain.FechaHora
        ' A settled sheet shows a message and asks the form to close.
        If Cls.HojaDeRuta.v_liquidada = True Then
            System.Windows.Forms.MessageBox.Show("Esta Hoja de Ruta está Liquidada. No se puede modificar. Verifique.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If
        Me.CargarControles()
        Me.Buscar()

        ' Only a saved sheet has links. Each linked document is merged into the list Buscar
        ' loaded, so every linked document ends up in the list and ticked.
        If Cls.HojaDeRuta.id > 0 Then
            If pertenece.ToUpper = "VNL" Then
                ' A note already in the list is ticked in place. A missing one is added as the
                ' link's own Remito object, already ticked.
                For Each hojaRutaComp As hoja_ruta_comprobante In Cls.HojaDeRuta.lstHojaRutaComprobante.FindAll(Function(c) c.remito_id > 0).ToList
                    hojaRutaComp.Remito.v_Seleccionada = True

                    If Not Cls.lstRemitos.Exists(Function(x) x.id = hojaRutaComp.remito_id) Then
                        Cls.lstRemitos.Add(hojaRutaComp.Remito)
                    Else
                        Cls.lstRemitos.Find(Function(x) x.id = hojaRutaComp.remito_id).v_Seleccionada = True
                    End If
                Next
            ElseIf pertenece.ToUpper = "FACTURA" Then
                ' Same merge for invoices, matched on factura_id.
                For Each hojaRutaComp As hoja_ruta_comprobante In Cls.HojaDeRuta.lstHojaRutaComprobante.FindAll(Function(c) c.factura_id > 0).ToList
                    hojaRutaComp.Factura.v_Seleccionada = True

                    If Not Cls.lstFacturaNoAsignadas.Exists(Function(x) x.id = hojaRutaComp.factura_id) Then
                        Cls.lstFacturaNoAsignadas.Add(hojaRutaComp.Factura)
                    Else
                        Cls.lstFacturaNoAsignadas.Find(Function(x) x.id = hojaRutaComp.factura_id).v_Seleccionada = True
                    End If
                Next
            End If
        End If

        Me.Refrescar()
    End Sub

    ''' <summary>
    ''' Rebinds the grid and refilters it by zone. ubicarPunto redraws the stop markers from the
    ''' lists, actualizarMapa rebuilds the whole map, and totals are always recomputed. Zone and
    ''' chofer changes call it with (False, True); a tick uses (False, False) because the click
    ''' handler already moved the marker; an order edit or auto-order uses (True, False).
    ''' </summary>
    Private Sub Refrescar(Optional ubicarPunto As Boolean = False, Optional actualizarMapa As Boolean = True)
        Me.dgvComprobantes.DataSource = bgsLstComprobantes
        Me.Cls.FiltrarComprobantesPorZona(bgsLstComprobantes, Me.cbxZona.SelectedItem, Me.pertenece)

        If ubicarPunto Then
            ReubicarPuntos()
        End If

        If actualizarMapa Then
            RefrescarMapa()
        End If

        CalcularTotales()
    End Sub

    ''' <summary>
    ''' Rebuilds the map from nothing: provider, branch position, zoom 15 and the branch marker,
    ''' then the stops. For a saved sheet the stops come from its links: each ticked one is placed
    ''' and the route retraced, and each unticked one's marker is removed. For a new sheet only
    ''' TrazarRuta runs, so ticked documents are in the route line but get no marker here.
    ''' </summary>
    Private Sub RefrescarMapa()
        MarkerOverlay.Markers.Clear()
        Dim latlng As New GMap.NET.PointLatLng()
        latlng = latLngSucursal
        With myMap
            .MapProvider = GMap.NET.MapProviders.GoogleMapProvider.Instance
            .Position = latlng
            .DragButton = System.Windows.Forms.MouseButtons.Left
            ' SetPositionByKeywords centres the map by looking up the branch address through the
            ' provider. The position is set again from latLngSucursal further down, so the stored
            ' coordinates decide where the map ends up.
            .SetPositionByKeywords(ClsVariablesSesion.Instancia.Sucursal.direccion)
            .Zoom = 15
        End With
        Me.myMap.Overlays.Add(MarkerOverlay)

        ' The branch marker uses the house icon, and its tooltip joins the branch name and address
        ' in upper case.
        Sucursal = New GMap.NET.WindowsForms.Markers.GMarkerGoogle(latLngSucursal, My.Resources.Resources.house_32x32)
        Sucursal.ToolTipText = ClsVariablesSesion.Instancia.Sucursal.nombre.ToUpper() + " - " + ClsVariablesSesion.Instancia.Sucursal.direccion.ToUpper()
        MarkerOverlay.Markers.Add(Sucursal)

        ' Re-centres on the stored branch point. RemoveHandler and then myMap_OnMarkerClick with
        ' isDrag True subscribe MouseMove again. With isDrag back to False, myMap_MouseMove
        ' returns at its first check, so the pointer does not move markers.
        myMap.Position = latLngSucursal
        RemoveHandler Me.myMap.MouseMove, AddressOf Me.myMap_MouseMove
        Me.myMap.DragButton = MouseButtons.Left
        Me.isDrag = True
        myMap_OnMarkerClick(Nothing, Nothing)
        Me.isDrag = False

        If Cls.HojaDeRuta.id > 0 Then
            For Each hojaRutaComp As hoja_ruta_comprobante In Me.Cls.HojaDeRuta.lstHojaRutaComprobante
                Dim descDest As String = ""
                ' Delivery-note links are used only when the note itself belongs to "VNL". The
                ' destination is the client branch point, or else the destination branch, and the
                ' tooltip names it.
                If hojaRutaComp.remito_id > 0 AndAlso hojaRutaComp.Remito.pertenece.ToUpper = "VNL" Then
                    If hojaRutaComp.Remito.cliente_sucursal_id > 0 Then
                        latlng = New GMap.NET.PointLatLng(hojaRutaComp.Remito.ClienteSucursal.punto.latitud, hojaRutaComp.Remito.ClienteSucursal.punto.longitud)
                        descDest = $"Cliente {hojaRutaComp.Remito.ClienteSucursal.vClienteProveedorApeyNom}"
                    ElseIf hojaRutaComp.Remito.sucursal_destino_id > 0 Then
                        latlng = New GMap.NET.PointLatLng(hojaRutaComp.Remito.Sucursal_destino.latitud, hojaRutaComp.Remito.Sucursal_destino.longitud)
                        descDest = $"Sucursal {hojaRutaComp.Remito.Sucursal_destino.nombre}"
                    End If

                    ' The route is retraced after each ticked stop is placed; the last call leaves
                    ' the full route.
                    If hojaRutaComp.Remito.v_Seleccionada Then
                        'Cargo el punto del Remito seleccionado y recalculo el trazado
                        Me.UbicarPunto(descDest, latlng)
                        Me.TrazarRuta()
                        Me.myMap.DragButton = MouseButtons.Left
                        Me.isDrag = True
                        Me.myMap_OnMarkerClick(Nothing, Nothing)
                        Me.isDrag = False
                    Else
                        ' The marker sitting exactly on the destination is found by comparing Lat
                        ' and Lng as doubles.
                        For Each marker As GMap.NET.WindowsForms.GMapMarker In MarkerOverlay.Markers
                            If marker.Position.Lat = latlng.Lat Then
                                If marker.Position.Lng = latlng.Lng Then
                                    Me.RemoveAux = DirectCast(marker, GMap.NET.WindowsForms.Markers.GMarkerGoogle)
                                    Exit For
                                End If
                            End If
                        Next
                        MarkerOverlay.Markers.Remove(Me.RemoveAux)

                        'Recalculo el trazado
                        Me.TrazarRuta()
                    End If
                ElseIf hojaRutaComp.factura_id > 0 Then
                    If hojaRutaComp.Factura.cliente_sucursal_id > 0 Then
                        latlng = New GMap.NET.PointLatLng(hojaRutaComp.Factura.ClienteSucursal.punto.latitud, hojaRutaComp.Factura.ClienteSucursal.punto.longitud)
                        descDest = $"Cliente {hojaRutaComp.Factura.ClienteSucursal.vClienteApeyNom}"
                    End If

                    If hojaRutaComp.Factura.v_Seleccionada Then
                        'Cargo el punto de la Factura seleccionada y recalculo el trazado
                        Me.UbicarPunto(descDest, latlng)
                        Me.TrazarRuta()
                        Me.myMap.DragButton = MouseButtons.Left
                        Me.isDrag = True
                        Me.myMap_OnMarkerClick(Nothing, Nothing)
                        Me.isDrag = False
                    Else
                        For Each marker As GMap.NET.WindowsForms.GMapMarker In MarkerOverlay.Markers
                            If marker.Position.Lat = latlng.Lat Then
                                If marker.Position.Lng = latlng.Lng Then
                                    Me.RemoveAux = DirectCast(marker, GMap.NET.WindowsForms.Markers.GMarkerGoogle)
                                    Exit For
                                End If
                            End If
                        Next
                        MarkerOverlay.Markers.Remove(Me.RemoveAux)

                        'Recalculo el trazado
                        Me.TrazarRuta()
                    End If
                End If
            Next
        Else
            ' A new sheet has no links to walk, so only the route line through the ticked
            ' documents is drawn.
            Me.TrazarRuta()
        End If
    End Sub

    ''' <summary>
    ''' Redraws the stop markers from the two lists rather than from the sheet's links, so it also
    ''' covers documents ticked in this session. Each ticked document gets a marker, and the route
    ''' is retraced after each one; the last trace holds every stop.
    ''' </summary>
    Private Sub ReubicarPuntos()
        Dim latlng As New GMap.NET.PointLatLng
        Dim descripcion As String

        ' The stops are redrawn: the markers drawn before go first, the branch's stays.
        MarkerOverlay.Markers.Where(Function(m) m IsNot Sucursal).ToList.ForEach(Sub(m) MarkerOverlay.Markers.Remove(m))

        'GRILLA DE REMITOS
        If Cls.lstRemitos.Any Then
            For Each objRemito As remito In Cls.lstRemitos
                descripcion = ""

                ' The client branch point comes first, then the destination branch; descripcion
                ' becomes the marker's tooltip.
                If objRemito.cliente_sucursal_id > 0 Then
                    latlng = New GMap.NET.PointLatLng(objRemito.ClienteSucursal.punto.latitud, objRemito.ClienteSucursal.punto.longitud)
                    descripcion = $"Cliente {objRemito.ClienteSucursal.vClienteProveedorApeyNom}"
                ElseIf objRemito.sucursal_destino_id > 0 Then
                    latlng = New GMap.NET.PointLatLng(objRemito.Sucursal_destino.latitud, objRemito.Sucursal_destino.longitud)
                    descripcion = $"Sucursal {objRemito.Sucursal_destino.nombre}"
                End If

                ' Unticked documents get no marker, because the clear above already removed every
                ' marker but the branch's.
                If objRemito.v_Seleccionada Then
                    'Cargo el punto del Remito seleccionado y recalculo el trazado
                    Me.UbicarPunto(descripcion, latlng)
                    Me.TrazarRuta()
                    Me.myMap.DragButton = MouseButtons.Left
                    Me.isDrag = True
                    Me.myMap_OnMarkerClick(Nothing, Nothing)
                    Me.isDrag = False
                End If
            Next
        End If

        'GRILLA DE FACTURAS NO ASIGNADAS EN REMITOS
        If Cls.lstFacturaNoAsignadas.Any Then
            For Each objFactura As factura In Cls.lstFacturaNoAsignadas
                Dim descFactura As String = ""

                ' Invoices have only a client-branch destination.
                If objFactura.cliente_sucursal_id > 0 Then
                    latlng = New GMap.NET.PointLatLng(objFactura.ClienteSucursal.punto.latitud, objFactura.ClienteSucursal.punto.longitud)
                    descFactura = $"Cliente {objFactura.ClienteSucursal.vClienteApeyNom}"
                End If

                If objFactura.v_Seleccionada Then
                    'Cargo el punto de la Factura seleccionada y recalculo el trazado
                    Me.UbicarPunto(descFactura, latlng)
                    Me.TrazarRuta()
                    Me.myMap.DragButton = MouseButtons.Left
                    Me.isDrag = True
                    Me.myMap_OnMarkerClick(Nothing, Nothing)
                    Me.isDrag = False
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Tracks the current row: its document goes into Cls.Remito or Cls.Factura, and its order goes
    ''' into nroVisita, which the order edit compares against later. An empty grid or no current row
    ''' clears both documents.
    ''' </summary>
    Private Sub dgvRemitos_SelectionChanged(sender As Object, e As EventArgs) Handles dgvComprobantes.SelectionChanged
        If dgvComprobantes.RowCount <> 0 AndAlso dgvComprobantes.CurrentRow IsNot Nothing Then
            If pertenece.ToUpper = "VNL" Then
                Cls.Remito = DirectCast(dgvComprobantes.CurrentRow.DataBoundItem, remito)
                Me.nroVisita = Cls.Remito.vAdicOrdenVisita
            ElseIf pertenece.ToUpper = "FACTURA" Then
                Cls.Factura = DirectCast(dgvComprobantes.CurrentRow.DataBoundItem, factura)
                Me.nroVisita = Cls.Factura.vAdicOrdenVisita
            End If
        Else
            Cls.Remito = Nothing
            Cls.Factura = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Tick toggle. The flag is flipped in code and the map and orders follow. Ticking makes the
    ''' document the last stop. Unticking closes the gap in the orders and removes its marker. On a
    ''' saved sheet the matching link is flagged "U" to keep or "D" to drop.
    ''' </summary>
    Private Sub dgvRemitos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvComprobantes.CellContentClick
        ' Clicks on a header or on an unbound row are ignored.
        If dgvComprobantes.CurrentRow Is Nothing OrElse dgvComprobantes.CurrentRow.DataBoundItem Is Nothing Then
            Exit Sub
        End If

        ' Clicks in any other column do nothing here.
        If e.ColumnIndex = Me.colCheck.Index Then
            If pertenece.ToUpper = "VNL" Then
                Cls.Remito = DirectCast(dgvComprobantes.CurrentRow.DataBoundItem, remito)
                Cls.Remito.v_Seleccionada = Not Cls.Remito.v_Seleccionada
                Dim latlng As New GMap.NET.PointLatLng
                latlng = New GMap.NET.PointLatLng
                Dim descripcion As String = ""

                ' Destination: the client branch point first, then the destination branch. Without
                ' either, latlng stays at its default.
                If Cls.Remito.cliente_sucursal_id > 0 Then
                    latlng = New GMap.NET.PointLatLng(Cls.Remito.ClienteSucursal.punto.latitud, Cls.Remito.ClienteSucursal.punto.longitud)
                    descripcion = $"Cliente {Cls.Remito.ClienteSucursal.vClienteProveedorApeyNom}"
                ElseIf Cls.Remito.sucursal_destino_id > 0 Then
                    latlng = New GMap.NET.PointLatLng(Cls.Remito.Sucursal_destino.latitud, Cls.Remito.Sucursal_destino.longitud)
                    descripcion = $"Sucursal {Cls.Remito.Sucursal_destino.nombre}"
                End If

                ' A new stop takes one more than the highest order in the whole list, where
                ' unticked rows hold 0. With ticked orders 1, 2, 3 it gets 4; with nothing ticked
                ' it gets 1.
                If Cls.Remito.v_Seleccionada Then
                    'Cargo el punto del Remito seleccionado y recalculo el trazado
                    Cls.Remito.vAdicOrdenVisita = Cls.lstRemitos.Max(Function(r) r.vAdicOrdenVisita) + 1

                    ' Places the marker, retraces the route, then runs the isDrag pulse that
                    ' re-subscribes MouseMove while leaving dragging off.
                    Me.UbicarPunto(descripcion, latlng)
                    Me.TrazarRuta()
                    Me.myMap.DragButton = MouseButtons.Left
                    Me.isDrag = True
                    Me.myMap_OnMarkerClick(Nothing, Nothing)
                    Me.isDrag = False
                Else
                    'Se deselecciono, reordeno las visitas y recalculo el trazado del Remito
                    Dim ordenarNro = True
                    ' The old order is kept for renumbering. If it was the highest, no later stops
                    ' exist and nothing shifts. Example: with orders 1 to 4, unticking 2 sets it
                    ' to 0 and ReordenarNroVisitas(2) moves 3 and 4 to 2 and 3; unticking 4 leaves
                    ' the others as they are.
                    Dim ordenVisAux = Cls.Remito.vAdicOrdenVisita
                    If Cls.lstRemitos.Max(Function(r) r.vAdicOrdenVisita) = Cls.Remito.vAdicOrdenVisita Then
                        ordenarNro = False
                    End If

                    Cls.Remito.vAdicOrdenVisita = 0
                    If ordenarNro Then
                        Me.ReordenarNroVisitas(ordenVisAux)
                    End If

                    ' The marker to remove is the one whose coordinates exactly equal the
                    ' destination computed above.
                    For Each marker As GMap.NET.WindowsForms.GMapMarker In MarkerOverlay.Markers
                        If marker.Position.Lat = latlng.Lat Then
                            If marker.Position.Lng = latlng.Lng Then
                                Me.RemoveAux = DirectCast(marker, GMap.NET.WindowsForms.Markers.GMarkerGoogle)
                                Exit For
                            End If
                        End If
                    Next
                    MarkerOverlay.Markers.Remove(Me.RemoveAux)

                    'Recalculo el trazado
                    Me.TrazarRuta()
                End If

                ' On a saved sheet the document's link gets the new order and a flag: "U" if
                ' ticked, "D" if not. Documents without a link get one only on accept.
                If Cls.HojaDeRuta.id > 0 AndAlso Cls.HojaDeRuta.lstHojaRutaComprobante.Exists(Function(x) x.remito_id = Cls.Remito.id) Then
                    Dim hojaRutaCV As hoja_ruta_comprobante = Cls.HojaDeRuta.lstHojaRutaComprobante.Find(Function(x) x.remito_id = Cls.Remito.id)
                    If hojaRutaCV IsNot Nothing Then
                        hojaRutaCV.Remito.vAdicOrdenVisita = Cls.Remito.vAdicOrdenVisita

                        If Cls.Remito.v_Seleccionada Then
                            hojaRutaCV.EstadoFila = "U"
                        Else
                            'Si se deselecciono el remito, su vinculo se marca como D para eliminarlo
                            hojaRutaCV.EstadoFila = "D"
                        End If
                    End If
                End If
            ElseIf pertenece.ToUpper = "FACTURA" Then
                ' Same toggle for invoices, against Cls.lstFacturaNoAsignadas.
                Cls.Factura = DirectCast(dgvComprobantes.CurrentRow.DataBoundItem, factura)
                Cls.Factura.v_Seleccionada = Not Cls.Factura.v_Seleccionada
                Dim latlng As New GMap.NET.PointLatLng
                latlng = New GMap.NET.PointLatLng
                Dim descripcion As String = ""

                If Cls.Factura.cliente_sucursal_id > 0 Then
                    latlng = New GMap.NET.PointLatLng(Cls.Factura.ClienteSucursal.punto.latitud, Cls.Factura.ClienteSucursal.punto.longitud)
                    descripcion = $"Cliente {Cls.Factura.ClienteSucursal.vClienteProveedorApeyNom}"
                End If

                ' A newly ticked invoice takes one more than the highest invoice order, as
                ' delivery notes do.
                If Cls.Factura.v_Seleccionada Then
                    'Cargo el punto de la Factura seleccionada y recalculo el trazado
                    Cls.Factura.vAdicOrdenVisita = Cls.lstFacturaNoAsignadas.Max(Function(r) r.vAdicOrdenVisita) + 1

                    Me.UbicarPunto(descripcion, latlng)
                    Me.TrazarRuta()
                    Me.myMap.DragButton = MouseButtons.Left
                    Me.isDrag = True
                    Me.myMap_OnMarkerClick(Nothing, Nothing)
                    Me.isDrag = False
                Else
                    'Se deselecciono, reordeno las visitas y recalculo el trazado
                    Dim ordenarNro = True
                    ' The old order is kept for closing the gap; renumbering is skipped when it
                    ' was the highest.
                    Dim ordenVisAux = Cls.Factura.vAdicOrdenVisita
                    If Cls.lstFacturaNoAsignadas.Max(Function(r) r.vAdicOrdenVisita) = Cls.Factura.vAdicOrdenVisita Then
                        ordenarNro = False
                    End If

                    Cls.Factura.vAdicOrdenVisita = 0
                    If ordenarNro Then
                        ReordenarNroVisitas(ordenVisAux)
                    End If

                    For Each marker As GMap.NET.WindowsForms.GMapMarker In MarkerOverlay.Markers
                        If marker.Position.Lat = latlng.Lat Then
                            If marker.Position.Lng = latlng.Lng Then
                                Me.RemoveAux = DirectCast(marker, GMap.NET.WindowsForms.Markers.GMarkerGoogle)
                                Exit For
                            End If
                        End If
                    Next
                    MarkerOverlay.Markers.Remove(Me.RemoveAux)

                    'Recalculo el trazado
                    Me.TrazarRuta()
                End If

                ' Link update for invoices: the new order, then "U" or "D" depending on the tick.
                If Cls.HojaDeRuta.id > 0 AndAlso Cls.HojaDeRuta.lstHojaRutaComprobante.Exists(Function(x) x.factura_id = Cls.Factura.id) Then
                    Dim hojaRutaCV As hoja_ruta_comprobante = Cls.HojaDeRuta.lstHojaRutaComprobante.Find(Function(x) x.factura_id = Cls.Factura.id)
                    If hojaRutaCV IsNot Nothing Then
                        hojaRutaCV.Factura.vAdicOrdenVisita = Cls.Factura.vAdicOrdenVisita

                        If Cls.Factura.v_Seleccionada Then
                            hojaRutaCV.EstadoFila = "U"
                        Else
                            'Si se deselecciono la factura, su vinculo se marca como D para eliminarlo
                            hojaRutaCV.EstadoFila = "D"
                        End If
                    End If
                End If
            End If

            ' This pushes the changed tick and order into the grid. The map is not rebuilt because
            ' the marker was already added or removed above.
            ' A click on the check cell leaves the Orden cell (made current above) in edit with the old order, which
            ' Mono's grid would commit again on the reset.
            Me.dgvComprobantes.CancelEdit()
            Me.bgsLstComprobantes.ResetBindings(False)
            Me.Refrescar(False, False)
        End If
    End Sub

    ''' <summary>
    ''' Whenever a cell in another column changes state, the current cell moves to the Orden cell of
    ''' that row. After a click the current cell is therefore the order cell, and
    ''' dgvRemitos_CellValueChanged reads the order from CurrentCell.
    ''' </summary>
    Private Sub dgvRemitos_CellStateChanged(sender As Object, e As DataGridViewCellStateChangedEventArgs) Handles dgvComprobantes.CellStateChanged
        If Not e.Cell.ColumnIndex = colOrden.Index Then
            Me.dgvComprobantes.CurrentCell = dgvComprobantes.Rows(e.Cell.RowIndex).Cells(colOrden.Index)
        End If
    End Sub

    ''' <summary>
    ''' Applies a typed visit order to the current document, using nroVisita as the order it had
    ''' before the edit. If there is no row or the cell holds Nothing, it does nothing.
    ''' </summary>
    Private Sub dgvRemitos_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvComprobantes.CellValueChanged
        If dgvComprobantes.CurrentRow Is Nothing OrElse dgvComprobantes.CurrentCell.Value Is Nothing Then
            Exit Sub
        End If

        If pertenece.ToUpper = "VNL" Then
            ' Value changes on unticked rows are ignored.
            If Cls.Remito.v_Seleccionada = True Then
                ' The typed order as an integer. Above 0 it is either swapped in or placed; zero
                ' or less unticks the document.
                Dim valOrdenAux = CInt(dgvComprobantes.CurrentCell.Value)

                If valOrdenAux > 0 Then
                    ' The number is held by another document, so the two swap. Example: A has 2
                    ' and B has 4; typing 2 on B gives A the 4 from nroVisita and B the 2. On a
                    ' saved sheet both links' documents get the same values.
                    If Cls.lstRemitos.Exists(Function(r) r.vAdicOrdenVisita = valOrdenAux AndAlso Not r.id = Cls.Remito.id) Then
                        'Asigno como otro nro de la lista
                        Dim aux = nroVisita
                        Dim remPosicOcupada = Cls.lstRemitos.Find(Function(r) r.vAdicOrdenVisita = valOrdenAux AndAlso Not r.id = Cls.Remito.id)
                        remPosicOcupada.vAdicOrdenVisita = aux

                        If Cls.HojaDeRuta.id > 0 Then
                            'Si la hoja de ruta ya existe, se asigna tambien el nuevo nro de orden a su vinculo
                            Dim hojaCV_PosicOcupada As hoja_ruta_comprobante = Cls.HojaDeRuta.lstHojaRutaComprobante.Find(Function(x) x.remito_id = remPosicOcupada.id)
                            If hojaCV_PosicOcupada IsNot Nothing Then
                                hojaCV_PosicOcupada.Remito.vAdicOrdenVisita = aux
                            End If
                        End If

                        Cls.Remito.vAdicOrdenVisita = valOrdenAux

                        If Cls.HojaDeRuta.id > 0 Then
                            Dim hojaRutaCV As hoja_ruta_comprobante = Cls.HojaDeRuta.lstHojaRutaComprobante.Find(Function(x) x.remito_id = Cls.Remito.id)
                            If hojaRutaCV IsNot Nothing Then
                                hojaRutaCV.Remito.vAdicOrdenVisita = valOrdenAux
                            End If
                        End If
                    Else
                        ' The typed number is free. Its own number changes nothing; any other is not
                        ' taken as typed: the item takes the last place (the number of ticked items)
                        ' and the items after its old place move up one.
                        If valOrdenAux <> nroVisita Then
                            ' Example: ticked orders are 1, 2, 3 and 7 is typed on the one holding
                            ' 2. It drops to 0, ReordenarNroVisitas(3) moves 3 to 2, the ticked
                            ' count is 3, and the edited row takes 3, giving 1, 2, 3 with no gap.
                            Cls.Remito.vAdicOrdenVisita = 0
                            ReordenarNroVisitas(nroVisita + 1)
                            valOrdenAux = Cls.lstRemitos.FindAll(Function(r) r.v_Seleccionada).Count
                        End If
                        Cls.Remito.vAdicOrdenVisita = valOrdenAux

                        If Cls.HojaDeRuta.id > 0 Then
                            Dim hojaRutaCV As hoja_ruta_comprobante = Cls.HojaDeRuta.lstHojaRutaComprobante.Find(Function(x) x.remito_id = Cls.Remito.id)
                            If hojaRutaCV IsNot Nothing Then
                                hojaRutaCV.Remito.vAdicOrdenVisita = valOrdenAux
                            End If
                        End If
                    End If
                Else
                    'Falta el orden, lo desactivo y elimino su vinculo
                    If Cls.Remito.v_Seleccionada Then
                        ' Any number up to 0 lands here. The stored order becomes that number, the
                        ' link on a saved sheet is flagged "D", and later stops move down one from
                        ' the old place. Example: 1, 2, 3, 4 with 2 cleared gives 1, 2, 3.
                        Cls.Remito.v_Seleccionada = False

                        Cls.Remito.vAdicOrdenVisita = valOrdenAux

                        If Cls.HojaDeRuta.id > 0 Then
                            Dim hojaRutaCV As hoja_ruta_comprobante = Cls.HojaDeRuta.lstHojaRutaComprobante.Find(Function(x) x.remito_id = Cls.Remito.id)
                            If hojaRutaCV IsNot Nothing Then
                                hojaRutaCV.Remito.vAdicOrdenVisita = valOrdenAux

                                'Se libera el nro de orden de visita, se elimina su vinculo
                                hojaRutaCV.EstadoFila = "D"
                            End If
                        End If

                        ReordenarNroVisitas(nroVisita)
                    End If
                End If

                ' This redraws the stop markers from the lists but does not rebuild the map.
                ' Once the edit has ended: Mono's grid commits the cell being edited again when its rows are reset.
                Me.BeginInvoke(Sub()
                                   Me.bgsLstComprobantes.ResetBindings(False)
                                   Me.Refrescar(True, False)
                               End Sub)
            End If
        ElseIf pertenece.ToUpper = "FACTURA" Then
            ' Invoice order edits follow the same rules against Cls.lstFacturaNoAsignadas: a swap
            ' on a taken number, the last place on a free number other than the old one, and
            ' unticking on zero or less.
            If Cls.Factura.v_Seleccionada = True Then
                Dim valOrdenAux = CInt(dgvComprobantes.CurrentCell.Value)

                If valOrdenAux > 0 Then
                    ' Example: invoice A holds 1 and B holds 3; typing 1 on B gives A the 3 and B
                    ' the 1.
                    If Cls.lstFacturaNoAsignadas.Exists(Function(r) r.vAdicOrdenVisita = valOrdenAux AndAlso Not r.id = Cls.Factura.id) Then
                        'Asigno como otro nro de la lista
                        Dim aux = nroVisita
                        Dim factPosicOcupada = Cls.lstFacturaNoAsignadas.Find(Function(r) r.vAdicOrdenVisita = valOrdenAux AndAlso Not r.id = Cls.Factura.id)
                        factPosicOcupada.vAdicOrdenVisita = aux

                        If Cls.HojaDeRuta.id > 0 Then
                            'Si la hoja de ruta ya existe, se asigna tambien el nuevo nro de orden a su vinculo
                            Dim hojaRutaCV_PosicOcupada As hoja_ruta_comprobante = Cls.HojaDeRuta.lstHojaRutaComprobante.Find(Function(x) x.factura_id = factPosicOcupada.id)
                            If hojaRutaCV_PosicOcupada IsNot Nothing Then
                                hojaRutaCV_PosicOcupada.Factura.vAdicOrdenVisita = aux
                            End If
                        End If

                        Cls.Factura.vAdicOrdenVisita = valOrdenAux

                        If Cls.HojaDeRuta.id > 0 Then
                            Dim hojaRutaCV As hoja_ruta_comprobante = Cls.HojaDeRuta.lstHojaRutaComprobante.Find(Function(x) x.factura_id = Cls.Factura.id)
                            If hojaRutaCV IsNot Nothing Then
                                hojaRutaCV.Factura.vAdicOrdenVisita = valOrdenAux
                            End If
                        End If
                    Else
                        ' A free number that differs from the old order sends the invoice to the
                        ' last place, counted as the number of ticked invoices. Typing its own
                        ' number keeps it.
                        If valOrdenAux <> nroVisita Then
                            Cls.Factura.vAdicOrdenVisita = 0
                            ReordenarNroVisitas(nroVisita + 1)
                            valOrdenAux = Cls.lstFacturaNoAsignadas.FindAll(Function(r) r.v_Seleccionada).Count
                        End If
                        Cls.Factura.vAdicOrdenVisita = valOrdenAux

                        If Cls.HojaDeRuta.id > 0 Then
                            Dim hojaRutaCV As hoja_ruta_comprobante = Cls.HojaDeRuta.lstHojaRutaComprobante.Find(Function(x) x.factura_id = Cls.Factura.id)
                            If hojaRutaCV IsNot Nothing Then
                                hojaRutaCV.Factura.vAdicOrdenVisita = valOrdenAux
                            End If
                        End If
                    End If
                Else
                    'Falta el orden, lo desactivo y elimino su vinculo
                    If Cls.Factura.v_Seleccionada Then
                        ' The invoice is unticked, its link is flagged "D" on a saved sheet, and
                        ' the stops after its old order move down one.
                        Cls.Factura.v_Seleccionada = False

                        Cls.Factura.vAdicOrdenVisita = valOrdenAux

                        If Cls.HojaDeRuta.id > 0 Then
                            Dim hojaRutaCV As hoja_ruta_comprobante = Cls.HojaDeRuta.lstHojaRutaComprobante.Find(Function(x) x.factura_id = Cls.Factura.id)
                            If hojaRutaCV IsNot Nothing Then
                                hojaRutaCV.Factura.vAdicOrdenVisita = valOrdenAux

                                'Se libera el nro de orden de visita, se elimina su vinculo
                                hojaRutaCV.EstadoFila = "D"
                            End If
                        End If

                        ReordenarNroVisitas(nroVisita)
                    End If
                End If

                ' Once the edit has ended: Mono's grid commits the cell being edited again when its rows are reset.
                Me.BeginInvoke(Sub()
                                   Me.bgsLstComprobantes.ResetBindings(False)
                                   Me.Refrescar(True, False)
                               End Sub)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancels any edit on a row whose document is not ticked, so only ticked stops can have an
    ''' order typed in. Ticking itself is done in code by dgvRemitos_CellContentClick.
    ''' </summary>
    Private Sub dgvRemitos_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgvComprobantes.CellBeginEdit
        If pertenece.ToUpper = "VNL" Then
            Dim objRemito = DirectCast(dgvComprobantes.CurrentRow.DataBoundItem, remito)
            If Not objRemito.v_Seleccionada Then
                e.Cancel = True
            End If

        ElseIf pertenece.ToUpper = "FACTURA" Then
            Dim objFactura = DirectCast(dgvComprobantes.CurrentRow.DataBoundItem, factura)
            If Not objFactura.v_Seleccionada Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Changing the zone refilters the grid and rebuilds the whole map.
    ''' </summary>
    Private Sub cbxZona_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxZona.SelectedIndexChanged
        Me.Refrescar(False, True)
    End Sub

    ''' <summary>
    ''' Loads the mode's document list through Cls while a progress window is shown. An exception
    ''' only closes the window; no message is shown and the list keeps whatever it held. Here the
    ''' mode must be exactly "VNL", while the other checks compare the upper-cased mode.
    ''' </summary>
    Private Sub Buscar()
        Dim frm As New Form
        If pertenece = "VNL" Then
            Try
                frm = FuncUtiles.CargarBarraDeProgreso()
                Cls.GetRemitosVNL(pertenece)
                FuncUtiles.CerrarBarraDeProgreso(frm)
            Catch ex As Exception
                FuncUtiles.CerrarBarraDeProgreso(frm)
            End Try

        ElseIf pertenece.ToUpper = "FACTURA" Then
            Try
                frm = FuncUtiles.CargarBarraDeProgreso()
                Cls.GetFacturas(Nothing, Nothing)
                FuncUtiles.CerrarBarraDeProgreso(frm)
            Catch ex As Exception
                FuncUtiles.CerrarBarraDeProgreso(frm)
            End Try
        Else
            ' Any other mode cannot load documents, so the form shows a message and closes.
            MessageBox.Show($"No está definido el proceso para {pertenece.ToUpper}", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Fills the chofer, vehicle and zone combos and, for a saved sheet, selects its values and
    ''' shows its number. Setting cbxChofer's data source can raise its SelectedIndexChanged, which
    ''' refreshes before Buscar has loaded anything; esInicio keeps that first pass quiet.
    ''' </summary>
    Private Sub CargarControles()
        dgvComprobantes.AutoGenerateColumns = False
        With Me.cbxChofer
            .DisplayMember = "ApeyNom"
            .ValueMember = "id"
            .DataSource = Cls.getChoferes(False)
        End With

        'CHEQUEA SI YA TIENE A UN CHOFER ASIGNADO LA HOJA DE RUTA
        If Me.Cls.HojaDeRuta.id > 0 Then
            Dim chofer As usuario = Cls.getChoferes(False).Find(Function(x) x.id = Cls.HojaDeRuta.chofer_id)
            If chofer IsNot Nothing AndAlso CInt(chofer.id) > 0 Then
                Me.cbxChofer.SelectedItem = chofer
            End If
        End If

        With Me.cbxVehiculo
            .DisplayMember = "chapa"
            .ValueMember = "id"
            ' In "VNL" mode the vehicle query gets "PROPIO"; in any other mode it gets an empty
            ' string.
            .DataSource = Cls.getVehiculos(If(pertenece.ToUpper = "VNL", "PROPIO", ""))
        End With

        'CHEQUEA SI YA TIENE A UN VEHICULO ASIGNADO LA HOJA DE RUTA
        If Me.Cls.HojaDeRuta.id > 0 Then
            Dim vehiculo As vehiculo = Cls.getVehiculos(If(pertenece.ToUpper = "VNL", "PROPIO", "")).Find(Function(x) x.id = Cls.HojaDeRuta.vehiculo_id)
            If vehiculo IsNot Nothing AndAlso CInt(vehiculo.id) > 0 Then
                Me.cbxVehiculo.SelectedItem = CInt(vehiculo.id)
            End If
        End If

        With Me.cbxZona
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = Cls.getZonas()
        End With

        ' Preselects the zone whose chofer is the selected one, if there is such a zone.
        If Me.cbxChofer.SelectedItem IsNot Nothing Then
            Dim zona As zona = Cls.getZonas().Find(Function(x) x.usuario_chofer_id = DirectCast(cbxChofer.SelectedItem, usuario).id)
            If zona IsNot Nothing AndAlso CInt(zona.id) > 0 Then
                Me.cbxZona.SelectedItem = zona
            End If
        End If

        ' The saved chofer is set with its handler detached, so no zone change or refresh runs for
        ' it.
        If Cls.HojaDeRuta.id > 0 Then
            RemoveHandler Me.cbxChofer.SelectedIndexChanged, AddressOf Me.cbxChofer_SelectedIndexChanged
            Me.cbxChofer.SelectedValue = Cls.HojaDeRuta.chofer_id
            AddHandler Me.cbxChofer.SelectedIndexChanged, AddressOf Me.cbxChofer_SelectedIndexChanged

            Me.cbxVehiculo.SelectedValue = Cls.HojaDeRuta.vehiculo_id
            Me.dtpFecha.Value = Cls.HojaDeRuta.fechahora
            ' nro is stored as branch, dash, number, for example "0003-00000042": the first 4
            ' characters are the branch and the 8 after the dash are the number. Both fields are
            ' then locked.
            Me.txtNumero.Text = Cls.HojaDeRuta.nro.Substring(5, 8)
            Me.lblSucNro.Text = Cls.HojaDeRuta.nro.Substring(0, 4)
            Me.txtNumero.Enabled = False
            Me.lblSucNro.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' On a chofer change the zone becomes the chofer's first zone. If the chofer has none, the
    ''' user is warned (except on the first pass) and the first zone is taken. The grid and map are
    ''' then rebuilt.
    ''' </summary>
    Private Sub cbxChofer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxChofer.SelectedIndexChanged

        Dim chofer As usuario = DirectCast(cbxChofer.SelectedItem, usuario)

        If cbxChofer.SelectedItem IsNot Nothing AndAlso DirectCast(cbxChofer.SelectedItem, usuario).lst_ZonaChoferes.Count > 0 Then
            Me.cbxZona.SelectedItem = chofer.lst_ZonaChoferes.First
        Else
            If Not Me.esInicio Then
                MessageBox.Show("El chofer no tiene una zona asignada.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Index -1 means no zone is selected; otherwise the first zone in the list is
                ' taken.
                If cbxZona.SelectedIndex <> -1 Then
                    cbxZona.SelectedIndex = 0
                End If
            End If
            Me.esInicio = False
        End If

        Me.Refrescar(False, True)
    End Sub

    ''' <summary>
    ''' Closes a gap in the ticked orders: each ticked document whose order is above 1 and at least
    ''' nroDesde moves down one. Example: orders 1, 3, 4 with nroDesde 2 give 1, 2, 3. With the
    ''' default 0, every order above 1 moves down. Unticked documents are not touched.
    ''' </summary>
    Private Sub ReordenarNroVisitas(Optional nroDesde As Integer = 0)
        If pertenece.ToUpper = "VNL" Then
            For Each remitoIt As remito In Cls.lstRemitos.FindAll(Function(x) x.v_Seleccionada)
                If remitoIt.vAdicOrdenVisita > 1 AndAlso remitoIt.vAdicOrdenVisita >= nroDesde Then
                    remitoIt.vAdicOrdenVisita -= 1
                End If
            Next
        ElseIf pertenece.ToUpper = "FACTURA" Then
            For Each FacturaIt As factura In Cls.lstFacturaNoAsignadas.FindAll(Function(x) x.v_Seleccionada)
                If FacturaIt.vAdicOrdenVisita > 1 AndAlso FacturaIt.vAdicOrdenVisita >= nroDesde Then
                    FacturaIt.vAdicOrdenVisita -= 1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A vehicle change only recomputes the load percentages against the new capacity.
    ''' </summary>
    Private Sub cbxVehiculo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxVehiculo.SelectedIndexChanged
        Me.CalcularTotales()
    End Sub

    ''' <summary>
    ''' Accept: validate, copy the header fields from the controls, link the ticked documents, then
    ''' persist. nro is rebuilt as branch + "-" + number, the form that CargarControles splits apart
    ''' when editing.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If validarGuardar() Then
            Cls.HojaDeRuta.nro = Me.lblSucNro.Text + "-" + Me.txtNumero.Text
            Cls.HojaDeRuta.fechahora = ClsMain.FechaHoraDB(dtpFecha.Value)
            Cls.HojaDeRuta.vehiculo_id = CInt(Me.cbxVehiculo.SelectedValue)
            Cls.HojaDeRuta.usuario_id = ClsVariablesSesion.Instancia.Usuario.id
            Cls.HojaDeRuta.chofer_id = CInt(Me.cbxChofer.SelectedValue)

            ' New sheet: every ticked document gets a new link flagged "N" that carries its client
            ' branch. The order is carried on the link's document object, which is flagged "U".
            If Cls.HojaDeRuta.id = 0 Then
                'Creo la rel HR<->REM
                If pertenece.ToUpper = "VNL" Then
                    For Each remito As remito In Cls.lstRemitos.FindAll(Function(x) x.v_Seleccionada)
                        Cls.HojaRutaComprobante = New hoja_ruta_comprobante()
                        With Cls.HojaRutaComprobante
                            .remito_id = remito.id
                            .Remito.vAdicOrdenVisita = remito.vAdicOrdenVisita
                            .Remito.EstadoFila = "U"
                            .EstadoFila = "N"
                            .cliente_sucursal_id = remito.cliente_sucursal_id
                        End With

                        Cls.HojaDeRuta.lstHojaRutaComprobante.Add(Cls.HojaRutaComprobante)
                    Next
                ElseIf pertenece.ToUpper = "FACTURA" Then
                    'Creo la rel HR<->FAC
                    For Each factura As factura In Cls.lstFacturaNoAsignadas.FindAll(Function(x) x.v_Seleccionada)
                        Cls.HojaRutaComprobante = New hoja_ruta_comprobante()
                        With Cls.HojaRutaComprobante
                            .factura_id = factura.id
                            .Factura.vAdicOrdenVisita = factura.vAdicOrdenVisita
                            .Factura.EstadoFila = "U"
                            .EstadoFila = "N"
                            .cliente_sucursal_id = factura.cliente_sucursal_id
                        End With

                        Cls.HojaDeRuta.lstHojaRutaComprobante.Add(Cls.HojaRutaComprobante)
                    Next
                End If
            Else
                'Se agregan los comprobantes seleccionados que aun no estan vinculados a la hoja de ruta
                If pertenece.ToUpper = "VNL" Then
                    ' On a saved sheet, only selected documents without a link get a new one.
                    ' Existing links keep the "U" or "D" set while ticking, and their documents
                    ' (the grid's own objects) are written with the order the grid shows.
                    Cls.HojaDeRuta.lstHojaRutaComprobante.FindAll(Function(x) x.remito_id > 0).ForEach(Sub(x) x.Remito.EstadoFila = "U")
                    For Each remito As remito In Cls.lstRemitos.FindAll(Function(x) x.v_Seleccionada)
                        If Not Cls.HojaDeRuta.lstHojaRutaComprobante.Exists(Function(x) x.remito_id = remito.id) Then
                            Cls.HojaRutaComprobante = New hoja_ruta_comprobante
                            With Cls.HojaRutaComprobante
                                .remito_id = remito.id
                                .Remito.vAdicOrdenVisita = remito.vAdicOrdenVisita
                                .Remito.EstadoFila = "U"
                                .EstadoFila = "N"
                                .cliente_sucursal_id = remito.cliente_sucursal_id
                            End With
                            Cls.HojaDeRuta.lstHojaRutaComprobante.Add(Cls.HojaRutaComprobante)
                        End If
                    Next
                ElseIf pertenece.ToUpper = "FACTURA" Then
                    ' Same for invoices: every linked invoice is flagged "U", then ticked invoices
                    ' without a link get a new "N" link.
                    Cls.HojaDeRuta.lstHojaRutaComprobante.FindAll(Function(x) x.factura_id > 0).ForEach(Sub(x) x.Factura.EstadoFila = "U")
                    For Each factura As factura In Cls.lstFacturaNoAsignadas.FindAll(Function(x) x.v_Seleccionada)
                        If Not Cls.HojaDeRuta.lstHojaRutaComprobante.Exists(Function(x) x.factura_id = factura.id) Then
                            Cls.HojaRutaComprobante = New hoja_ruta_comprobante
                            With Cls.HojaRutaComprobante
                                .factura_id = factura.id
                                .Factura.vAdicOrdenVisita = factura.vAdicOrdenVisita
                                .Factura.EstadoFila = "U"
                                .EstadoFila = "N"
                                .cliente_sucursal_id = factura.cliente_sucursal_id
                            End With
                            Cls.HojaDeRuta.lstHojaRutaComprobante.Add(Cls.HojaRutaComprobante)
                        End If
                    Next
                End If
            End If

            ' The sheet and its links are written in one transaction. On error it is rolled back
            ' and the form keeps its state so the user can retry; what follows the commit is
            ' outside it.
            Cls.IniciarTrn()
            Try
                Cls.PersistirHojaDeRuta()
                Cls.gettrn.Commit()
            Catch ex As Exception
                ' The rollback undoes the database writes. The form's lists and the sheet keep
                ' what was built above, so pressing accept again starts from them.
                Cls.gettrn.Rollback()
                MessageBox.Show("Ha ocurrido un error al intentar guardar los datos. " + ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End Try
            ' Only after a commit does the form move on, reset for another sheet or close.
            MessageBox.Show("La Hoja de Ruta se guardó correctamente", "Hoja de Ruta", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ReiniciarHojaRuta()
        End If
    End Sub

    ''' <summary>
    ''' Blocks saving when nothing is ticked in the mode's list; any other mode passes.
    ''' </summary>
    Private Function validarGuardar() As Boolean
        Dim result As Boolean = True
        If pertenece.ToUpper = "VNL" Then
            If Not Cls.lstRemitos.Exists(Function(x) x.v_Seleccionada) Then
                'No hay remitos asignados
                MessageBox.Show("La Hoja de Ruta No Tiene Comprobantes Asignados.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                result = False
            End If
        ElseIf pertenece.ToUpper = "FACTURA" Then
            If Not Cls.lstFacturaNoAsignadas.Exists(Function(x) x.v_Seleccionada) Then
                'No hay Factura asignadas
                MessageBox.Show("La Hoja de Ruta No Tiene Comprobantes Asignados.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                result = False
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Fills the three totals for the mode's ticked documents. Volume and weight are sums shown
    ''' with their share of the selected vehicle's capacity. The count of ticked documents is shown
    ''' as a share of every document loaded in the list, not only the zone shown.
    ''' </summary>
    Private Sub CalcularTotales()
        If Cls.lstRemitos.Exists(Function(x) x.v_Seleccionada = True) Or Cls.lstFacturaNoAsignadas.Exists(Function(x) x.v_Seleccionada = True) Then
            Dim volumenTotal As Decimal = 0
            Dim pesoTotal As Decimal = 0
            Dim cantidadComp As Decimal = 0

            If pertenece.ToUpper = "VNL" Then
                volumenTotal = Cls.lstRemitos.FindAll(Function(r) r.v_Seleccionada).Sum(Function(x) x.vTotalPropVolumen)
                pesoTotal = Cls.lstRemitos.FindAll(Function(r) r.v_Seleccionada).Sum(Function(x) x.vTotalPropPeso)
                cantidadComp = Cls.lstRemitos.FindAll(Function(r) r.v_Seleccionada).Count
            ElseIf pertenece.ToUpper = "FACTURA" Then
                volumenTotal = Cls.lstFacturaNoAsignadas.FindAll(Function(f) f.v_Seleccionada).Sum(Function(x) x.vTotalPropVolumen)
                pesoTotal = Cls.lstFacturaNoAsignadas.FindAll(Function(f) f.v_Seleccionada).Sum(Function(x) x.vTotalPropPeso)
                cantidadComp = Cls.lstFacturaNoAsignadas.FindAll(Function(f) f.v_Seleccionada).Count
            End If

            ' Example: 3 volume units against a 12-unit vehicle is 25%, and 5 ticked out of 20
            ' loaded is 25%. With no vehicle or a zero capacity the share shows 0%; shares are
            ' rounded to 2 decimals.
            Dim volumenTotalVehiculo As Decimal = 0
            Dim pesoTotalVehiculo As Decimal = 0
            Dim cantidadVisitasTotal As Decimal = 0

            Dim vehiculo As vehiculo = New vehiculo()
            vehiculo = DirectCast(Me.cbxVehiculo.SelectedItem, vehiculo)
            volumenTotalVehiculo = If(vehiculo IsNot Nothing, vehiculo.vAdicVolumen, 0)
            pesoTotalVehiculo = If(vehiculo IsNot Nothing, vehiculo.vAdicPeso, 0)

            If pertenece.ToUpper = "VNL" Then
                cantidadVisitasTotal = Cls.lstRemitos.Count
            ElseIf pertenece.ToUpper = "FACTURA" Then
                cantidadVisitasTotal = Cls.lstFacturaNoAsignadas.Count
            End If

            '------Se ponen los valores----------
            Me.lblInfoTotalVolumen.Text = $"{volumenTotal} ({If(volumenTotalVehiculo <> 0, Math.Round((volumenTotal * 100) / volumenTotalVehiculo, 2), 0)}%)"
            Me.lblInfoTotalPeso.Text = $"{pesoTotal}Kg ({If(pesoTotalVehiculo <> 0, Math.Round((pesoTotal * 100) / pesoTotalVehiculo, 2), 0)}%)"
            Me.lblInfoTotalVisitas.Text = $"{cantidadComp} ({If(cantidadVisitasTotal <> 0, Math.Round((cantidadComp * 100) / cantidadVisitasTotal, 2), 0)}%)"
        Else
            'Si esta vacio se ponen en 0 los valores
            Me.lblInfoTotalPeso.Text = "0"
            Me.lblInfoTotalVolumen.Text = "0"
            Me.lblInfoTotalVisitas.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Runs after a successful save. A sheet that was new keeps the form open for another: the
    ''' invoice list is emptied, the documents are reloaded, and the grid and map are rebuilt. The
    ''' form closes if no rows remain; otherwise the sheet is set up as new and the number fields
    ''' are refilled as in the new-sheet constructor. A sheet that was edited closes the form.
    ''' </summary>
    Private Sub ReiniciarHojaRuta()
        If Cls.HojaDeRuta.EstadoFila = "N" Then
            Cls.lstFacturaNoAsignadas = New List(Of factura)
            Me.Buscar()
            Me.Refrescar(False, True)

            'Si ya no quedan items se sale de la vista
            If dgvComprobantes.RowCount = 0 Then
                Me.Close()
            End If
            Cls.HojaDeRuta = Nothing
            Cls.HojaDeRuta.EstadoFila = "N"

            Me.txtNumero.Text = FuncUtiles.CerosAIzq(Cls.HojaDeRuta.ReturnLastNro(), 8, "0", True)
            Me.lblSucNro.Text = FuncUtiles.CerosAIzq(ClsVariablesSesion.Instancia.Sucursal.nro, 4, 0, True)
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows the lines of the current row's document in a FrmGrillaConBuscador dialog. Each line's
    ''' weight is the product's weight value times the quantity, so 2.5 per unit and 4 units give
    ''' 10.
    ''' </summary>
    Private Sub btnVerDetalle_Click(sender As Object, e As EventArgs) Handles btnVerDetalle.Click
        If Me.dgvComprobantes.CurrentRow IsNot Nothing Then
            If pertenece.ToUpper = "VNL" Then
                Cls.Remito = DirectCast(dgvComprobantes.CurrentRow.DataBoundItem, remito)
                Dim detalle = Cls.Remito.lst_RemitoLinea.Select(Function(rl) New With {rl.cantidad, rl.cod_bar,
                                                                                        rl.descripcion,
                                                                                        .Peso = rl.Producto.vPropiedadProductoPesoValor * rl.cantidad, rl}).ToList
                Dim frmGrilla As New FrmGrillaConBuscador(detalle, "Detalle Líneas Comprobante", False, False)
                ClsEstilo.AplicarEstilo(frmGrilla, ClsVariablesSesion.Instancia)
                frmGrilla.ShowDialog()
            ElseIf pertenece.ToUpper = "FACTURA" Then
                Cls.FacturaNC = DirectCast(dgvComprobantes.CurrentRow.DataBoundItem, factura)
                Dim detalle = Cls.Factura.lst_FacturaLinea.Select(Function(fl) New With {fl.cantidad, fl.cod_bar,
                                                                                        fl.descripcion,
                                                                                        .Peso = fl.Producto.vPropiedadProductoPesoValor * fl.cantidad, fl}).ToList
                Dim frmGrilla As New FrmGrillaConBuscador(detalle, "Detalle Líneas Comprobante", False, False)
                ClsEstilo.AplicarEstilo(frmGrilla, ClsVariablesSesion.Instancia)
                frmGrilla.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The detail entry is enabled only when the grid has a current row.
    ''' </summary>
    Private Sub cmsRemitos_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsComprobantes.Opening
        If Me.dgvComprobantes.CurrentRow IsNot Nothing Then
            btnVerDetalle.Enabled = True
        Else
            btnVerDetalle.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Clears every tick and order in whichever list has ticked documents, checking delivery notes
    ''' first, then rebuilds the grid and map. It needs a current row to do anything.
    ''' </summary>
    Private Sub btnReiniciarHoja_Click(sender As Object, e As EventArgs) Handles btnReiniciarHR.Click
        If Me.dgvComprobantes.CurrentRow IsNot Nothing AndAlso Me.dgvComprobantes.CurrentRow.DataBoundItem IsNot Nothing Then
            If Cls.lstRemitos.Any AndAlso Cls.lstRemitos.Exists(Function(r) r.v_Seleccionada) Then
                For Each r As remito In Cls.lstRemitos
                    r.v_Seleccionada = False
                    r.vAdicOrdenVisita = 0
                Next

                Me.Refrescar(False, True)
            ElseIf Cls.lstFacturaNoAsignadas.Any AndAlso Cls.lstFacturaNoAsignadas.Exists(Function(x) x.v_Seleccionada) Then
                For Each f As factura In Cls.lstFacturaNoAsignadas
                    f.v_Seleccionada = False
                    f.vAdicOrdenVisita = 0
                Next

                Me.Refrescar(False, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Auto-order: every order in the mode's list is zeroed, then Cls.OrdenarPorPuntoMasCercano
    ''' gets the branch coordinates and the ticked documents. If none are ticked it gets the whole
    ''' list, which is then all ticked. Delivery notes go in the third argument and invoices in the
    ''' fourth, the other being Nothing.
    ''' </summary>
    Private Sub btnReordenarHR_Click(sender As Object, e As EventArgs) Handles btnReordenarHR.Click
        If Me.dgvComprobantes.CurrentRow IsNot Nothing AndAlso Me.dgvComprobantes.CurrentRow.DataBoundItem IsNot Nothing Then
            If pertenece.ToUpper = "VNL" Then
                If Cls.lstRemitos.Any Then
                    For Each r As remito In Cls.lstRemitos
                        r.vAdicOrdenVisita = 0
                    Next

                    If Cls.lstRemitos.Exists(Function(x) x.v_Seleccionada) Then
                        Cls.OrdenarPorPuntoMasCercano(ClsVariablesSesion.Instancia.Sucursal.latitud, ClsVariablesSesion.Instancia.Sucursal.longitud, Cls.lstRemitos.FindAll(Function(x) x.v_Seleccionada), Nothing)
                    Else
                        Cls.OrdenarPorPuntoMasCercano(ClsVariablesSesion.Instancia.Sucursal.latitud, ClsVariablesSesion.Instancia.Sucursal.longitud, Cls.lstRemitos, Nothing)

                        For Each r As remito In Cls.lstRemitos
                            r.v_Seleccionada = True
                        Next
                    End If

                    ' Redraws the markers and the route from the orders the list holds after the
                    ' call.
                    Me.Refrescar(True, False)
                End If
            ElseIf pertenece.ToUpper = "FACTURA" AndAlso Cls.lstFacturaNoAsignadas.Any Then
                For Each f As factura In Cls.lstFacturaNoAsignadas
                    f.vAdicOrdenVisita = 0
                Next

                If Cls.lstFacturaNoAsignadas.Exists(Function(x) x.v_Seleccionada) Then
                    Cls.OrdenarPorPuntoMasCercano(ClsVariablesSesion.Instancia.Sucursal.latitud, ClsVariablesSesion.Instancia.Sucursal.longitud, Nothing, Cls.lstFacturaNoAsignadas.FindAll(Function(x) x.v_Seleccionada))
                Else
                    Cls.OrdenarPorPuntoMasCercano(ClsVariablesSesion.Instancia.Sucursal.latitud, ClsVariablesSesion.Instancia.Sucursal.longitud, Nothing, Cls.lstFacturaNoAsignadas)

                    For Each f As factura In Cls.lstFacturaNoAsignadas
                        f.v_Seleccionada = True
                    Next
                End If

                Me.Refrescar(True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a location marker for one stop with its tooltip always shown, makes it Destino and
    ''' centres the map on it. The MouseMove handler is detached; callers re-subscribe it through
    ''' myMap_OnMarkerClick with isDrag set only around that call.
    ''' </summary>
    Private Sub UbicarPunto(Descripcion As String, latlng As GMap.NET.PointLatLng)
        Me.Destino = New GMap.NET.WindowsForms.Markers.GMarkerGoogle(latlng, My.Resources.Resources.localizacion)
        MarkerOverlay.Markers.Add(Destino)

        Me.Destino.Position = latlng
        Me.Destino.ToolTipMode = GMap.NET.WindowsForms.MarkerTooltipMode.Always
        Me.Destino.ToolTipText = Descripcion

        myMap.Position = latlng
        RemoveHandler Me.myMap.MouseMove, AddressOf Me.myMap_MouseMove
    End Sub

    ''' <summary>
    ''' Rebuilds the route line: the branch first, then each ticked document's destination in
    ''' ascending visit order. Unticked documents hold order 0, so they sort before the ticked ones;
    ''' for them, a point with equal coordinates is taken out of Puntos if it is there.
    ''' </summary>
    Private Sub TrazarRuta()
        Me.Puntos.Clear()
        Me.Ruta.Clear()

        Dim latlng As New GMap.NET.PointLatLng()
        latlng = latLngSucursal
        Me.Puntos.Add(latlng)

        Dim latitud As Double
        Dim longitud As Double

        If pertenece.ToUpper = "VNL" Then
            For Each remito As remito In Cls.lstRemitos.OrderBy(Function(x) x.vAdicOrdenVisita)
                If remito.cliente_sucursal_id > 0 Then
                    latitud = remito.ClienteSucursal.punto.latitud
                    longitud = remito.ClienteSucursal.punto.longitud
                ElseIf remito.sucursal_destino_id > 0 Then
                    latitud = remito.Sucursal_destino.latitud
                    longitud = remito.Sucursal_destino.longitud
                End If

                If remito.v_Seleccionada Then
                    Me.Puntos.Add(New GMap.NET.PointLatLng(latitud, longitud))
                Else
                    If Me.Puntos.Contains(New GMap.NET.PointLatLng(latitud, longitud)) Then
                        Me.Puntos.Remove(New GMap.NET.PointLatLng(latitud, longitud))
                    End If
                End If
            Next
        ElseIf pertenece.ToUpper = "FACTURA" Then
            For Each factura As factura In Cls.lstFacturaNoAsignadas.OrderBy(Function(x) x.vAdicOrdenVisita)
                If factura.cliente_sucursal_id > 0 Then
                    latitud = factura.ClienteSucursal.punto.latitud
                    longitud = factura.ClienteSucursal.punto.longitud
                End If

                If factura.v_Seleccionada Then
                    Me.Puntos.Add(New GMap.NET.PointLatLng(latitud, longitud))
                Else
                    If Me.Puntos.Contains(New GMap.NET.PointLatLng(latitud, longitud)) Then
                        Me.Puntos.Remove(New GMap.NET.PointLatLng(latitud, longitud))
                    End If
                End If
            Next
        End If

        ' A new GMapRoute is built on each call; Ruta was cleared at the top, so it holds only
        ' this one.
        Dim R As GMap.NET.WindowsForms.GMapRoute = New GMap.NET.WindowsForms.GMapRoute(Puntos, "Ruta")
        Me.Ruta.Routes.Add(R)
        If Not Me.myMap.Overlays.Contains(Me.Ruta) Then Me.myMap.Overlays.Add(Me.Ruta)

        ' Raising and then lowering Zoom leaves the level unchanged, and the round trip through a
        ' zoom change gets the new route repainted.
        Me.myMap.Zoom = Me.myMap.Zoom + 1
        Me.myMap.Zoom = Me.myMap.Zoom - 1

    End Sub


    ''' <summary>
    ''' Works only while isDrag is True: it converts the pointer's pixel position to latitude and
    ''' longitude, moves Destino there and updates the marker's screen position. Because the shown
    ''' callers set isDrag back to False right after their call, it returns at the first check.
    ''' </summary>
    Private Sub myMap_MouseMove(sender As Object, e As MouseEventArgs) Handles myMap.MouseMove
        If Not isDrag Then Exit Sub

        ' Passes the event on to the form's own OnMouseMove.
        MyBase.OnMouseMove(e)

        Dim lat As Double = 0
        Dim lng As Double = 0

        lat = myMap.FromLocalToLatLng(e.X, e.Y).Lat
        lng = myMap.FromLocalToLatLng(e.X, e.Y).Lng
        Me.Destino.Position = New GMap.NET.PointLatLng(lat, lng)

        myMap.UpdateMarkerLocalPosition(Destino)
    End Sub

    ''' <summary>
    ''' Called by the map on a marker click, and by this form with Nothing arguments. It subscribes
    ''' myMap_MouseMove while isDrag is True and unsubscribes it otherwise, so a real marker click,
    ''' with isDrag False, detaches it.
    ''' </summary>
    Private Sub myMap_OnMarkerClick(item As GMap.NET.WindowsForms.GMapMarker, e As MouseEventArgs) Handles myMap.OnMarkerClick
        If isDrag Then
            AddHandler Me.myMap.MouseMove, AddressOf Me.myMap_MouseMove
        Else
            RemoveHandler Me.myMap.MouseMove, AddressOf Me.myMap_MouseMove
        End If
    End Sub
End Class
