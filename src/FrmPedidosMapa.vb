' Lets the user search orders and visits over a date range, group them by seller, by zone or by
' both, and inspect them on a Google map with zone polygons. A search loads every order into
' lstPedido, and CargarLstVendedorZona groups them into VendedorZonaAux rows for the upper grid.
' Checking a row copies its orders into the lower grid and redraws the map markers. The grids, the
' map layers and the selected row and order are shared form state, so each handler rebuilds the
' lists first, then the grids, then the map. A timer blinks the marker of the order selected in
' the lower grid, and context-menu actions write a new location for the order's client branch to
' the database inside a transaction.
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips

Imports modEntities
Imports modEntities.ClsVariablesSesion
Imports modEstilos.ClsEstilo
Imports modFunciones.FuncUtiles
Imports modImagenes
Imports System.Linq.Enumerable

Public Class FrmPedidosMapa

    ''' <summary>
    ''' Every order and visit returned by the last search, for all sellers. Both the grouped rows
    ''' and the gray-row lookup in PintarZonasAsignadas read from it.
    ''' </summary>
    Private lstPedido As List(Of pedido)
    ''' <summary>
    ''' Rows of the upper grid. CargarLstVendedorZona rebuilds them whenever the search or the
    ''' grouping filter changes.
    ''' </summary>
    Private lstVendedorZona As List(Of VendedorZonaAux)
    ''' <summary>
    ''' Orders shown in the lower grid, built from the orders of the checked upper-grid rows.
    ''' CargarPuntosAlMapa draws its markers from this list.
    ''' </summary>
    Private lstPedidosEnGrilla As List(Of pedido)
    ''' <summary>
    ''' All zones sorted by name. Their vSeleccionada flag is set from the color checkbox of the
    ''' upper grid and decides which polygons CargarPoligonosZonasAlMapa draws.
    ''' </summary>
    Private lstZonasEnGrilla As List(Of zona)
    Private bgsVendedorZona As BindingSource
    Private bgsPedidos As BindingSource
    Private bgsClientes As BindingSource

    ''' <summary>
    ''' Upper-grid row last clicked or selected. It starts as an empty instance, so handlers can
    ''' read its properties before any row exists.
    ''' </summary>
    Private vendedorZonaSelec As VendedorZonaAux
    ''' <summary>
    ''' Order of the current lower-grid row. The timer blinks its marker, and the location actions
    ''' change its client branch.
    ''' </summary>
    Private pedidoSeleccionado As pedido

    ''' <summary>
    ''' Markers for orders, visits and client addresses, cleared and refilled by CargarPuntosAlMapa.
    ''' </summary>
    Private capaPuntos As GMapOverlay
    ''' <summary>
    ''' Zone polygons, cleared and refilled by CargarPoligonosZonasAlMapa.
    ''' </summary>
    Private capaPoligonos As GMapOverlay

    ''' <summary>
    ''' Default text colors of the upper grid, captured on load. PintarGrilla puts them back on rows
    ''' whose zone is not marked as removed.
    ''' </summary>
    Private colBack As Color
    Private colSelBack As Color
    Private fntBaja As Font
    Private fntNormal As Font
    Private fntSubrayada As Font
    Private ttMyMap As ToolTip
    ''' <summary>
    ''' Grouping options. The combo box lists these strings, FILTRO_SELECCIONADO holds the chosen
    ''' one, and every Select Case below compares against them by value.
    ''' </summary>
    Private POR_VENDEDORES As String = "Por Vendedores"
    Private POR_ZONAS As String = "Por Zonas"
    Private POR_VENDEDORES_Y_ZONAS As String = "Por Vendedores y Zonas"
    Private FILTRO_SELECCIONADO As String = POR_VENDEDORES

    ''' <summary>
    ''' Marker currently blinking; its Tag is the pedido it belongs to. It stays set between ticks,
    ''' so a removed marker can be put back.
    ''' </summary>
    Private gMarkerSel As Markers.GMarkerGoogle
    ''' <summary>
    ''' Counts how many times the blinking marker has been put back since the last selection change.
    ''' The timer stops when it reaches 5.
    ''' </summary>
    Private FLAG_TIMER As Object = 0
    ''' <summary>
    ''' Built in the field initializer, so Instancia.Sucursal must already be loaded when the form
    ''' is constructed. The map returns to this point when there are no markers.
    ''' </summary>
    Dim PuntoDefecto As New PointLatLng(Instancia.Sucursal.latitud, Instancia.Sucursal.longitud)

    Protected Friend Property listaClienteSucursal As List(Of cliente_sucursal)

    ''' <summary>
    ''' One upper-grid row: a seller, a zone or both, depending on the grouping, plus the orders
    ''' from lstPedido that fall under that key. Counts and client lists are derived from those
    ''' orders, and several are computed on first read and then cached, so lstPedido must be
    ''' assigned before they are read.
    ''' </summary>
    Private Class VendedorZonaAux
        Public Property Vendedor As usuario
        Public Property Zona As zona

        Public ReadOnly Property vVendedor As String
            Get
                ' Distinct seller names over this row's orders, in order of first appearance. For
                ' example, orders by sellers A, B, A give "A, B". In the per-zone grouping this
                ' lists every seller who took orders in the zone.
                Return String.Join(", ", (From p In lstPedido
                                          Group By p.vendedor_id Into Group
                                          Select Group.First.v_VendedorAyN).ToList)
            End Get
        End Property
        Public ReadOnly Property vZona As String
            Get
                ' Works like vVendedor but for the zones of the orders' client branches, so a
                ' per-seller row lists each zone the seller took orders in.
                Return String.Join(", ", (From p In lstPedido
                                          Group By p.ClienteSucursal.zona_id Into Group
                                          Select Group.First.ClienteSucursal.Zona.nombre).ToList)
            End Get
        End Property
        Private _lstPedido As List(Of pedido)
        ''' <summary>
        ''' Never returns Nothing. Reading it on an empty row creates and keeps an empty list, which
        ''' the count and client properties rely on.
        ''' </summary>
        Public Property lstPedido As List(Of pedido)
            Get
                If _lstPedido Is Nothing Then
                    _lstPedido = New List(Of pedido)
                End If
                Return _lstPedido
            End Get
            Set(value As List(Of pedido))
                _lstPedido = value
            End Set
        End Property
        Private _vCantPconGPS As Integer
        ''' <summary>
        ''' Orders that have at least one line and a GPS point. The value is cached once it is
        ''' nonzero; while it is zero, the list is scanned again on each read.
        ''' </summary>
        Public ReadOnly Property vCantPconGPS As Integer
            Get
                If _vCantPconGPS = 0 Then
                    _vCantPconGPS = lstPedido.FindAll(Function(x) x.lst_Pedido_linea.Count > 0 AndAlso x.tienePunto).Count
                End If
                Return _vCantPconGPS
            End Get
        End Property
        Private _vCantPsinGPS As Integer
        ''' <summary>
        ''' Orders with lines but no GPS point, cached the same way as vCantPconGPS.
        ''' </summary>
        Public ReadOnly Property vCantPsinGPS As Integer
            Get
                If _vCantPsinGPS = 0 Then
                    _vCantPsinGPS = lstPedido.FindAll(Function(x) x.lst_Pedido_linea.Count > 0 AndAlso Not x.tienePunto).Count
                End If
                Return _vCantPsinGPS
            End Get
        End Property
        Private _vCantVconGPS As Integer
        ''' <summary>
        ''' Visits, meaning orders with no lines, that have a GPS point, cached the same way as
        ''' vCantPconGPS.
        ''' </summary>
        Public ReadOnly Property vCantVconGPS As Integer
            Get
                If _vCantVconGPS = 0 Then
                    _vCantVconGPS = lstPedido.FindAll(Function(x) x.lst_Pedido_linea.Count = 0 AndAlso x.tienePunto).Count
                End If
                Return _vCantVconGPS
            End Get
        End Property
        Private _vCantVsinGPS As Integer
        ''' <summary>
        ''' Visits without a GPS point, cached the same way as vCantPconGPS.
        ''' </summary>
        Public ReadOnly Property vCantVsinGPS As Integer
            Get
                If _vCantVsinGPS = 0 Then
                    _vCantVsinGPS = lstPedido.FindAll(Function(x) x.lst_Pedido_linea.Count = 0 AndAlso Not x.tienePunto).Count
                End If
                Return _vCantVsinGPS
            End Get
        End Property
        ''' <summary>
        ''' vCheck is flipped from the grid's check column and decides whether the row's orders are
        ''' in the lower grid. vCheckColorZona decides whether its zones are drawn as polygons.
        ''' </summary>
        Property vCheck As Boolean
        Property vCheckColorZona As Boolean
        ''' <summary>
        ''' Color of the row's own zone. Rows without a zone, as in the per-seller grouping, fall
        ''' back to the first zone of their orders by name, and to an empty string when there are no
        ''' orders. PintarGrilla skips rows where this is empty.
        ''' </summary>
        Public ReadOnly Property vZonaHtmlColor As String
            Get
                Dim colorHtml As String
                If Not Zona Is Nothing AndAlso Zona.id > 0 Then
                    colorHtml = Zona.HtmlColor
                ElseIf Not lstZona Is Nothing AndAlso lstZona.Count > 0 Then
                    colorHtml = lstZona.First.HtmlColor
                Else
                    colorHtml = ""
                End If
                Return colorHtml
            End Get
        End Property
        ''' <summary>
        ''' Makes the same choice as vZonaHtmlColor but returns the zone's color field. PintarGrilla
        ''' prefixes it with "#" for the row background.
        ''' </summary>
        Public ReadOnly Property vColor As String
            Get
                Dim colorHtml As String
                If Not Zona Is Nothing AndAlso Zona.id > 0 Then
                    colorHtml = Zona.color
                ElseIf Not lstZona Is Nothing AndAlso lstZona.Count > 0 Then
                    colorHtml = lstZona.First.color
                Else
                    colorHtml = ""
                End If
                Return colorHtml
            End Get
        End Property
        ''' <summary>
        ''' Removal flag of the row's zone. Without a zone it falls back to the seller's first
        ''' assigned zone, not to the order zones. A seller with no assigned zones counts as removed
        ''' (True).
        ''' </summary>
        Public ReadOnly Property vEsBajaZona As Boolean
            Get
                Dim baja As Boolean
                If Not Zona Is Nothing AndAlso Zona.id > 0 Then
                    baja = Zona.vEsBaja
                ElseIf Not Vendedor.lst_Zona Is Nothing AndAlso Vendedor.lst_Zona.Count > 0 Then
                    baja = Vendedor.lst_Zona.First.vEsBaja
                Else
                    baja = True
                End If
                Return baja
            End Get
        End Property
        ''' <summary>
        ''' Distinct zones of the orders' client branches, sorted by name and recomputed on every
        ''' read.
        ''' </summary>
        Public ReadOnly Property lstZona As List(Of zona)
            Get
                Return (From p In lstPedido
                        Group By p.ClienteSucursal.zona_id Into Group
                        Select Group.First.ClienteSucursal.Zona
                        Order By Zona.nombre).ToList

            End Get
        End Property

        ''' <summary>
        ''' Distinct client branches from this row's orders taken by its own seller, sorted by
        ''' branch name. Vendedor must be set.
        ''' </summary>
        Public ReadOnly Property lstClientesPedido As List(Of cliente_sucursal)
            Get
                Return (From p In lstPedido
                        Where p.vendedor_id = Vendedor.id
                        Group By p.ClienteSucursal.id Into Group
                        Select Group.First.ClienteSucursal
                        Order By ClienteSucursal.nombre).ToList

            End Get
        End Property
        Private _lstClientesAVisitar As List(Of cliente_sucursal)
        ''' <summary>
        ''' Built on first read from each zone in lstZona. The list returned for the first zone
        ''' becomes the cache, and the clients of the other zones are appended to it. It stays
        ''' Nothing when the row has no orders, which btnClientAVisitar_Click checks.
        ''' </summary>
        Public ReadOnly Property lstClientesAVisitar As List(Of cliente_sucursal)
            Get
                If _lstClientesAVisitar Is Nothing Then
                    For Each z As zona In lstZona
                        If _lstClientesAVisitar Is Nothing Then
                            _lstClientesAVisitar = z.lstClienteSucursalTodos
                        Else
                            _lstClientesAVisitar.AddRange(z.lstClienteSucursalTodos)
                        End If
                    Next
                End If
                Return _lstClientesAVisitar
            End Get
        End Property
        Private _lstClientesAVisitarActivos As List(Of cliente_sucursal)
        ''' <summary>
        ''' Built the same way as lstClientesAVisitar, but from each zone's lstClienteSucursal
        ''' instead of lstClienteSucursalTodos.
        ''' </summary>
        Public ReadOnly Property lstClientesAVisitarActivos As List(Of cliente_sucursal)
            Get
                If _lstClientesAVisitarActivos Is Nothing Then
                    For Each z As zona In lstZona
                        If _lstClientesAVisitarActivos Is Nothing Then
                            _lstClientesAVisitarActivos = z.lstClienteSucursal
                        Else
                            _lstClientesAVisitarActivos.AddRange(z.lstClienteSucursal)
                        End If
                    Next
                End If
                Return _lstClientesAVisitarActivos
            End Get
        End Property
        Private _lstClientesVisitados As List(Of cliente_sucursal)
        ''' <summary>
        ''' Client branches of the orders whose zone is among the zones assigned to that order's
        ''' seller, kept in order sequence with repeats. It stays Nothing until such an order is
        ''' found. Both branches of the loop apply the same test and differ only in creating the
        ''' list.
        ''' </summary>
        Public ReadOnly Property lstClientesVisitados As List(Of cliente_sucursal)
            Get
                If _lstClientesVisitados Is Nothing Then
                    For Each ped As pedido In lstPedido
                        If _lstClientesVisitados Is Nothing Then
                            If ped.Vendedor.lst_Zona.Exists(Function(x) x.id = ped.ClienteSucursal.zona_id) Then
                                _lstClientesVisitados = New List(Of cliente_sucursal)
                                _lstClientesVisitados.Add(ped.ClienteSucursal)
                            End If

                        Else
                            If ped.Vendedor.lst_Zona.Exists(Function(x) x.id = ped.ClienteSucursal.zona_id) Then
                                _lstClientesVisitados.Add(ped.ClienteSucursal)
                            End If
                        End If
                    Next
                End If
                Return _lstClientesVisitados
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Styles the form and sets the default range to yesterday through today. It then binds empty
    ''' lists to both grids, fills the grouping combo box and creates the map layers.
    ''' </summary>
    Private Sub FrmMapaPuntos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AplicarEstilo(Me, Instancia)

        colBack = dgvVendedorZona.DefaultCellStyle.ForeColor
        colSelBack = dgvVendedorZona.DefaultCellStyle.SelectionForeColor

        vendedorZonaSelec = New VendedorZonaAux
        pedidoSeleccionado = New pedido
        gMarkerSel = Nothing

        dtpDesde.Value = Instancia.FechaHoy.AddDays(-1)
        dtpHasta.Value = Instancia.FechaHoy

        bgsVendedorZona = New BindingSource
        lstVendedorZona = New List(Of VendedorZonaAux)
        ' Bound through a SortList wrapper, as every later rebind of this grid is.
        bgsVendedorZona.DataSource = New SortList(Of VendedorZonaAux)(lstVendedorZona)
        dgvVendedorZona.DataSource = bgsVendedorZona

        lstZonasEnGrilla = New List(Of zona)()
        ' Replaces the list created on the line above with every zone sorted by name. All polygon
        ' flags are read and written on this list.
        lstZonasEnGrilla = (From z In ClsEnumerados.Instancia.lstZonaTodas Select z Order By z.nombre).ToList

        bgsPedidos = New BindingSource
        lstPedidosEnGrilla = New List(Of pedido)
        bgsPedidos.DataSource = New SortList(Of pedido)(lstPedidosEnGrilla)
        dgvPedidosZonasVarias.DataSource = bgsPedidos
        ' ComboBox para definir la grilla
        Dim lstfiltros As New List(Of String)
        lstfiltros.Add(POR_VENDEDORES)
        lstfiltros.Add(POR_ZONAS)
        lstfiltros.Add(POR_VENDEDORES_Y_ZONAS)
        ' Assigning the data source can raise SelectedValueChanged at once. Its handler reads
        ' bgsPedidos, lstZonasEnGrilla and vendedorZonaSelec, all built above. It finds capaPuntos
        ' and capaPoligonos still Nothing, which its guards skip.
        cbxVendedorZona.DataSource = lstfiltros

        ' Creando un ToolTip
        ttMyMap = New ToolTip()

        capaPoligonos = New GMapOverlay("Polygons")
        capaPuntos = New GMapOverlay("Markers")

        ' Google tiles with left-button drag, starting centred on the branch point.
        With myMap
            .MapProvider = GoogleMapProvider.Instance
            .DragButton = Windows.Forms.MouseButtons.Left
            .Overlays.Add(capaPuntos)
            .Overlays.Add(capaPoligonos)
            .Position = PuntoDefecto
        End With
        ' For the E4 project configuration, the GPS count columns are hidden and the entry/exit
        ' column is shown.
        If Instancia.cfg.proyecto = modEntities.cfg_Configuracion.cfg_proyecto.E4 Then
            VendedorPedidosConGPSCol.Visible = False
            VendedorPedidosSinGPSCol.Visible = False
            colIngresoEgreso.Visible = True
        End If
        bgsClientes = New BindingSource
        gbxInfoVisitas.Visible = False
    End Sub

    ''' <summary>
    ''' Turns an HTML color into a Color with alpha 50, used for polygon fill and marker pins.
    ''' Example "#FF8000": the "#" is removed, then "FF" gives red 255, "80" gives green 128 and
    ''' "00" gives blue 0, each read by Val as a hex literal.
    ''' </summary>
    Private Function ConvertToRbg(ByVal HexColor As String) As Color
        Dim rtn As Color
        'turn the hexadecimal value into RGB
        HexColor = Replace(HexColor, "#", "")
        Dim red As String = Val("&H" & Mid(HexColor, 1, 2))
        Dim green As String = Val("&H" & Mid(HexColor, 3, 2))
        Dim blue As String = Val("&H" & Mid(HexColor, 5, 2))
        rtn = Color.FromArgb(50, CInt(red), CInt(green), CInt(blue))

        Return rtn
    End Function

    ''' <summary>
    ''' Rebinds the upper grid to lstVendedorZona, sorted by seller names or, for the per-zone
    ''' grouping, by zone names. It also empties the lower grid, whose orders belonged to the
    ''' previous rows. The rebind raises DataBindingComplete, which repaints the rows and redraws
    ''' the polygons.
    ''' </summary>
    Private Sub CargarDgvVendedorZona()
        bgsVendedorZona = New BindingSource
        Select Case FILTRO_SELECCIONADO
            Case POR_VENDEDORES
                bgsVendedorZona.DataSource = New SortList(Of VendedorZonaAux)(
                                                    (From x In lstVendedorZona
                                                        Order By x.vVendedor
                                                     ).ToList
                                                )
            Case POR_ZONAS
                bgsVendedorZona.DataSource = New SortList(Of VendedorZonaAux)(
                                                    (From x In lstVendedorZona
                                                        Order By x.vZona
                                                     ).ToList
                                                )
            Case POR_VENDEDORES_Y_ZONAS
                bgsVendedorZona.DataSource = New SortList(Of VendedorZonaAux)(
                                                    (From x In lstVendedorZona
                                                        Order By x.vVendedor
                                                     ).ToList
                                                )

        End Select
        dgvVendedorZona.DataSource = bgsVendedorZona

        lstPedidosEnGrilla = New List(Of pedido)()
        bgsPedidos.DataSource = lstPedidosEnGrilla
        dgvPedidosZonasVarias.DataSource = bgsPedidos
    End Sub
    ''' <summary>
    ''' Adds or removes the current row's orders in the lower grid, according to the row's new check
    ''' state. When checked, its orders are appended. When unchecked, only orders that don't match
    ''' the row's key are kept, where the key is the seller id, the zone id or both, depending on
    ''' the grouping. Call it right after vCheck is flipped.
    ''' </summary>
    Private Sub CargarDgvPedidos()
        If vendedorZonaSelec.vCheck Then
            lstPedidosEnGrilla.AddRange(vendedorZonaSelec.lstPedido)
        Else
            Select Case FILTRO_SELECCIONADO
                Case POR_VENDEDORES
                    lstPedidosEnGrilla = lstPedidosEnGrilla.FindAll(Function(x) x.vendedor_id <> vendedorZonaSelec.Vendedor.id)
                Case POR_ZONAS
                    ' In the per-zone grouping Vendedor is Nothing, so the key is the zone alone.
                    lstPedidosEnGrilla = lstPedidosEnGrilla.FindAll(Function(x) x.ClienteSucursal.zona_id <> vendedorZonaSelec.Zona.id)
                Case POR_VENDEDORES_Y_ZONAS
                    lstPedidosEnGrilla = lstPedidosEnGrilla.FindAll(Function(x) Not (x.vendedor_id = vendedorZonaSelec.Vendedor.id AndAlso x.ClienteSucursal.zona_id = vendedorZonaSelec.Zona.id))
            End Select
            If lstPedidosEnGrilla Is Nothing Then
                lstPedidosEnGrilla = New List(Of pedido)()
            End If
        End If
        ' Sorts by the seller's user name, so every order needs its Vendedor loaded.
        lstPedidosEnGrilla = (From x In lstPedidosEnGrilla
                              Order By x.Vendedor.usuario).ToList
        bgsPedidos.DataSource = New SortList(Of pedido)(lstPedidosEnGrilla)
        dgvPedidosZonasVarias.DataSource = bgsPedidos
        ' Runs after the rebind, so the gray background it sets is applied after the entry/exit
        ' colors painted on DataBindingComplete.
        PintarZonasAsignadas()
    End Sub

    ''' <summary>
    ''' Reached only for a single day with one checked seller row; see the CellClick handler. It
    ''' points vendedorZonaSelec at the checked row. Then, for each zone of that row's orders, it
    ''' gathers visit-frequency entries and counts the preseller entries whose flag for the weekday
    ''' of dtpDesde is set.
    ''' </summary>
    Private Sub CargarCantClientesVisit()
        Dim cnt As Integer = 0
        gbxInfoVisitas.Visible = True

        For Each dgv As DataGridViewRow In dgvVendedorZona.Rows
            Dim fila As New VendedorZonaAux
            fila = dgv.DataBoundItem
            ' When several rows are checked, the last one in grid order wins.
            If fila.vCheck Then
                vendedorZonaSelec = fila
            End If
        Next

        For Each zona As zona In vendedorZonaSelec.lstZona

            Dim lstFrecuencia As New List(Of modEntities.npJsonFrecuenciaVisita.FrecuenciaVisitas)
            ' When at least one active client of the zone has its own frequencies, each client
            ' contributes its own entries or, lacking them, the zone's. Otherwise the zone's
            ' entries are taken once. Example: client C1 with one Monday entry and client C2 with
            ' none, in a zone with one Monday entry, both of type PREVENTISTA: on a Monday, cnt
            ' reaches 2.
            If zona.lstClienteSucursal.Exists(Function(c) c.vListaFrecuenciaVisita.lstFrecuenciaVisitas.Count > 0) Then
                For Each cliente In zona.lstClienteSucursal
                    If cliente.vListaFrecuenciaVisita.lstFrecuenciaVisitas.Count > 0 Then
                        lstFrecuencia.AddRange(cliente.vListaFrecuenciaVisita.lstFrecuenciaVisitas())
                    Else
                        lstFrecuencia.AddRange(zona.vListaFrecuenciaVisita.lstFrecuenciaVisitas)
                    End If
                Next
            Else
                If zona.vListaFrecuenciaVisita.lstFrecuenciaVisitas.Count > 0 Then
                    lstFrecuencia.AddRange(zona.vListaFrecuenciaVisita.lstFrecuenciaVisitas)
                End If
            End If

            For Each frec In lstFrecuencia
                ' Only entries whose tipo contains "PREVENTISTA", compared in upper case, are
                ' counted.
                If frec.tipo.ToUpper.Contains("PREVENTISTA") Then
                    ' The weekday name comes from the current culture and is matched against
                    ' lowercase Spanish names with accents. Sunday, and names in any other
                    ' language, fall to Case Else and add nothing.
                    Dim day As String = dtpDesde.Value.ToString("dddd")
                    Select Case day
                        Case "lunes"
                            If frec.lunes Then cnt += 1
                        Case "martes"
                            If frec.martes Then cnt += 1
                        Case "miércoles"
                            If frec.miercoles Then cnt += 1
                        Case "jueves"
                            If frec.jueves Then cnt += 1
                        Case "viernes"
                            If frec.viernes Then cnt += 1
                        Case "sábado"
                            If frec.sabado Then cnt += 1
                        Case Else
                    End Select
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Redraws the polygon layer from every zone flagged vSeleccionada that has at least one
    ''' vertex. The fill is the zone color at alpha 50 and the outline is opaque. The map is then
    ''' centred on the first vertex of the first polygon.
    ''' </summary>
    Private Sub CargarPoligonosZonasAlMapa()

        Dim path As GMapPolygon
        Dim lstMarkers As List(Of GMapMarker)
        Dim markerGMap As Markers.GMarkerGoogle
        If Not capaPoligonos Is Nothing Then
            capaPoligonos.Clear()

            For Each zona In lstZonasEnGrilla.FindAll(Function(x) x.vSeleccionada)
                If zona.lstZonaPunto.Count > 0 Then
                    lstMarkers = New List(Of GMapMarker)
                    For Each zPunto In zona.lstZonaPunto
                        ' These markers are never added to a layer; they only carry each vertex
                        ' position into the polygon.
                        markerGMap = New Markers.GMarkerGoogle(New PointLatLng(zPunto.punto.latitud, zPunto.punto.longitud), My.Resources.fancybox_overlay)
                        markerGMap.Tag = zPunto
                        lstMarkers.Add(markerGMap)
                    Next

                    path = New GMapPolygon(
                        (From p In lstMarkers
                            Let GM = DirectCast(p, Markers.GMarkerGoogle)
                            Select GM.Position
                            ).ToList,
                        zona.nombre
                        )
                    ' Hit testing lets OnPolygonClick and OnPolygonLeave fire; the click handler
                    ' reads the zona from Tag.
                    path.IsHitTestVisible = True
                    path.Tag = zona
                    path.Fill = New SolidBrush(ConvertToRbg(zona.HtmlColor))
                    path.Stroke = New Pen(ColorTranslator.FromHtml(zona.HtmlColor))

                    capaPoligonos.Polygons.Add(path)
                End If
            Next

            If capaPoligonos.Polygons.Count > 0 AndAlso capaPoligonos.Polygons.First.Points.Count > 0 Then
                myMap.Position = capaPoligonos.Polygons.First.Points.First
            End If

            myMap.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Timer handler that makes the selected order's marker blink. On each tick while the same
    ''' order stays selected, it removes the marker if shown or puts it back if not. On the first
    ''' tick after a selection change, it restores the previously blinking marker, then takes the
    ''' new order's marker as gMarkerSel and hides it. It acts only while the points layer has
    ''' markers and the selected order has a GPS point.
    ''' </summary>
    Private Sub PintarPedidoSeleccionado() Handles Timer1.Tick
        If Not capaPuntos Is Nothing AndAlso capaPuntos.Markers.Count > 0 AndAlso pedidoSeleccionado.tienePunto Then
            Dim marcadorIntermitente As Markers.GMarkerGoogle
            Dim ExisteGmarkerSel As Integer = 0
            If Not (gMarkerSel Is Nothing) Then
                ExisteGmarkerSel = DirectCast(gMarkerSel.Tag, pedido).id
            End If
            ' Same order as the previous tick: toggle its marker, found by order and place, so the
            ' order's address marker is left alone.
            If ExisteGmarkerSel = pedidoSeleccionado.id Then
                marcadorIntermitente = (From m In capaPuntos.Markers
                                        Let GoogleMarker = DirectCast(m, Markers.GMarkerGoogle)
                                        Where DirectCast(GoogleMarker.Tag, pedido).id = DirectCast(gMarkerSel.Tag, pedido).id AndAlso GoogleMarker.Position.Equals(gMarkerSel.Position)
                                        Select GoogleMarker
                                        ).FirstOrDefault()
                If Not marcadorIntermitente Is Nothing Then
                    capaPuntos.Markers.Remove(marcadorIntermitente)
                Else
                    capaPuntos.Markers.Add(gMarkerSel)

                    ' The counter advances only when the marker is put back. Counts 0 through 4
                    ' each step up, and the sixth re-add, at 5, resets the counter and stops the
                    ' timer, so blinking ends with the marker visible.
                    If FLAG_TIMER = 5 Then
                        FLAG_TIMER = 0
                        Timer1.Stop()
                    Else
                        FLAG_TIMER += 1
                    End If
                End If

            Else
                ' ExisteGmarkerSel holds the id of the blinking marker's order, or 0 when nothing
                ' has blinked yet.
                If ExisteGmarkerSel > 0 Then
                    'Es un pedido diferente al que está armado para el reloj
                    'Verificar que esté en el mapa, sino agregar


                    marcadorIntermitente = (From m In capaPuntos.Markers
                                            Let GoogleMarker = DirectCast(m, Markers.GMarkerGoogle)
                                            Where DirectCast(GoogleMarker.Tag, pedido).id = DirectCast(gMarkerSel.Tag, pedido).id AndAlso GoogleMarker.Position.Equals(gMarkerSel.Position)
                                            Select GoogleMarker
                                            ).FirstOrDefault()
                    If marcadorIntermitente Is Nothing Then
                        capaPuntos.Markers.Add(gMarkerSel)
                    End If

                End If

                ' Matches by order id only and takes the first match. CargarPuntosAlMapa adds GPS
                ' pins before address pins, so when an order has both, its GPS pin is found here.
                marcadorIntermitente = (From m In capaPuntos.Markers
                                        Let GoogleMarker = DirectCast(m, Markers.GMarkerGoogle)
                                        Where DirectCast(GoogleMarker.Tag, pedido).id = pedidoSeleccionado.id
                                        Select GoogleMarker
                                        ).FirstOrDefault()

                ' When a marker for the new order exists, it becomes gMarkerSel and is hidden for
                ' this tick, which starts the blink.
                If marcadorIntermitente Is Nothing Then
                    capaPuntos.Markers.Add(gMarkerSel)
                Else
                    gMarkerSel = marcadorIntermitente
                    capaPuntos.Markers.Remove(gMarkerSel)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the points layer from lstPedidosEnGrilla. Each order with a GPS point gets a pin in
    ''' its client's zone color, lettered "V" for a visit (no lines) or "P" for an order. Each order
    ''' flagged v_Seleccionado also gets an orange "D" pin at its client branch's stored location.
    ''' Both pins carry the same pedido in Tag. The map is then centred on the first marker, or on
    ''' the branch default when the layer is empty.
    ''' </summary>
    Private Sub CargarPuntosAlMapa()
        Dim marcadorGMap As Markers.GMarkerGoogle

        If Not capaPuntos Is Nothing Then
            capaPuntos.Clear()

            For Each pedido In lstPedidosEnGrilla.FindAll(Function(x) x.tienePunto)
                If pedido.lst_Pedido_linea.Count = 0 Then
                    'visita
                    marcadorGMap = New Markers.GMarkerGoogle(New PointLatLng(pedido.vPunto.latitud, pedido.vPunto.longitud),
                                                             ClsImgDinamica.getPlaceHolder(ConvertToRbg(pedido.ClienteSucursal.Zona.HtmlColor), "V")
                                                         )
                Else
                    marcadorGMap = New Markers.GMarkerGoogle(New PointLatLng(pedido.vPunto.latitud, pedido.vPunto.longitud),
                                                             ClsImgDinamica.getPlaceHolder(ConvertToRbg(pedido.ClienteSucursal.Zona.HtmlColor), "P")
                                                         )
                End If

                marcadorGMap.ToolTipMode = MarkerTooltipMode.OnMouseOver
                ' Tooltip shows when the position was taken, the client, and whether the entry is
                ' a visit or an order.
                marcadorGMap.ToolTipText = String.Format("Fecha Posicion:{0} {1}Cliente: {2} {3} {4}", pedido.fechahora, vbCrLf, pedido.v_ClienteAyn, vbCrLf, IIf(pedido.lst_Pedido_linea.Count = 0, "Visitado", "Pedido"))
                marcadorGMap.Tag = pedido
                capaPuntos.Markers.Add(marcadorGMap)
            Next

            For Each pedido In lstPedidosEnGrilla.FindAll(Function(x) x.v_Seleccionado)
                marcadorGMap = New Markers.GMarkerGoogle(New PointLatLng(pedido.ClienteSucursal.punto.latitud, pedido.ClienteSucursal.punto.longitud),
                                                         ClsImgDinamica.getPlaceHolder(Color.Orange, "D")
                                                     )
                marcadorGMap.ToolTipMode = MarkerTooltipMode.OnMouseOver
                marcadorGMap.ToolTipText = "Dirección: " + pedido.ClienteSucursal.v_NombreDireccion
                marcadorGMap.Tag = pedido
                capaPuntos.Markers.Add(marcadorGMap)
            Next

            With myMap
                ' The overlay is added only when missing, so the layer is never registered twice.
                If Not .Overlays.Contains(capaPuntos) Then .Overlays.Add(capaPuntos)
                If capaPuntos.Markers.Count > 0 Then
                    .Position = capaPuntos.Markers.FirstOrDefault.Position
                Else
                    .Position = PuntoDefecto
                End If
            End With
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds lstVendedorZona from lstPedido for the chosen grouping: one row per distinct seller
    ''' id, zone id or pair, taking the seller and zone objects from the first order of each group.
    ''' Each row then gets its own subset of orders by the same key. Example: orders (seller 1, zone
    ''' A), (1, B) and (2, A) give rows 1 and 2 per seller, rows A and B per zone, and three rows
    ''' per pair. With no search result the previous rows are kept.
    ''' </summary>
    Private Sub CargarLstVendedorZona()
        If Not lstPedido Is Nothing AndAlso lstPedido.Count > 0 Then
            lstVendedorZona = New List(Of VendedorZonaAux)
            Select Case FILTRO_SELECCIONADO
                Case POR_VENDEDORES_Y_ZONAS
                    lstVendedorZona =
                        (From p In lstPedido
                            Group By p.vendedor_id, p.ClienteSucursal.zona_id Into Group
                            Select New VendedorZonaAux With {
                                .Vendedor = Group.First.Vendedor,
                                .Zona = Group.First.ClienteSucursal.Zona
                            }).ToList
                    For Each VS In lstVendedorZona
                        VS.lstPedido = lstPedido.FindAll(Function(x) x.vendedor_id = VS.Vendedor.id AndAlso x.ClienteSucursal.zona_id = VS.Zona.id)
                    Next

                Case POR_VENDEDORES
                    lstVendedorZona =
                        (From p In lstPedido
                            Group By p.vendedor_id Into Group
                            Select New VendedorZonaAux With {
                                .Vendedor = Group.First.Vendedor
                            }).ToList
                    For Each VS In lstVendedorZona
                        VS.lstPedido = lstPedido.FindAll(Function(x) x.vendedor_id = VS.Vendedor.id)
                    Next

                Case POR_ZONAS
                    lstVendedorZona =
                        (From p In lstPedido
                            Group By p.ClienteSucursal.zona_id Into Group
                            Select New VendedorZonaAux With {
                               .Zona = Group.First.ClienteSucursal.Zona
                           }).ToList
                    For Each VS In lstVendedorZona
                        VS.lstPedido = lstPedido.FindAll(Function(x) x.ClienteSucursal.zona_id = VS.Zona.id)
                    Next
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Runs the query and the grouping on a worker task while the UI thread keeps pumping messages
    ''' until the task completes. A fault in the task is rethrown on the UI thread as the task's
    ''' AggregateException, which btnBuscar_Click catches.
    ''' </summary>
    Private Sub Buscar(ByVal desde As DateTime, ByVal hasta As DateTime)
        Dim t As Task = New Task(Sub()
                                     Dim FRM As New Form
                                     Try
                                         FRM = CargarBarraDeProgreso()
                                         ' lstPedido is replaced before the query runs, so a
                                         ' failing query leaves it empty rather than holding the
                                         ' previous result.
                                         lstPedido = New List(Of pedido)
                                         lstPedido = pedido.FillListByDesdeHastaUsuario(desde, hasta, 0, Instancia.getConn)
                                         CargarLstVendedorZona()
                                         ' The progress form is closed on success and also in
                                         ' Catch, before the exception is rethrown.
                                         CerrarBarraDeProgreso(FRM)
                                     Catch ex As Exception
                                         CerrarBarraDeProgreso(FRM)
                                         Throw ex
                                     End Try
                                 End Sub)
        t.Start()
        While t.Status <> TaskStatus.RanToCompletion
            ' DoEvents keeps the progress form and the rest of the UI responsive. Any handler
            ' triggered meanwhile runs before Buscar returns.
            Windows.Forms.Application.DoEvents()
            If t.IsFaulted Then
                Throw t.Exception
            End If
        End While
    End Sub

    ''' <summary>
    ''' Paints each upper-grid row in its zone color, for both the normal and selected states. Rows
    ''' whose zone counts as removed get red strikeout text; the others get the normal font and the
    ''' text colors captured on load. The fonts are created once from the grid's default font and
    ''' reused. Rows with no zone color keep their current style. The color column is finally
    ''' underlined.
    ''' </summary>
    Private Sub PintarGrilla()
        If fntBaja Is Nothing Then fntBaja = New Font(dgvVendedorZona.DefaultCellStyle.Font, FontStyle.Strikeout)
        If fntNormal Is Nothing Then fntNormal = New Font(dgvVendedorZona.DefaultCellStyle.Font, FontStyle.Regular)
        If fntSubrayada Is Nothing Then fntSubrayada = New Font(dgvVendedorZona.DefaultCellStyle.Font, FontStyle.Underline)
        Dim vzTmp As VendedorZonaAux
        For Each fila As DataGridViewRow In dgvVendedorZona.Rows
            vzTmp = New VendedorZonaAux
            vzTmp = fila.DataBoundItem
            If Not vzTmp Is Nothing AndAlso vzTmp.vZonaHtmlColor.Length > 0 AndAlso vzTmp.vColor.Length > 0 Then
                With vzTmp
                    fila.DefaultCellStyle.BackColor = ColorTranslator.FromHtml("#" & .vColor)
                    fila.DefaultCellStyle.SelectionBackColor = ColorTranslator.FromHtml("#" & .vColor)
                    If .vEsBajaZona Then
                        With fila.DefaultCellStyle
                            .ForeColor = Color.Red
                            .SelectionForeColor = Color.Red
                            .Font = fntBaja
                        End With
                    Else
                        With fila.DefaultCellStyle
                            .Font = fntNormal
                            .ForeColor = colBack
                            .SelectionForeColor = colSelBack
                        End With
                    End If
                End With
            End If
        Next
        dgvVendedorZona.Columns(VendedorColorCol.Index).DefaultCellStyle.Font = fntSubrayada
    End Sub
    ''' <summary>
    ''' Colors lower-grid rows by entry ("E", light green) or exit ("S", light coral) with white
    ''' text, and collects the bound orders for the column check below.
    ''' </summary>
    Private Sub PintarGrillaPedidos()
        Dim pedido As pedido
        Dim lstPedidos As New List(Of pedido)
        For Each fila As DataGridViewRow In dgvPedidosZonasVarias.Rows
            pedido = New pedido
            pedido = fila.DataBoundItem
            lstPedidos.Add(pedido)
            If Not pedido Is Nothing AndAlso pedido.v_entradaSalida = "E" Then
                With fila.DefaultCellStyle
                    .BackColor = Color.LightGreen
                    .ForeColor = Color.White
                    .SelectionForeColor = Color.White
                End With
            ElseIf Not pedido Is Nothing AndAlso pedido.v_entradaSalida = "S" Then
                With fila.DefaultCellStyle
                    .BackColor = Color.LightCoral
                    .ForeColor = Color.White
                    .SelectionForeColor = Color.White
                End With

            End If
        Next

        ' The columns are hidden while no listed order has articles, and shown again when one has.
        If Not lstPedidos.Exists(Function(x) x.vTotalArticulos > 0) Then
            colTotalPedido.Visible = False
        Else
            colTotalPedido.Visible = True
        End If
        If Not lstPedidos.Exists(Function(x) x.vTotalArticulos > 0) Then
            colCantArticulos.Visible = False
        Else
            colCantArticulos.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Grays each lower-grid row whose client zone is not among the zones assigned to the order's
    ''' seller, meaning orders taken in another seller's zone. Each order is found in lstPedido by
    ''' the id cell, so the rows must come from the current search.
    ''' </summary>
    Private Sub PintarZonasAsignadas()
        For Each fila As DataGridViewRow In dgvPedidosZonasVarias.Rows
            If Not fila Is Nothing Then
                Dim p As pedido = lstPedido.Find(Function(x) x.id = fila.Cells(id.Index).Value)
                If Not p.Vendedor.lst_Zona.Exists(Function(v) v.id = p.ClienteSucursal.zona_id) Then
                    fila.DefaultCellStyle.BackColor = Color.Gray
                    fila.DefaultCellStyle.SelectionBackColor = Color.Gray
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' With False, counts rows whose check cell is set. With True, counts checked rows whose zone
    ''' counts as removed. The CellClick handler shows visit info only for exactly one checked row
    ''' and no removed zone.
    ''' </summary>
    Private Function CantSeleccionado(contarBaja As Boolean) As Integer
        Dim cnt As Integer = 0
        If contarBaja = False Then
            For Each fila As DataGridViewRow In dgvVendedorZona.Rows
                If CBool(fila.Cells(VendedorCheckCol.Index).Value) Then
                    cnt += 1
                End If
            Next
        ElseIf contarBaja = True Then
            For Each fila As DataGridViewRow In dgvVendedorZona.Rows
                Dim fil As New VendedorZonaAux
                fil = fila.DataBoundItem
                If fil.vCheck AndAlso fil.vEsBajaZona Then
                    cnt += 1
                End If
            Next
        End If

        Return cnt
    End Function

