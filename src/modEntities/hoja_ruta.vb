Imports MySql.Data.MySqlClient

''' <summary>A route sheet: the documents a vehicle and its driver deliver on one trip.</summary>
Public Class hoja_ruta
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nro As String = ""
    Public Property fechahora As DateTime
    Public Property vehiculo_id As Integer
    Public Property usuario_id As Integer
    Public Property chofer_id As Integer
    Public Property usuario_responsable_id As Integer
    Public Property sucursal_id As Integer
    ''' <summary>
    ''' Each step of the sheet's life is a nullable date, and a set date means the step was reached.
    ''' v_estado and FillListByFilters read these dates together, with liquidada taking precedence
    ''' over the others.
    ''' </summary>
    Public Property despachada As DateTime?
    Public Property descarga_validada As DateTime?
    Public Property liquidada As DateTime?
    Public Property adicionales As String = ""

    Private _lstHojaRutaComprobante As List(Of hoja_ruta_comprobante)
    Public Property lstHojaRutaComprobante As List(Of hoja_ruta_comprobante)
        Get
            ' Loaded once: a saved sheet reads its stops from the database, a new one starts
            ' empty. Each loaded stop gets Hoja_ruta set back to this sheet; a list assigned
            ' through the setter keeps whatever back references it already has.
            If _lstHojaRutaComprobante Is Nothing Then
                _lstHojaRutaComprobante = If(id > 0, Hijos(Of hoja_ruta_comprobante)("hoja_ruta_id", id), New List(Of hoja_ruta_comprobante))
                _lstHojaRutaComprobante.ForEach(Sub(x) x.Hoja_ruta = Me)
            End If
            Return _lstHojaRutaComprobante
        End Get
        Set(value As List(Of hoja_ruta_comprobante))
            _lstHojaRutaComprobante = value
        End Set
    End Property

    ''' <summary>The documents in stop order, for display.</summary>
    Public ReadOnly Property v_ComprobantesHojaRuta As List(Of hoja_ruta_comprobante)
        Get
            ' Deleted stops are left out. Val sorts the order number numerically, so "10" follows
            ' "9" rather than "1".
            Return lstHojaRutaComprobante.Where(Function(x) x.EstadoFila <> "D").OrderBy(Function(x) Val(x.vOrdenAdic)).ToList
        End Get
    End Property

    ''' <summary>Every delivery-note line of the sheet's documents.</summary>
    Public ReadOnly Property vListRemitoLinea As List(Of remito_linea)
        Get
            Return lstHojaRutaComprobante.Where(Function(x) x.remito_id > 0).SelectMany(Function(x) x.Remito.lst_RemitoLinea).ToList
        End Get
    End Property

    Private _Vehiculo As vehiculo, _Usuario As usuario, _ChoferUsuario As usuario, _UsuarioResponsable As usuario, _Chofer As personal
    Public Property Vehiculo As vehiculo
        Get
            ' These lookups cache the first result and do not follow later changes to the id.
            ' After changing vehiculo_id or another id, assign the property too, or it keeps the
            ' old object.
            If _Vehiculo Is Nothing Then _Vehiculo = Uno(Of vehiculo)(vehiculo_id)
            Return _Vehiculo
        End Get
        Set(value As vehiculo)
            _Vehiculo = value
        End Set
    End Property
    Public Property Usuario As usuario
        Get
            If _Usuario Is Nothing Then _Usuario = Uno(Of usuario)(usuario_id)
            Return _Usuario
        End Get
        Set(value As usuario)
            _Usuario = value
        End Set
    End Property
    Public Property ChoferUsuario As usuario
        Get
            If _ChoferUsuario Is Nothing Then _ChoferUsuario = Uno(Of usuario)(chofer_id)
            Return _ChoferUsuario
        End Get
        Set(value As usuario)
            _ChoferUsuario = value
        End Set
    End Property
    Public Property UsuarioResponsable As usuario
        Get
            If _UsuarioResponsable Is Nothing Then _UsuarioResponsable = Uno(Of usuario)(usuario_responsable_id)
            Return _UsuarioResponsable
        End Get
        Set(value As usuario)
            _UsuarioResponsable = value
        End Set
    End Property
    Public Property Chofer As personal
        Get
            If _Chofer Is Nothing Then _Chofer = Uno(Of personal)(chofer_id)
            Return _Chofer
        End Get
        Set(value As personal)
            _Chofer = value
        End Set
    End Property

    Public ReadOnly Property v_despachada As Boolean
        Get
            Return despachada.HasValue
        End Get
    End Property
    Public ReadOnly Property v_descargaValidada As Boolean
        Get
            Return descarga_validada.HasValue
        End Get
    End Property
    Public ReadOnly Property v_liquidada As Boolean
        Get
            Return liquidada.HasValue
        End Get
    End Property

    Public Sub setAdicional(nombre As String, valor As Object)
        ' Dates are stored as yyyy-MM-dd HH:mm:ss so that vFechaHoraHRHastaAdic can parse them
        ' back with the invariant culture. Any other value is passed to adicional.setValor as
        ' given.
        adicionales = adicional.setValor(adicionales, nombre, If(TypeOf valor Is Date, CDate(valor).ToString("yyyy-MM-dd HH:mm:ss"), valor))
    End Sub

    ''' <summary>The end of the sheet's shift (extra value "hora_hasta"); the start when it was never set.</summary>
    Public ReadOnly Property vFechaHoraHRHastaAdic As DateTime
        Get
            Dim s = adicional.getValor(adicionales, "hora_hasta")
            ' An unset key yields the sheet's own fechahora; a stored text that is not a valid
            ' date makes Date.Parse throw.
            Return If(s = "", fechahora, Date.Parse(s, Globalization.CultureInfo.InvariantCulture))
        End Get
    End Property

    Private _reciboLineaPorFactura As Dictionary(Of Integer, List(Of recibo_linea))
    ''' <summary>
    ''' Receives a map from invoice id to that invoice's receipt lines; vReciboLineasDeFactura
    ''' answers from it without a query.
    ''' </summary>
    Public WriteOnly Property setReciboLineaPorFactura As Dictionary(Of Integer, List(Of recibo_linea))
        Set(value As Dictionary(Of Integer, List(Of recibo_linea)))
            _reciboLineaPorFactura = value
        End Set
    End Property
    ''' <summary>The receipt lines of an invoice of the sheet, as preloaded.</summary>
    Public Function vReciboLineasDeFactura(facturaId As Integer) As List(Of recibo_linea)
        Dim l As List(Of recibo_linea) = Nothing
        ' An invoice missing from the map, or no map at all, falls back to querying that single
        ' invoice on the session's connection. The result is not cached.
        If _reciboLineaPorFactura IsNot Nothing AndAlso _reciboLineaPorFactura.TryGetValue(facturaId, l) Then Return l
        Return recibo_linea.FillListByFacturaIds(New List(Of Integer) From {facturaId}, ClsVariablesSesion.Instancia.getConn)
    End Function

    ''' <summary>
    ''' Shared across all sheets: one 16×16 bitmap per colour name, created on first use. Every
    ''' caller gets the same Image instance, so disposing it would break the others.
    ''' </summary>
    Private Shared ReadOnly _imgEstado As New Dictionary(Of String, Image)
    ''' <summary>A square of the state's colour: new, dispatched, unloaded, settled.</summary>
    Public ReadOnly Property v_estado As Image
        Get
            ' Precedence is settled, then unloaded, then dispatched, else new: a sheet with both
            ' despachada and liquidada set shows SteelBlue.
            Dim c = If(v_liquidada, Color.SteelBlue, If(v_descargaValidada, Color.Orange, If(v_despachada, Color.ForestGreen, Color.Gainsboro)))
            ' The lock keeps two threads from creating and storing the same colour's bitmap at
            ' once.
            SyncLock _imgEstado
                If Not _imgEstado.ContainsKey(c.Name) Then
                    Dim b As New Bitmap(16, 16)
                    Using g = Graphics.FromImage(b) : g.Clear(c) : End Using
                    _imgEstado(c.Name) = b
                End If
                Return _imgEstado(c.Name)
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property v_VehiculoDescripcion As String
        Get
            Return Vehiculo.vChapaMarcaModelo
        End Get
    End Property
    Public ReadOnly Property vVehiculoChapa As String
        Get
            Return Vehiculo.chapa
        End Get
    End Property
    ''' <summary>The driver's name, whether chofer_id names a user or a staff member.</summary>
    Public ReadOnly Property vChoferNombre As String
        Get
            ' The user's name wins; the staff name is used only when the user lookup yields an
            ' empty or null name.
            Dim n = ChoferUsuario.ApeyNom
            Return If(String.IsNullOrEmpty(n), Chofer.ApeyNom, n)
        End Get
    End Property
    Public ReadOnly Property v_CheferNombre As String
        Get
            Return vChoferNombre
        End Get
    End Property
    Public ReadOnly Property vUsuarioResponsable As String
        Get
            Return UsuarioResponsable.ApeyNom
        End Get
    End Property
    Public ReadOnly Property vUsuarioApeyNom As String
        Get
            Return Usuario.ApeyNom
        End Get
    End Property
    Public ReadOnly Property vCantClientes As Integer
        Get
            ' Counts distinct clients among the non-deleted stops. The key is the stop's branch id
            ' when it has one, otherwise its invoice's entity id negated so it cannot collide with
            ' a branch id. Example: branch 7 and entity 7 give keys 7 and -7, so two clients.
            Return v_ComprobantesHojaRuta.Select(Function(x) If(x.cliente_sucursal_id > 0, x.cliente_sucursal_id, -x.Factura.entidad_id)).Distinct.Count
        End Get
    End Property

    ''' <summary>The next sheet number of the session's branch.</summary>
    Public Function ReturnLastNro() As Integer
        Dim s = ClsVariablesSesion.Instancia
        ' Takes nro from its sixth character on, casts it to an unsigned number and keeps the
        ' largest within the session's branch, using the session's connection and transaction.
        Dim v = Escalar("SELECT MAX(CAST(SUBSTRING(nro, 6) AS UNSIGNED)) FROM hoja_ruta WHERE sucursal_id = @p0", s.getConn, s.getTrn, s.Sucursal.id)
        ' With no sheet yet the query yields NULL, so the first number is 1; a largest of 41
        ' returns 42.
        Return If(IsDBNull(v) OrElse v Is Nothing, 0, CInt(v)) + 1
    End Function

    ''' <summary>Marks the sheet dispatched (now) or returned (no date).</summary>
    Public Sub UpdateDespachada(despachar As Boolean, Optional trn As MySqlTransaction = Nothing)
        ' The dispatch time comes from the session clock, and returning a sheet clears it to
        ' Nothing. The field is updated in memory first and then written alone to the row, leaving
        ' other columns untouched.
        despachada = If(despachar, ClsVariablesSesion.Instancia.FechaHora, CType(Nothing, DateTime?))
        Ejecutar("UPDATE hoja_ruta SET despachada = @p0 WHERE id = @p1", ClsVariablesSesion.Instancia.getConn, trn, despachada, id)
    End Sub

    ''' <summary>The sheets of the date range in any of the states given ("todas"/"TODAS", "nuevas"/"NUEVA", "despachadas"/"DESPACHADA", "descargadas"/"DESCARGADA", "liquidadas"/"LIQUIDADA").</summary>
    Public Shared Function FillListByFilters(desde As Date, hasta As Date, estados As List(Of String), conn As MySqlConnection) As List(Of hoja_ruta)
        Dim conds As New List(Of String)
        ' Each state is trimmed, upper-cased and stripped of trailing S, so "despachadas" and
        ' "DESPACHADA" both become DESPACHADA. A Nothing list means no state filter.
        For Each e In If(estados, New List(Of String)).Select(Function(x) x.Trim.ToUpper.TrimEnd("S"c))
            Select Case e
                ' TODA discards any condition gathered so far and stops, so the date range alone
                ' applies. Unknown words add nothing, and if none match, sheets in every state are
                ' returned.
                Case "TODA" : conds.Clear() : Exit For
                Case "NUEVA" : conds.Add("(despachada IS NULL AND liquidada IS NULL)")
                Case "DESPACHADA" : conds.Add("(despachada IS NOT NULL AND descarga_validada IS NULL AND liquidada IS NULL)")
                Case "DESCARGADA" : conds.Add("(descarga_validada IS NOT NULL AND liquidada IS NULL)")
                Case "LIQUIDADA" : conds.Add("(liquidada IS NOT NULL)")
            End Select
        Next
        Dim sql = "SELECT * FROM hoja_ruta WHERE fechahora >= @p0 AND fechahora < @p1"
        If conds.Count > 0 Then sql &= " AND (" & String.Join(" OR ", conds) & ")"
        ' The range runs from desde at midnight up to, but not including, the day after hasta, so
        ' desde equal to hasta covers that whole day.
        Return FillList(Of hoja_ruta)(sql & " ORDER BY nro", conn, ClsVariablesSesion.Instancia.getTrn, desde.Date, hasta.Date.AddDays(1))
    End Function

    Public Shared Function FillListByFecha(fecha As Date, conn As MySqlConnection) As List(Of hoja_ruta)
        ' Returns the sheets of one day, in every state.
        Return FillListByFilters(fecha, fecha, Nothing, conn)
    End Function

End Class
