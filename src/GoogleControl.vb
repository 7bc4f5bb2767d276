' Hosts a Google Maps page inside a WebBrowser and links it with .NET in both directions. The
' control is its own ObjectForScripting, so page script can call its public Map_* methods, while
' the code drives the page through InvokeScript. The page comes from the GoogleMapZonaPunto
' resource, either as is or with a generated script block inserted before the head closes. The
' _widthZonas and _widthPuntos flags, set while building that page, decide which entry function
' DocumentCompleted invokes once loading ends. Zone editing works on the Zona property, whose
' point list is rebuilt from the coordinate string passed to Map_GetZona.
Option Explicit On
Imports System.EventArgs
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports modEntities
Imports modFunciones

''' <summary>
''' WebBrowser accepts an ObjectForScripting only if its class is COM-visible, so page script can
''' reach these public methods through window.external.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Class GoogleControl
    ''' <summary>
    ''' Starting view set by Inicializar; zoom and map type are passed to the page's Initialize
    ''' function in DocumentCompleted.
    ''' </summary>
    Private InitialZoom As Integer
    Private InitialLatitude As Double
    Private InitialLongitude As Double
    Private InitialMapType As GoogleMapType
    Private GoogleMapZona As Boolean
    Private direccionCentro As String
    ''' <summary>
    ''' Set when a zone script has been injected; DocumentCompleted tests it before _widthPuntos, so
    ''' the zone function wins when both are true.
    ''' </summary>
    Private _widthZonas As Boolean
    ''' <summary>
    ''' Set only by InicializarPuntos and cleared nowhere in this class.
    ''' </summary>
    Private _widthPuntos As Boolean
    Public ReadOnly Property widthPuntos() As Boolean
        Get
            Return _widthPuntos
        End Get
    End Property
    Public ReadOnly Property widthZonas() As Boolean
        Get
            Return _widthZonas
        End Get
    End Property
    Private _zona As zona
    ''' <summary>
    ''' The getter creates an empty zona on first read, so it never returns Nothing.
    ''' </summary>
    Public Property Zona() As zona
        Get
            If _zona Is Nothing Then
                _zona = New zona
            End If
            Return _zona
        End Get
        Set(ByVal value As zona)
            _zona = value
        End Set
    End Property

#Region "Funciones accesible por el mapa"
    ''' <summary>
    ''' Zona is assigned before Inicializar, which does not touch it, so the zone is in place when
    ''' Load calls inicializarMapa.
    ''' </summary>
    Public Sub New(ByVal Zon As zona)
        Zona = Zon
        Inicializar()
    End Sub

    Public Sub New()
        Inicializar()
    End Sub

    ''' <summary>
    ''' Inicializa el mapa
    ''' </summary>
    Public Sub Inicializar()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.StatusButtonDelete = New System.Windows.Forms.ToolStripButton
        Me.StatusLabelLatLng = New System.Windows.Forms.ToolStripStatusLabel
        'Instance WebBrowser
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser1.WebBrowserShortcutsEnabled = False
        ' Script errors are not suppressed, so faults in the page or in injected script surface as
        ' browser error dialogs.
        Me.WebBrowser1.ObjectForScripting = Me
        Me.WebBrowser1.ScriptErrorsSuppressed = False
        AddHandler Me.WebBrowser1.DocumentCompleted, AddressOf WebBrowser1_DocumentCompleted
        'Instance StatusStrip
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusStrip1.Items.Add(Me.StatusButtonDelete)
        Me.StatusStrip1.Items.Add(Me.StatusLabelLatLng)
        'Instance ButtonDelete
        Me.StatusButtonDelete.Text = ""
        AddHandler Me.StatusButtonDelete.Click, AddressOf StatusButtonDelete_Click

        'Instance GoogleMapsControl
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.StatusStrip1)

        ' Defaults for a page loaded without injected script: zoom 14 and RoadMap, which reaches
        ' the page as the integer 1.
        Me.InitialZoom = 14
        Me.InitialLatitude = 38
        Me.InitialLongitude = -96.5
        Me.InitialMapType = GoogleMapType.RoadMap

    End Sub

    ''' <summary>
    ''' The page loads on Load rather than in the constructor, so a Zona assigned before the control
    ''' is shown decides which page is built.
    ''' </summary>
    Private Sub GoogleControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        inicializarMapa()
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
        ' Branch address from the session, e.g. direccion "Av 123", locality "X", province "Y"
        ' gives "Av 123, X Y"; Initialize centres the plain page on it.
        Dim dir As String = ClsVariablesSesion.Instancia.Sucursal.direccion & ", " & ClsVariablesSesion.Instancia.Sucursal.Localidad.nombre & " " & ClsVariablesSesion.Instancia.Sucursal.Localidad.Provincia.nombre
        If widthZonas Then
            WebBrowser1.Document.InvokeScript("Map_cargarZona")
        ElseIf widthPuntos Then
            WebBrowser1.Document.InvokeScript("Map_Puntos")
        Else
            WebBrowser1.Document.InvokeScript("Initialize", New Object() {Me.InitialZoom, dir, Zona.HtmlColor, CInt(Me.InitialMapType)})
        End If
    End Sub

    'Map MouseMove event handler
    Public Sub Map_MouseMove(ByVal lat As Double, ByVal lng As Double)
        ' Example: lat -27.472535, lng -58.83624 shows "lat/lng: -27.4725 , -58.8362"; the decimal
        ' separator follows the current culture.
        Me.StatusLabelLatLng.Text = "lat/lng: " & Math.Round(lat, 4) & " , " & Math.Round(lng, 4)

    End Sub
    'Map Click event handler
    Public Sub Map_Click(ByVal lat As Double, ByVal lng As Double)
        ' The clicked coordinates are not used; the page-side crearPoligono function does the
        ' polygon work.
        WebBrowser1.Document.InvokeScript("crearPoligono")
    End Sub

    Public Sub Map_SaltaMaker(ByVal Punto As cliente_sucursal)
        ' The id is the same key InicializarPuntos uses in arregloPI, so only branches drawn with
        ' a punto have a marker to jump to.
        WebBrowser1.Document.InvokeScript("Map_salta", New Object() {Punto.id})
    End Sub

    Public Sub inicializarMapa()
        ' A zone with saved points is drawn from them; otherwise the unmodified resource page
        ' loads and, unless point mode was set earlier, DocumentCompleted calls Initialize.
        If Zona.lstZonaPunto.Count > 0 Then
            InicializarConZona()
        Else
            _widthZonas = False
            WebBrowser1.DocumentText = My.Resources.GoogleMapZonaPunto
        End If
    End Sub
    ''' <summary>
    ''' Zona is replaced before the script runs, so any points later passed to Map_GetZona are
    ''' stored on the new zone; Esperar then pumps messages until the browser reports Complete.
    ''' </summary>
    Public Sub Map_ConfirmarZona(ByVal Z As zona)
        Zona = Z
        WebBrowser1.Document.InvokeScript("Map_ConfirmarZona")
        Esperar()
    End Sub
    Public Sub Map_ChangePos(ByVal Direccion As String)
        WebBrowser1.Document.InvokeScript("Map_ChangePos", New Object() {Direccion})
    End Sub
    Public Sub Map_GetZona(ByVal ZonaPunto As String)
        Try
            ' Points are stored only while the control sits on a form; otherwise the string is
            ' ignored.
            If Me.ParentForm IsNot Nothing Then
                Dim lst As New List(Of zona_punto)
                ' Example: "(-27.1,-58.2)(-27.3,-58.4)" splits into "(-27.1,-58.2", "(-27.3,-58.4"
                ' and a trailing "", which is skipped; parentheses are stripped and each piece is
                ' cut at its first comma.
                For Each l As String In ZonaPunto.Split(")"c)
                    If l.Length > 0 Then
                        Dim zp As New zona_punto
                        l = Regex.Replace(l, "[\(\)]", "")
                        ' The page writes the numbers with a dot, whatever the machine's culture.
                        zp.punto.latitud = Double.Parse(l.Substring(0, l.IndexOf(",")), Globalization.CultureInfo.InvariantCulture)
                        zp.punto.longitud = Double.Parse(l.Substring(l.IndexOf(",") + 1), Globalization.CultureInfo.InvariantCulture)
                        lst.Add(zp)
                    End If
                Next
                ' The whole list is replaced; if any value fails to parse, the throw happens
                ' before this line, so Zona keeps its old points.
                Zona.lstZonaPunto = lst
            End If
        Catch ex As Exception
            ' The original exception is replaced by this message, so its details are lost to
            ' callers.
            Throw New Exception("Ocurrio un error al optener los puntos, no se guardara el poligono")
        End Try
    End Sub