#Region "Eventos"
    ''' <summary>
    ''' Searches the picker range, then rebinds the upper grid. When the result is empty, it shows
    ''' the no-results message and binds an empty list. A failed query leaves lstPedido empty, so
    ''' the no-results message follows the error message.
    ''' </summary>
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Try
            Buscar(dtpDesde.Value, dtpHasta.Value)
        Catch ex As Exception
            MessageBox.Show("No se pudo realizar la búsqueda." & Chr(13) & Chr(10) & "Código: " & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        If Not lstPedido Is Nothing AndAlso lstPedido.Count > 0 Then
            CargarDgvVendedorZona()
        Else
            MessageBox.Show("No se encontraron resultados para la búsqueda.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
            bgsVendedorZona.DataSource = New List(Of VendedorZonaAux)
        End If
    End Sub

    ''' <summary>
    ''' Opens the client-branch editor for the selected order's client. On OK, it takes the edited
    ''' branch from the dialog's Tag and saves it inside a transaction, rolling back on error. It
    ''' then redraws the markers and re-runs the selection handler, which restarts the blink on the
    ''' new markers.
    ''' </summary>
    Private Sub btnSeleccionarEnElMapa_Click(sender As Object, e As EventArgs) Handles btnSeleccionarEnElMapa.Click
        Dim FrmNvoPunto As New modEntidad.FrmClienteSucursalNuevo(Instancia, pedidoSeleccionado.ClienteSucursal)
        FrmNvoPunto.MdiParent = Nothing
        If FrmNvoPunto.ShowDialog() = Windows.Forms.DialogResult.OK Then
            pedidoSeleccionado.ClienteSucursal = FrmNvoPunto.Tag
            Instancia.IniciarTrn()
            Try
                pedidoSeleccionado.ClienteSucursal.EstadoFila = "U"c
                pedidoSeleccionado.ClienteSucursal.Update(Instancia.getConn, Instancia.getTrn)
                Instancia.getTrn.Commit()
                MessageBox.Show("El punto fue actualizado", "Exito", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                Instancia.getTrn.Rollback()
                MessageBox.Show("No se pudo realizar la operación" & Chr(13) & Chr(10) & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

            CargarPuntosAlMapa()
            ' The selection handler reads only the grid, so Nothing works for both arguments.
            dgvPedidos_SelectionChanged(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' After confirmation, copies the GPS point where each selected order was taken onto its client
    ''' branch as the branch's stored location. All changes are saved in one transaction, so a
    ''' failure on any row rolls all of them back. Rows without a GPS point are skipped. The address
    ''' flag is cleared, so the orange pin is not drawn again.
    ''' </summary>
    Private Sub btnTomarUbicacionDelPedido_Click(sender As Object, e As EventArgs) Handles btnTomarUbicacionDelPedido.Click
        Dim DLG As New modFunciones.FrmInfo("Atención", "¿Desea actualizar " & dgvPedidosZonasVarias.SelectedRows.Count & " puntos?",
                                            "¿Desea acutalizar los puntos seleccionados?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, False)
        If DLG.ShowDialog = Windows.Forms.DialogResult.Yes Then

            Instancia.IniciarTrn()
            Dim pedido As pedido
            Try
                For Each fila As Object In dgvPedidosZonasVarias.SelectedRows
                    pedido = New pedido
                    pedido = fila.DataBoundItem
                    If pedido.tienePunto Then
                        pedido.ClienteSucursal.punto = pedido.vPunto
                        pedido.ClienteSucursal.EstadoFila = "U"c
                        pedido.ClienteSucursal.Update(Instancia.getConn, Instancia.getTrn)
                        pedido.v_Seleccionado = False
                    End If
                Next
                Instancia.getTrn.Commit()
                MessageBox.Show("Los puntos fueron actualizados", "Exito", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                Instancia.getTrn.Rollback()
                MessageBox.Show("No se pudo realizar la operación" & Chr(13) & Chr(10) & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
            CargarPuntosAlMapa()
            ' Refreshes the lower grid so the edited rows show their new values.
            bgsPedidos.ResetBindings(False)
            dgvPedidos_SelectionChanged(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' The grid is read-only, so the checkboxes are toggled here in code, on the clicked row.
    ''' vendedorZonaSelec is set to it again, as CargarCantClientesVisit leaves it on the single
    ''' checked row.
    ''' </summary>
    Private Sub dgvVendedores_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvVendedorZona.CellClick
        ' Ignores header clicks (RowIndex -1) and empty grids.
        If dgvVendedorZona.Rows.Count > 0 AndAlso Not dgvVendedorZona.CurrentRow Is Nothing AndAlso e.RowIndex > -1 Then
            vendedorZonaSelec = dgvVendedorZona.Rows(e.RowIndex).DataBoundItem
            If e.ColumnIndex = VendedorCheckCol.Index Then
                vendedorZonaSelec.vCheck = Not vendedorZonaSelec.vCheck

                CargarDgvPedidos()
                CargarPuntosAlMapa()

                ' The comparison uses the full DateTime values, including time of day. Visit info
                ' needs a single day, the per-seller grouping, one checked row and no removed
                ' zone; otherwise the panel is hidden.
                If dtpDesde.Value = dtpHasta.Value AndAlso FILTRO_SELECCIONADO = POR_VENDEDORES Then
                    If CantSeleccionado(False) = 1 AndAlso CantSeleccionado(True) = 0 Then
                        CargarCantClientesVisit()
                    Else
                        gbxInfoVisitas.Visible = False
                    End If
                Else
                    gbxInfoVisitas.Visible = False
                End If

            ElseIf e.ColumnIndex = VendedorCheckColorCol.Index Then
                vendedorZonaSelec.vCheckColorZona = Not vendedorZonaSelec.vCheckColorZona

                ' A row with its own zone toggles only that zone's polygon. A per-seller row
                ' toggles every zone assigned to the seller, which can differ from the zones of
                ' its orders.
                If Not vendedorZonaSelec.Zona Is Nothing AndAlso vendedorZonaSelec.Zona.id > 0 Then
                    lstZonasEnGrilla.Find(Function(x) x.id = vendedorZonaSelec.Zona.id).vSeleccionada = vendedorZonaSelec.vCheckColorZona
                Else
                    For Each zona In vendedorZonaSelec.Vendedor.lst_Zona
                        lstZonasEnGrilla.Find(Function(x) x.id = zona.id).vSeleccionada = vendedorZonaSelec.vCheckColorZona
                    Next
                End If
                CargarPoligonosZonasAlMapa()
            End If


        End If
    End Sub

    ''' <summary>
    ''' Only the show-address column acts. It flips v_Seleccionado on pedidoSeleccionado, the order
    ''' stored by the SelectionChanged handler, and redraws the markers to add or drop the orange
    ''' address pin.
    ''' </summary>
    Private Sub dgvPedidos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPedidosZonasVarias.CellClick
        If dgvPedidosZonasVarias.Rows.Count > 0 AndAlso Not dgvPedidosZonasVarias.CurrentRow Is Nothing AndAlso e.RowIndex > -1 Then
            If e.ColumnIndex = PedidoMostrarDireccionCol.Index Then
                pedidoSeleccionado.v_Seleccionado = Not pedidoSeleccionado.v_Seleccionado
                CargarPuntosAlMapa()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps vendedorZonaSelec on the current row. When there is no row, it uses a new empty row,
    ''' so later reads don't hit Nothing.
    ''' </summary>
    Private Sub dgvVendedores_SelectionChanged(sender As Object, e As EventArgs) Handles dgvVendedorZona.SelectionChanged
        If Not dgvVendedorZona.CurrentRow Is Nothing AndAlso Not dgvVendedorZona.CurrentRow.DataBoundItem Is Nothing Then
            vendedorZonaSelec = dgvVendedorZona.CurrentRow.DataBoundItem
        Else
            vendedorZonaSelec = New VendedorZonaAux
        End If
    End Sub

    ''' <summary>
    ''' A new current order restarts the blink: the timer is stopped, the counter reset and the
    ''' timer started again. Without a current row, an empty pedido is stored.
    ''' </summary>
    Private Sub dgvPedidos_SelectionChanged(sender As Object, e As EventArgs) Handles dgvPedidosZonasVarias.SelectionChanged
        If Not dgvPedidosZonasVarias.CurrentRow Is Nothing AndAlso Not dgvPedidosZonasVarias.CurrentRow.DataBoundItem Is Nothing Then
            pedidoSeleccionado = dgvPedidosZonasVarias.CurrentRow.DataBoundItem
            Timer1.Stop()
            FLAG_TIMER = 0
            Timer1.Start()
        Else
            pedidoSeleccionado = New pedido
        End If
    End Sub

    ''' <summary>
    ''' Shows the clicked polygon's zone name as the map tooltip; OnPolygonLeave clears it.
    ''' </summary>
    Private Sub myMap_OnPolygonClick(item As GMapPolygon, e As MouseEventArgs) Handles myMap.OnPolygonClick
        ' Asignar texto
        With ttMyMap
            .SetToolTip(myMap, DirectCast(item.Tag, zona).nombre)
            .ToolTipIcon = ToolTipIcon.Info
            .ToolTipTitle = "Zona"
        End With
    End Sub

    Private Sub myMap_OnPolygonLeave(item As GMapPolygon) Handles myMap.OnPolygonLeave
        ' Limpiar texto 
        ttMyMap.SetToolTip(myMap, Nothing)
    End Sub

    ''' <summary>
    ''' Enables the address actions only when the grid is bound and at least one row is selected.
    ''' Picking on the map works on pedidoSeleccionado alone, so it is disabled when several rows
    ''' are selected.
    ''' </summary>
    Private Sub cmsPedido_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsPedido.Opening
        btnModificarDireccion.Enabled = False
        btnSeleccionarEnElMapa.Enabled = False
        btnTomarUbicacionDelPedido.Enabled = False
        If Not dgvPedidosZonasVarias.DataSource Is Nothing AndAlso Not dgvPedidosZonasVarias.CurrentRow Is Nothing AndAlso dgvPedidosZonasVarias.SelectedRows.Count > 0 Then
            btnModificarDireccion.Enabled = True
            btnTomarUbicacionDelPedido.Enabled = True
            btnSeleccionarEnElMapa.Enabled = True
            If dgvPedidosZonasVarias.SelectedRows.Count > 1 Then
                btnSeleccionarEnElMapa.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Every rebind of the upper grid repaints its rows and redraws the polygons of the zones
    ''' currently flagged.
    ''' </summary>
    Private Sub dgvVendedorZona_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvVendedorZona.DataBindingComplete
        PintarGrilla()
        CargarPoligonosZonasAlMapa()
    End Sub

    Private Sub dgvPedidosZonasVarias_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvPedidosZonasVarias.DataBindingComplete
        PintarGrillaPedidos()
    End Sub

    Private Sub ExportarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportarToolStripMenuItem.Click
        DataGridView2Excel(dgvPedidosZonasVarias)
    End Sub

    ''' <summary>
    ''' Opens the clients-to-visit dialog for the current row, passing its orders, its clients from
    ''' lstClientesAVisitar, its seller and the weekday name of dtpDesde. A row without orders or
    ''' zones shows a message instead.
    ''' </summary>
    Private Sub btnClientAVisitar_Click(sender As Object, e As EventArgs) Handles btnClientAVisitar.Click
        If vendedorZonaSelec.lstClientesAVisitar Is Nothing OrElse vendedorZonaSelec.lstClientesAVisitar.Count = 0 Then
            MessageBox.Show("No hay datos para mostrar.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim dlgVer As New DlgClienteSucursalZona(vendedorZonaSelec.lstPedido, vendedorZonaSelec.lstClientesAVisitar, vendedorZonaSelec.Vendedor, dtpDesde.Value.ToString("dddd"))
            dlgVer.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Changing the grouping clears every polygon flag and both map layers. It then runs the load
    ''' steps in the order each one depends on: regroup the rows, rebind the upper grid (which
    ''' empties the lower one), reload the lower grid for vendedorZonaSelec, and redraw the markers.
    ''' </summary>
    Private Sub cbxVendedorZona_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbxVendedorZona.SelectedValueChanged
        FILTRO_SELECCIONADO = cbxVendedorZona.SelectedItem

        For Each zona In lstZonasEnGrilla
            zona.vSeleccionada = False
        Next
        If Not capaPoligonos Is Nothing Then
            capaPoligonos.Clear()
        End If
        If Not capaPuntos Is Nothing Then
            capaPuntos.Clear()
        End If

        CargarLstVendedorZona()
        CargarDgvVendedorZona()
        CargarDgvPedidos()
        CargarPuntosAlMapa()
    End Sub

    ''' <summary>
    ''' Shows a fixed HTML help page in a browser dialog, covering the groupings, the order grid
    ''' colors and the visit information.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklMasInfo.LinkClicked
        Dim texto As String
        texto = "<body lang=ES-AR style='tab-interval:35.4pt'>" & vbCrLf & vbCrLf & "<div class=WordSection1>" & vbCrLf & vbCrLf & "<p class=MsoTitle style='text-align:justify'><b style='mso-bidi-font-weight:" & vbCrLf & "normal'>B<span '>uscar:<u1:p></u1:p></span></b></p>" & vbCrLf & vbCrLf & "<p class=MsoTitle style='text-align:justify'>Distintas opciones para visualizar:<u2:p></u2:p><o:p></o:p></p>" & vbCrLf & vbCrLf & "<u1:p></u1:p>" & vbCrLf & vbCrLf & "<p class=MsoTitle style='margin-left:36.0pt;text-align:justify;text-indent:" & vbCrLf & "-18.0pt'><span style='font-size:11.0pt;font-family:Symbol;mso-fareast-font-family:" & vbCrLf & "Symbol;mso-bidi-font-family:Symbol'>·<span '></span><span style='font-size:" & vbCrLf & "11.0pt;mso-ascii-font-family:Symbol;mso-fareast-font-family:Symbol;mso-bidi-font-family:" & vbCrLf & "Symbol'></span>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</span><span" & vbCrLf & "style='font-size:7.0pt;font-family:Symbol;mso-fareast-font-family:Symbol;" & vbCrLf & "mso-bidi-font-family:Symbol'> </span><u><span '>Por vendedores</span></u><span '>:" & vbCrLf & "Muestra una fila por cada vendedor agrupando las zonas si es que hubieran" & vbCrLf & "pedidos de más zonas.<u1:p></u1:p></span></p>" & vbCrLf & vbCrLf & "<p class=MsoTitle style='margin-left:36.0pt;text-align:justify;text-indent:" & vbCrLf & "-18.0pt'><span style='font-size:11.0pt;font-family:Symbol;mso-fareast-font-family:" & vbCrLf & "Symbol;mso-bidi-font-family:Symbol'>·<span '></span><span style='font-size:" & vbCrLf & "11.0pt;mso-ascii-font-family:Symbol;mso-fareast-font-family:Symbol;mso-bidi-font-family:" & vbCrLf & "Symbol'></span>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</span><span" & vbCrLf & "style='font-size:7.0pt;font-family:Symbol;mso-fareast-font-family:Symbol;" & vbCrLf & "mso-bidi-font-family:Symbol'> </span><u><span '>Por zonas</span></u><span '>:" & vbCrLf & "Muestra una fila por cada zona agrupando vendedores si es que hubieran" & vbCrLf & "vendedores que registraron pedidos de las mismas zonas.<u1:p></u1:p></span></p>" & vbCrLf & vbCrLf & "<p class=MsoTitle style='margin-left:36.0pt;text-align:justify;text-indent:" & vbCrLf & "-18.0pt'><span style='font-size:11.0pt;font-family:Symbol;mso-fareast-font-family:" & vbCrLf & "Symbol;mso-bidi-font-family:Symbol'>·<span '></span><span style='font-size:" & vbCrLf & "11.0pt;mso-ascii-font-family:Symbol;mso-fareast-font-family:Symbol;mso-bidi-font-family:" & vbCrLf & "Symbol'></span>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</span><span" & vbCrLf & "style='font-size:7.0pt;font-family:Symbol;mso-fareast-font-family:Symbol;" & vbCrLf & "mso-bidi-font-family:Symbol'> </span><u><span '>Por vendedores y zonas</span></u><span" & vbCrLf & "'>: Muestra todo desagrupado, colocando una fila por cada vendedor / zona," & vbCrLf & "pudiéndose repetir los vendedores y zonas en distintas filas.<u1:p></u1:p></span><u2:p></u2:p><o:p></o:p></p>" & vbCrLf & vbCrLf & "<p class=MsoTitle style='text-align:justify'><span '><u1:p>&nbsp;</u1:p></span><u2:p></u2:p><o:p></o:p></p>" & vbCrLf & vbCrLf & "<p class=MsoTitle style='text-align:justify'><b style='mso-bidi-font-weight:" & vbCrLf & "normal'><span '>Grilla Pedidos</span></b><span '>: <u1:p></u1:p></span></p>" & vbCrLf & vbCrLf & "<p class=MsoTitle style='text-align:justify'>Pinta en gris los pedidos que hizo" & vbCrLf & "el vendedor pero los clientes son de una zona que el vendedor no tiene" & vbCrLf & "asignada. Es decir, pedidos de zonas de otros vendedores<u2:p></u2:p>.<o:p></o:p></p>" & vbCrLf & vbCrLf & "<u1:p></u1:p>" & vbCrLf & vbCrLf & "<p class=MsoTitle style='text-align:justify'><span class=SpellE><span" & vbCrLf & "class=spelle>Check</span></span><span '> muestra en el mapa el punto con la <span" & vbCrLf & "class=SpellE><span class=spelle>geolocalización</span></span> real del cliente," & vbCrLf & "no donde se tomó el pedido.<u1:p></u1:p></span><u2:p></u2:p><o:p></o:p></p>" & vbCrLf & vbCrLf & "<p class=MsoTitle style='text-align:justify'><span '><u1:p>&nbsp;</u1:p></span><u2:p></u2:p><o:p></o:p></p>" & vbCrLf & vbCrLf & "<p class=MsoTitle style='text-align:justify'><b style='mso-bidi-font-weight:" & vbCrLf & "normal'><span '>Grilla de vendedores:<u1:p></u1:p></span><u2:p></u2:p></b></p>" & vbCrLf & vbCrLf & "<p class=MsoTitle style='text-align:justify'>Muestra&nbsp; los vendedores con" & vbCrLf & "pedidos.</p>" & vbCrLf & vbCrLf & "<p class=MsoNormal style='mso-margin-top-alt:auto;mso-margin-bottom-alt:auto;" & vbCrLf & "text-align:justify'>El color de cada fila es el color de la zona.</p>" & vbCrLf & vbCrLf & "<p class=MsoNormal style='mso-margin-top-alt:auto;mso-margin-bottom-alt:auto;" & vbCrLf & "text-align:justify'>En zona muestra las zonas de los clientes que visito. Puede" & vbCrLf & "ser que tenga zona que tiene asignado el vendedor o bien puede visitar a" & vbCrLf & "clientes de otras zonas no asignadas al vendedor.</p>" & vbCrLf & vbCrLf & "<p class=MsoNormal style='mso-margin-top-alt:auto;mso-margin-bottom-alt:auto;" & vbCrLf & "text-align:justify'>&nbsp;</p>" & vbCrLf & vbCrLf & "<p class=MsoNormal style='mso-margin-top-alt:auto;mso-margin-bottom-alt:auto;" & vbCrLf & "text-align:justify'><b style='mso-bidi-font-weight:normal'>'Ver Información de" & vbCrLf & "Visitas':<u1:p></u1:p></b>&nbsp;</u2:p></p>" & vbCrLf & vbCrLf & "<p class=MsoNormal style='mso-margin-top-alt:auto;mso-margin-bottom-alt:auto;" & vbCrLf & "text-align:justify'>Solo se activa:</p>" & vbCrLf & vbCrLf & "<p class=MsoListParagraph style='margin-left:37.5pt;text-align:justify;" & vbCrLf & "text-indent:-18.0pt;mso-list:l0 level1 lfo2;tab-stops:list 36.0pt'><![if !supportLists]><span" & vbCrLf & "style='font-family:Symbol;mso-fareast-font-family:Symbol;mso-bidi-font-family:" & vbCrLf & "Symbol'><span style='mso-list:Ignore'>·<span style='font:7.0pt 'Times New Roman''>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "</span></span></span><![endif]><span style='font-size:7.0pt;font-family:Symbol;" & vbCrLf & "mso-fareast-font-family:Symbol;mso-bidi-font-family:Symbol'><span" & vbCrLf & "style='mso-spacerun:yes'>" & ChrW(160) & "</span></span>Si filtramos un solo día.</p>" & vbCrLf & vbCrLf & "<p class=MsoListParagraph style='margin-left:37.5pt;text-align:justify;" & vbCrLf & "text-indent:-18.0pt;mso-list:l0 level1 lfo2;tab-stops:list 36.0pt'><![if !supportLists]><span" & vbCrLf & "style='font-family:Symbol;mso-fareast-font-family:Symbol;mso-bidi-font-family:" & vbCrLf & "Symbol'><span style='mso-list:Ignore'>·<span style='font:7.0pt 'Times New Roman''>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "</span></span></span><![endif]>Si seleccionamos un solo vendedor.</p>" & vbCrLf & vbCrLf & "<p class=MsoNormal style='mso-margin-top-alt:auto;mso-margin-bottom-alt:auto;" & vbCrLf & "text-align:justify'>Esta pantalla se comportara de manera diferente si tiene o" & vbCrLf & "no configurada las frecuencias de visitas en clientes y zonas.</p>" & vbCrLf & vbCrLf & "<p class=MsoNormal style='mso-margin-top-alt:auto;mso-margin-bottom-alt:auto;" & vbCrLf & "text-align:justify'>Si tiene configurado, entonces mostrara de acuerdo al" & vbCrLf & "vendedor y el día que se está viendo, 3 grillas diferentes:</p>" & vbCrLf & vbCrLf & "<u2:p></u2:p>" & vbCrLf & vbCrLf & "<p class=MsoListParagraph style='margin-left:37.5pt;text-align:justify;" & vbCrLf & "text-indent:-18.0pt;mso-list:l1 level1 lfo4;tab-stops:list 36.0pt'><![if !supportLists]><span" & vbCrLf & "style='mso-fareast-font-family:'Times New Roman''><span style='mso-list:Ignore'>1.<span" & vbCrLf & "style='font:7.0pt 'Times New Roman''>&nbsp;&nbsp;&nbsp;&nbsp; </span></span></span><![endif]>De" & vbCrLf & "acuerdo a la frecuencia configurada en la zona: todas las zonas, con la" & vbCrLf & "frecuencia en el día seleccionado, vinculadas a algún pedido del vendedor.</p>" & vbCrLf & vbCrLf & "<p class=MsoListParagraph style='margin-left:37.5pt;text-align:justify;" & vbCrLf & "text-indent:-18.0pt;mso-list:l1 level1 lfo4;tab-stops:list 36.0pt'><![if !supportLists]><span" & vbCrLf & "style='mso-fareast-font-family:'Times New Roman''><span style='mso-list:Ignore'>2.<span" & vbCrLf & "style='font:7.0pt 'Times New Roman''>&nbsp;&nbsp;&nbsp;&nbsp; </span></span></span><![endif]>De" & vbCrLf & "acuerdo a la frecuencia configurada en cada <span class=SpellE><span" & vbCrLf & "class=spelle>cliente_sucursal</span></span>: todos los clientes, con la frecuencia" & vbCrLf & "en el día seleccionado, cuyas zonas estén asignadas al vendedor.</p>" & vbCrLf & vbCrLf & "<p class=MsoListParagraph style='margin-left:37.5pt;text-align:justify;" & vbCrLf & "text-indent:-18.0pt;mso-list:l1 level1 lfo4;tab-stops:list 36.0pt'><![if !supportLists]><span" & vbCrLf & "style='mso-fareast-font-family:'Times New Roman''><span style='mso-list:Ignore'>3.<span" & vbCrLf & "style='font:7.0pt 'Times New Roman''>&nbsp;&nbsp;&nbsp;&nbsp; </span></span></span><![endif]>Todos" & vbCrLf & "los <span class=SpellE><span class=spelle>clientes_sucursal</span></span> de" & vbCrLf & "todas las zonas vinculadas a algún pedido/zona del vendedor el día seleccionado." & vbCrLf & "Pinta en verde aquellos clientes que visitó.</p>" & vbCrLf & vbCrLf & "<p class=MsoNormal style='mso-margin-top-alt:auto;mso-margin-bottom-alt:auto;" & vbCrLf & "text-align:justify'>Si NO tiene configurado las frecuencias de visitas en" & vbCrLf & "clientes y zonas, solo mostrara la grilla 3.<u2:p></u2:p><o:p></o:p></p>" & vbCrLf & vbCrLf & "<p class=MsoNormal style='mso-margin-top-alt:auto;mso-margin-bottom-alt:auto;" & vbCrLf & "text-align:justify'><u1:p>&nbsp;</u1:p></p>" & vbCrLf & vbCrLf & "<p class=MsoNormal style='mso-margin-top-alt:auto;mso-margin-bottom-alt:auto;" & vbCrLf & "text-align:justify'>&nbsp;</p>" & vbCrLf & vbCrLf & "</div>" & vbCrLf & vbCrLf & "</body>" & vbCrLf & vbCrLf
        Dim a As New modEntidad.FrmWebBrowser(texto)
        a.ShowDialog()
    End Sub

#End Region

End Class