#End Region

#Region "Funciones de Zona"
    'inicializacion
    Public Sub InicializarConZona()
        _widthZonas = True
        ' The generated Map_cargarZona centres on a fixed coordinate at zoom 12, re-adds each
        ' saved vertex through addPoint and closes the polygon in the zone's colour; addPoint and
        ' MAP_crearPoligono must exist in the resource page.
        Dim js As String = "function Map_cargarZona(){" & vbCrLf _
                          & " var latlng = new google.maps.LatLng(-27.472535, -58.83624, 14); var myOptions = { zoom: 12, center: latlng, mapTypeId: MapType };  map = new google.maps.Map(document.getElementById('map_canvas'), myOptions); var cont = 0; var poligono = []; var puntos = [];"


        If Zona.lstZonaPunto.Count > 0 Then
            For Each zp As zona_punto In Zona.lstZonaPunto
                js &= " var latlng = new google.maps.LatLng(" & zp.punto.lat2string & "," & zp.punto.lng2string & "); addPoint(latlng);"
            Next
        End If
        js &= "MAP_crearPoligono('" & Zona.HtmlColor & "');"
        js &= "}"

        Dim NuevoHTML As String = ""
        ' Splitting on CR removes the CR characters but leaves each LF at the start of the next
        ' piece, so lines stay separated. The script goes in just before the line holding </head>;
        ' if no line has it, the page loads without the function.
        For Each lin As String In My.Resources.GoogleMapZonaPunto.Split(vbCr(0))
            If lin.Contains("</head>") Then
                NuevoHTML &= " <script type='text/javascript'>" & js & "</script>"
            End If
            NuevoHTML &= lin
        Next

        WebBrowser1.DocumentText = NuevoHTML
    End Sub

    ''' <summary>
    ''' Like InicializarConZona but at zoom 14, and it first draws every other stored zone as a
    ''' read-only polygon behind the zone being edited.
    ''' </summary>
    Public Sub InicializarConZonas()
        _widthZonas = True
        Dim js As String = "function Map_cargarZona(){" & vbCrLf _
                         & " var latlng = new google.maps.LatLng(-27.472535, -58.83624, 14); var myOptions = { zoom: 14, center: latlng, mapTypeId: MapType };  map = new google.maps.Map(document.getElementById('map_canvas'), myOptions); var cont = 0; var poligono;"

        ' Zona's own id is excluded so it is drawn only once, as the editable polygon below; zones
        ' without points are skipped, which keeps the trailing-comma removal from cutting the "[".
        For Each z As zona In ClsEnumerados.Instancia.lstZona.Where(Function(zo) zo.id <> Zona.id And zo.lstZonaPunto.Count > 0).ToList
            js &= "var puntos = ["
            For Each zp As zona_punto In z.lstZonaPunto
                js &= " new google.maps.LatLng(" & zp.punto.lat2string & "," & zp.punto.lng2string & "),"
            Next
            ' Drops the comma after the last vertex, e.g. "LatLng(a,b), LatLng(c,d)," becomes
            ' "LatLng(a,b), LatLng(c,d)".
            js = js.Remove(js.Length - 1)
            js &= "];" & vbCrLf
            ' clickable false lets clicks on neighbouring zones reach the map beneath them.
            js &= "poligono = new google.maps.Polygon({" & vbCrLf _
                & " path: new google.maps.MVCArray()," & vbCrLf _
                & " map: map," & vbCrLf _
                & " paths: puntos," & vbCrLf _
                & " strokeColor: '" & z.HtmlColor & "' ," & vbCrLf _
                & " strokeWeight: 5," & vbCrLf _
                & " strokeOpacity: 0.5," & vbCrLf _
                & " fillColor: '" & z.HtmlColor & "'," & vbCrLf _
                & " fillOpacity: 0.3," & vbCrLf _
                & " clickable: false" & vbCrLf _
                & " });" & vbCrLf _
                & " poligono.setMap(map);"
        Next

        If Zona.lstZonaPunto.Count > 0 Then
            For Each zp As zona_punto In Zona.lstZonaPunto
                js &= " var latlng = new google.maps.LatLng(" & zp.punto.lat2string & "," & zp.punto.lng2string & "); addPoint(latlng);"
            Next
        End If
        js &= "MAP_crearPoligono('" & Zona.HtmlColor & "');"
        js &= "}"

        Dim NuevoHTML As String = ""
        For Each lin As String In My.Resources.GoogleMapZonaPunto.Split(vbCr(0))
            If lin.Contains("</head>") Then
                NuevoHTML &= " <script type='text/javascript'>" & js & "</script>"
            End If
            NuevoHTML &= lin
        Next

        WebBrowser1.DocumentText = NuevoHTML
    End Sub
#End Region

#Region "Funciones de Punto"
    ''' <summary>
    ''' With an empty list nothing is loaded and the flag stays as it was.
    ''' </summary>
    Public Sub InicializarPuntos(ByVal LstPuntos As List(Of cliente_sucursal))
        If LstPuntos.Count > 0 Then
            ' The map centres on the first branch; if that branch has no punto, a fixed coordinate
            ' is used even when later branches have one.
            Dim p As punto = LstPuntos.First.punto
            If p Is Nothing Then
                p = New punto(-27.472535, -58.83624)
            End If
            _widthPuntos = True
            Dim js As String = vbCrLf _
                               & "function Map_Puntos(){" & vbCrLf _
                                & " var latlng = new google.maps.LatLng(" & p.lat2string & " , " & p.lng2string & ", 14); var myOptions = { zoom: 14, center: latlng, mapTypeId: MapType };  map = new google.maps.Map(document.getElementById('map_canvas'), myOptions);" & vbCrLf

            For Each cs As cliente_sucursal In LstPuntos
                ' Branches without coordinates get no marker and no info window.
                If cs.punto IsNot Nothing Then
                    js &= "var latlng = new google.maps.LatLng(" & cs.punto.lat2string & "," & cs.punto.lng2string & ");" & vbCrLf
                    js &= "arregloPI[" & CStr(cs.id) & "] = new google.maps.Marker({map: map, position: latlng, title: name, draggable: false});" & vbCrLf
                    js &= "Markers.push(arregloPI[" & CStr(cs.id) & "]);" & vbCrLf
                    ' Every text value passes through Ree because it lands inside a double-quoted
                    ' JavaScript string that holds HTML.
                    js &= "var iw" & CStr(cs.id) & " = new google.maps.InfoWindow({content: """ _
                    & "<div style='width: 300px'><label class='tituloInfo'>Cliente: </label><strong>" & Ree(cs.vClienteAyN.ToString) & "" _
                    & "<div style='width: 300px'><label class='tituloInfo'>Nombre: </label><strong>" & Ree(cs.nombre.ToString) & "</strong></div>" _
                    & "<div style='width: 300px'><label class='tituloInfo'>Dirección: </label><strong>" & Ree(cs.direccion.ToString) & "</strong></div>" _
                    & "<div style='width: 300px'><label class='tituloInfo'>Código: </label><strong>" & Ree(cs.vClienteCodigo.ToString) & "</strong></div>" _
                    & "<div style='width: 300px'><label class='tituloInfo'>Radio: </label><strong>" & Ree(CStr(cs.radio)) & "</strong></div>""});" & vbCrLf
                    ' The info window opens while the pointer is over the marker and closes when
                    ' it leaves.
                    js &= "google.maps.event.addListener(arregloPI[" & CStr(cs.id) & "], 'mouseover', function() {iw" & CStr(cs.id) & ".open(map,arregloPI[" & CStr(cs.id) & "]);});" _
                        & "google.maps.event.addListener(arregloPI[" & CStr(cs.id) & "],   'mouseout',   function() {iw" & CStr(cs.id) & ".close(map,arregloPI[" & CStr(cs.id) & "]);});  "
                End If
            Next

            js &= "}" & vbCrLf
            Dim NuevoHTML As String = ""
            For Each lin As String In My.Resources.GoogleMapZonaPunto.Split(vbCr(0))
                If lin.Contains("</head>") Then
                    NuevoHTML &= " <script type='text/javascript'>" & js & "</script>"
                End If
                NuevoHTML &= lin
            Next
            WebBrowser1.DocumentText = NuevoHTML
        End If
    End Sub
    ''' <summary>
    ''' Order matters: double quotes go first because they would end the JS string, HTML encoding
    ''' turns markup characters into entities, and backslashes are doubled last so the JS literal
    ''' decodes back to the original text.
    ''' </summary>
    Private Function Ree(ByVal str As String) As String
        str = str.Replace(vbCrLf, "")
        str = Regex.Replace(str, """", "")
        str = System.Net.WebUtility.HtmlEncode(str)
        ' U+2028 and U+2029 end a string literal in older JavaScript engines, just as CR and LF
        ' do.
        str = Regex.Replace(str, "[\r\n\u2028\u2029]", "")
        str = str.Replace("\", "\\")
        Return str
    End Function
#End Region

    Public Sub Map_Idle()

    End Sub

    Private Sub StatusButtonDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' These integers reach the page through CInt in DocumentCompleted, so the page must use the
    ''' same numbering.
    ''' </summary>
    Public Enum GoogleMapType
        None = 0
        RoadMap = 1
        Terrain = 2
        Hybrid = 3
        Satellite = 4
    End Enum

    ''' <summary>
    ''' Loops pumping Windows messages, so events and script callbacks into this control can run
    ''' during the wait; it returns at once if the document is already Complete.
    ''' </summary>
    Private Sub Esperar()
        While WebBrowser1.ReadyState <> WebBrowserReadyState.Complete
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>
    ''' Opens the browser's print preview for the map currently shown.
    ''' </summary>
    Public Sub Imprimir()
        WebBrowser1.ShowPrintPreviewDialog()
    End Sub
End Class
