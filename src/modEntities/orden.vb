Imports MySql.Data.MySqlClient

''' <summary>A work order (orden de trabajo) for a vehicle or a piece of equipment.</summary>
Public Class orden
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nro_orden As String = ""
    Public Property fecha_hora As DateTime = #1/1/1900#
    ''' <summary>
    ''' The commitment date defaults to today's date.
    ''' </summary>
    Public Property fecha_compromiso As DateTime = Today
    Public Property observaciones As String = ""
    Public Property anulado As Boolean
    Public Property facturada As Boolean
    Public Property sucursal_id As Integer
    Public Property cliente_id As Integer
    Public Property cliente_sucursal_id As Integer
    Public Property vehiculo_id As Integer
    Public Property equipo_id As Integer
    Public Property usuario_id As Integer
    ''' <summary>
    ''' Extra named values, read through getAdicional (for example latitud and longitud below).
    ''' </summary>
    Public Property adicionales As String = ""

#Region "Relaciones"
    Private _Sucursal As sucursal
    Public Property Sucursal As sucursal
        Get
            ' Reloaded whenever sucursal_id differs from the cached branch's id; setting Nothing
            ' keeps the old sucursal_id.
            If _Sucursal Is Nothing OrElse _Sucursal.id <> sucursal_id Then _Sucursal = PorId(Of sucursal)(sucursal_id)
            Return _Sucursal
        End Get
        Set(value As sucursal)
            _Sucursal = value
            If value IsNot Nothing Then sucursal_id = value.id
        End Set
    End Property

    Private _Cliente As cliente
    Public Property Cliente As cliente
        Get
            ' With cliente_id at 0, an already cached client is kept; otherwise a mismatched id
            ' causes a reload, and the setter keeps cliente_id in step.
            If _Cliente Is Nothing OrElse (cliente_id > 0 AndAlso _Cliente.id <> cliente_id) Then _Cliente = PorId(Of cliente)(cliente_id)
            Return _Cliente
        End Get
        Set(value As cliente)
            _Cliente = value
            cliente_id = If(value Is Nothing, 0, value.id)
        End Set
    End Property

    Private _ClienteSucursal As cliente_sucursal
    Public Property ClienteSucursal As cliente_sucursal
        Get
            ' Same rule as Cliente, keyed on cliente_sucursal_id.
            If _ClienteSucursal Is Nothing OrElse (cliente_sucursal_id > 0 AndAlso _ClienteSucursal.id <> cliente_sucursal_id) Then _ClienteSucursal = PorId(Of cliente_sucursal)(cliente_sucursal_id)
            Return _ClienteSucursal
        End Get
        Set(value As cliente_sucursal)
            _ClienteSucursal = value
            cliente_sucursal_id = If(value Is Nothing, 0, value.id)
        End Set
    End Property

    Private _Vehiculo As vehiculo
    Public Property Vehiculo As vehiculo
        Get
            ' The setter does not touch vehiculo_id, so when vehiculo_id is above 0, an assigned
            ' vehicle with another id is replaced on the next read.
            If _Vehiculo Is Nothing OrElse (vehiculo_id > 0 AndAlso _Vehiculo.id <> vehiculo_id) Then _Vehiculo = PorId(Of vehiculo)(vehiculo_id)
            Return _Vehiculo
        End Get
        Set(value As vehiculo)
            _Vehiculo = value
        End Set
    End Property

    Private _Equipo As equipo
    Public Property Equipo As equipo
        Get
            ' Same rule as Vehiculo, keyed on equipo_id.
            If _Equipo Is Nothing OrElse (equipo_id > 0 AndAlso _Equipo.id <> equipo_id) Then _Equipo = PorId(Of equipo)(equipo_id)
            Return _Equipo
        End Get
        Set(value As equipo)
            _Equipo = value
        End Set
    End Property

    Private _lst_OrdenTrabajo As List(Of orden_trabajo)
    Public Property lst_OrdenTrabajo As List(Of orden_trabajo)
        Get
            ' Each child list is loaded by orden_id on its first read and then kept;
            ' CargarRelaciones fills these caches for many orders at once.
            If _lst_OrdenTrabajo Is Nothing Then _lst_OrdenTrabajo = PorColumna(Of orden_trabajo)("orden_id", id)
            Return _lst_OrdenTrabajo
        End Get
        Set(value As List(Of orden_trabajo))
            _lst_OrdenTrabajo = value
        End Set
    End Property

    Private _lst_OrdenProducto_stk As List(Of orden_producto_stk)
    Public Property lst_OrdenProducto_stk As List(Of orden_producto_stk)
        Get
            If _lst_OrdenProducto_stk Is Nothing Then _lst_OrdenProducto_stk = PorColumna(Of orden_producto_stk)("orden_id", id)
            Return _lst_OrdenProducto_stk
        End Get
        Set(value As List(Of orden_producto_stk))
            _lst_OrdenProducto_stk = value
        End Set
    End Property

    Private _lst_OrdenCaracteristica As List(Of orden_caracteristica)
    Public Property lst_OrdenCaracteristica As List(Of orden_caracteristica)
        Get
            If _lst_OrdenCaracteristica Is Nothing Then _lst_OrdenCaracteristica = PorColumna(Of orden_caracteristica)("orden_id", id)
            Return _lst_OrdenCaracteristica
        End Get
        Set(value As List(Of orden_caracteristica))
            _lst_OrdenCaracteristica = value
        End Set
    End Property

    Private _lst_OrdenLinea As List(Of orden_linea)
    Public Property lst_OrdenLinea As List(Of orden_linea)
        Get
            ' Sorted by the orden column, then by id, which vUltimaLinea and v_UsuarioRegistro
            ' depend on.
            If _lst_OrdenLinea Is Nothing Then _lst_OrdenLinea = PorColumna(Of orden_linea)("orden_id", id, "orden, id")
            Return _lst_OrdenLinea
        End Get
        Set(value As List(Of orden_linea))
            _lst_OrdenLinea = value
        End Set
    End Property

    Private _lst_Foto As List(Of foto)
    Public Property lst_Foto As List(Of foto)
        Get
            If _lst_Foto Is Nothing Then _lst_Foto = PorColumna(Of foto)("orden_id", id)
            Return _lst_Foto
        End Get
        Set(value As List(Of foto))
            _lst_Foto = value
        End Set
    End Property

    Private _lst_FacturaLinea As List(Of factura_linea)
    ''' <summary>The invoice lines the order was billed on.</summary>
    Public Property lst_FacturaLinea As List(Of factura_linea)
        Get
            ' The invoice lines that carry this order's id.
            If _lst_FacturaLinea Is Nothing Then _lst_FacturaLinea = PorColumna(Of factura_linea)("orden_id", id)
            Return _lst_FacturaLinea
        End Get
        Set(value As List(Of factura_linea))
            _lst_FacturaLinea = value
        End Set
    End Property

    Private _EquipoEstadoOrden As equipo_estado_operacion
    ''' <summary>The equipment state this order was taken with (a new, unsaved link when it has none).</summary>
    Public Property EquipoEstadoOrden As equipo_estado_operacion
        Get
            If _EquipoEstadoOrden Is Nothing Then
                ' An unsaved order skips the query; otherwise the newest link (highest id) is
                ' taken.
                _EquipoEstadoOrden = If(id = 0, Nothing, FillOne(Of equipo_estado_operacion)("SELECT * FROM equipo_estado_operacion WHERE orden_id = @p0 ORDER BY id DESC", Conn, Trn, id))
                ' When no link exists, a new unsaved one is cached, so later reads return that
                ' same object and never Nothing.
                If _EquipoEstadoOrden Is Nothing Then _EquipoEstadoOrden = New equipo_estado_operacion
            End If
            Return _EquipoEstadoOrden
        End Get
        Set(value As equipo_estado_operacion)
            _EquipoEstadoOrden = value
        End Set
    End Property
#End Region

#Region "Calculados"
    ''' <summary>The last state line (a new one for this order when it has none).</summary>
    Public ReadOnly Property vUltimaLinea As orden_linea
        Get
            ' The highest orden wins, and id breaks ties; with no lines, a new line tied to this
            ' order is returned, so v_Estado is that line's default estado.
            Dim l = lst_OrdenLinea.OrderBy(Function(x) x.orden).ThenBy(Function(x) x.id).LastOrDefault
            Return If(l, New orden_linea With {.orden_id = id})
        End Get
    End Property

    Public ReadOnly Property v_Estado As String
        Get
            Return vUltimaLinea.estado
        End Get
    End Property

    ''' <summary>The characteristic of type ORDEN.ESTADO named as the order's state (its colour marks the state), 0 when there is none.</summary>
    Public ReadOnly Property id_orden_estado As Integer
        Get
            Dim estado = v_Estado
            ' Searches the characteristics already held by ClsEnumerados for an exact text match
            ' on the state, without querying the database.
            Dim c = ClsEnumerados.Instancia.lstCaracteristica.Find(Function(x) x.tipo = "ORDEN.ESTADO" AndAlso x.descripcion = estado)
            Return If(c Is Nothing, 0, c.id)
        End Get
    End Property

    Public ReadOnly Property v_precioTotal As Decimal
        Get
            ' Rows marked "D" and voided rows are left out; the total is the price subtotals of
            ' the work lines plus the subtotals of the product lines.
            Return lst_OrdenTrabajo.Where(Function(x) x.EstadoFila <> "D" AndAlso Not x.vAnulado).Sum(Function(x) x.vSubTotalPrecio) +
                   lst_OrdenProducto_stk.Where(Function(x) x.EstadoFila <> "D" AndAlso Not x.vAnulado).Sum(Function(x) x.vSubTotal)
        End Get
    End Property

    Public ReadOnly Property v_ClienteAyN As String
        Get
            ' Gives "" when the name is Nothing; Cliente itself must not be Nothing here.
            Return If(Cliente.ApeyNom, "")
        End Get
    End Property

    Public ReadOnly Property vClienteSucursal As String
        Get
            Return If(ClienteSucursal.nombre, "")
        End Get
    End Property

    Public ReadOnly Property vSucursal As String
        Get
            Return If(Sucursal.nombre, "")
        End Get
    End Property

    Public ReadOnly Property vVehiculo As String
        Get
            ' With vehiculo_id 0, this returns "" without loading a vehicle.
            Return If(vehiculo_id = 0, "", Vehiculo.vChapaMarcaModelo)
        End Get
    End Property

    Public ReadOnly Property vEquipo As String
        Get
            ' With equipo_id 0, this returns "" without loading equipment.
            Return If(equipo_id = 0, "", Equipo.vCodigoMarcaModelo)
        End Get
    End Property

    Public ReadOnly Property vObservaciones As String
        Get
            Return observaciones
        End Get
    End Property

    ''' <summary>The user who entered the order (the user of its first state line).</summary>
    Public ReadOnly Property v_UsuarioRegistro As String
        Get
            ' Takes the lowest orden, with no tie-break by id, unlike vUltimaLinea.
            Dim l = lst_OrdenLinea.OrderBy(Function(x) x.orden).FirstOrDefault
            Return If(l Is Nothing, "", l.Usuario.ApeyNom)
        End Get
    End Property

    ''' <summary>The quotes the order's lines come from.</summary>
    Public ReadOnly Property vLstPresupuestos As List(Of presupuesto)
        Get
            ' Quote line ids are gathered from the work and product lines not marked "D"; zeros
            ' and repeats are dropped, so links 5, 5, 0, 7 give ids 5 and 7.
            Dim ids = lst_OrdenTrabajo.Where(Function(x) x.EstadoFila <> "D").Select(Function(x) x.presupuesto_linea_id).Concat(
                      lst_OrdenProducto_stk.Where(Function(x) x.EstadoFila <> "D").Select(Function(x) x.presupuesto_linea_id)).Where(Function(x) x > 0).Distinct.ToList
            ' Two queries: first the quote lines, then the quotes they belong to; the result is
            ' not cached.
            Dim lineas = FillListIn(Of presupuesto_linea)("id", ids, Conn, Trn)
            Return FillListIn(Of presupuesto)("id", lineas.Select(Function(x) x.presupuesto_id), Conn, Trn)
        End Get
    End Property

    Private _vVehiculoEstado As vehiculo_estado
    ''' <summary>The vehicle check-in of the order: the one its quotes are linked to (a new one for the vehicle when none).</summary>
    Public Property vVehiculoEstado As vehiculo_estado
        Get
            If _vVehiculoEstado Is Nothing Then
                ' Uses the first quote whose link has vehiculo_estado_id above 0; without one, a
                ' new check-in for the order's vehicle is built and cached.
                Dim vep = vLstPresupuestos.Select(Function(p) p.VehiculoEstadoPresupuesto).FirstOrDefault(Function(x) x.vehiculo_estado_id > 0)
                _vVehiculoEstado = If(vep Is Nothing, New vehiculo_estado With {.vehiculo_id = vehiculo_id}, vep.Vehiculo_estado)
            End If
            Return _vVehiculoEstado
        End Get
        Set(value As vehiculo_estado)
            _vVehiculoEstado = value
        End Set
    End Property

    Public ReadOnly Property vEquipoEstado As equipo_estado
        Get
            ' EquipoEstadoOrden never returns Nothing, so this can always read its Equipo_estado.
            Return EquipoEstadoOrden.Equipo_estado
        End Get
    End Property

    Public ReadOnly Property vAdicLatitud As Double
        Get
            ' Val reads the text with a period as the decimal separator; a missing or non-numeric
            ' value gives 0.
            Return Val(Me.getAdicional("latitud"))
        End Get
    End Property

    Public ReadOnly Property vAdicLongitud As Double
        Get
            Return Val(Me.getAdicional("longitud"))
        End Get
    End Property
#End Region

    Public Function getSourceLineasOrden() As List(Of orden_linea_vista)
        ' The rows are built by orden_linea_vista.Armar from this order.
        Return orden_linea_vista.Armar(Me)
    End Function

    ''' <summary>The next number of the branch's orders (the number after the "SSSS-").</summary>
    Public Function ReturnLastNro(sucursal_id As Integer) As Integer
        ' Takes the digits after the last "-", casts them to a number and finds the maximum for
        ' the branch; for example, "0001-00000041" gives 41.
        Dim v = Escalar("SELECT MAX(CAST(SUBSTRING_INDEX(nro_orden, '-', -1) AS UNSIGNED)) FROM orden WHERE sucursal_id = @p0", Conn, Trn, sucursal_id)
        ' MAX returns NULL when the branch has no orders, so the first number is 1; otherwise it
        ' is the maximum plus 1, so 41 gives 42.
        Return If(IsDBNull(v) OrElse v Is Nothing, 0, CInt(v)) + 1
    End Function

    Public Function ReturnLastNro() As Integer
        ' Uses the order's own branch, or the session's branch when sucursal_id is 0.
        Return ReturnLastNro(If(sucursal_id > 0, sucursal_id, ClsVariablesSesion.Instancia.Sucursal.id))
    End Function

    Public Function NroRepetido() As Boolean
        ' The id filter keeps an order from matching itself; a new order (id 0) is compared with
        ' every stored order.
        Return CInt(Escalar("SELECT COUNT(*) FROM orden WHERE nro_orden = @p0 AND id <> @p1", Conn, Trn, nro_orden, id)) > 0
    End Function

    ''' <summary>Drops the loaded lines and relations so they are read again.</summary>
    Public Sub Refresh()
        ' An unsaved order is not read again.
        If id > 0 Then FillByorden(id, Conn)
    End Sub

    Public Sub FillByorden(id As Integer, conn As MySqlConnection)
        Dim o = FillOne(Of orden)("SELECT * FROM orden WHERE id = @p0", conn, Trn, id)
        ' Copies the stored row onto this same instance, so existing references see the new
        ' values; when no row is found, nothing changes.
        If o IsNot Nothing Then Copiar(o, Me)
    End Sub

    ''' <summary>A copy to edit: the lines are copied too, so cancelling the edit leaves this one as it was.</summary>
    Public Function Clone() As orden
        Dim c = DirectCast(MemberwiseClone(), orden)
        ' Reading each list here loads it first if needed; work and product lines are cloned one
        ' by one, so editing them in the copy leaves the original untouched.
        c._lst_OrdenTrabajo = lst_OrdenTrabajo.Select(Function(x) x.Clone).ToList
        c._lst_OrdenProducto_stk = lst_OrdenProducto_stk.Select(Function(x) x.Clone).ToList
        ' Characteristics, state lines and photos get new lists holding the same objects: adding
        ' or removing items in the copy is independent, but editing a shared item changes both.
        c._lst_OrdenCaracteristica = New List(Of orden_caracteristica)(lst_OrdenCaracteristica)
        c._lst_OrdenLinea = New List(Of orden_linea)(lst_OrdenLinea)
        c._lst_Foto = New List(Of foto)(lst_Foto)
        Return c
    End Function

    Private Shared Function Filtro(porCompromiso As Boolean) As String
        ' Parameters @p1 and @p2 are kept for the two ends of the date range (BETWEEN includes
        ' both), so the callers put their other values at @p0, @p3 and @p4.
        Return If(porCompromiso, " fecha_compromiso", " fecha_hora") & " BETWEEN @p1 AND @p2"
    End Function

    Public Shared Function FillListByVehiculo(vehiculo_id As Integer, conn As MySqlConnection, desde As Date, hasta As Date, Optional porCompromiso As Boolean = False) As List(Of orden)
        Return FillList(Of orden)("SELECT * FROM orden WHERE vehiculo_id = @p0 AND" & Filtro(porCompromiso) & " ORDER BY id", conn, Trn, vehiculo_id, desde, hasta)
    End Function

    ''' <summary>Orders of a piece of equipment or of a customer branch (whichever id is not 0) in the dates, optionally of one branch.</summary>
    Public Shared Function FillListByEquipoClienteSucursal(equipo_id As Integer, cliente_sucursal_id As Integer, desde As Date, hasta As Date, Optional sucursal_id As Integer = 0, Optional porCompromiso As Boolean = False) As List(Of orden)
        ' A value of 0 at @p0, @p3 or @p4 turns off that filter; the arguments map in order to @p0
        ' to @p4: equipo_id, desde, hasta, cliente_sucursal_id, sucursal_id.
        Return FillList(Of orden)("SELECT * FROM orden WHERE (@p0 = 0 OR equipo_id = @p0) AND (@p3 = 0 OR cliente_sucursal_id = @p3) AND (@p4 = 0 OR sucursal_id = @p4) AND" & Filtro(porCompromiso) & " ORDER BY id",
                                  Conn, Trn, equipo_id, desde, hasta, cliente_sucursal_id, sucursal_id)
    End Function

    ''' <summary>Orders of a customer in the dates, optionally of one branch.</summary>
    Public Shared Function FillListByCliente(cliente_id As Integer, desde As Date, hasta As Date, Optional sucursal_id As Integer = 0, Optional porCompromiso As Boolean = False) As List(Of orden)
        ' Here only the branch (@p3) can be turned off with 0; the customer is always matched.
        Return FillList(Of orden)("SELECT * FROM orden WHERE cliente_id = @p0 AND (@p3 = 0 OR sucursal_id = @p3) AND" & Filtro(porCompromiso) & " ORDER BY id", Conn, Trn, cliente_id, desde, hasta, sucursal_id)
    End Function

    ''' <summary>Loads the lines of every order of the list in one query per table.</summary>
    Public Shared Sub CargarRelaciones(lst As List(Of orden))
        ' Does nothing for Nothing or an empty list.
        If lst Is Nothing OrElse lst.Count = 0 Then Return
        Dim ids = lst.Select(Function(x) x.id).ToList
        ' One query per table for the whole list instead of one per order; state lines use the
        ' same order as lst_OrdenLinea, while photos and invoice lines are still loaded lazily.
        Dim lineas = FillListIn(Of orden_linea)("orden_id", ids, Conn, Trn, " ORDER BY orden, id")
        Dim trabajos = FillListIn(Of orden_trabajo)("orden_id", ids, Conn, Trn)
        Dim productos = FillListIn(Of orden_producto_stk)("orden_id", ids, Conn, Trn)
        Dim caracteristicas = FillListIn(Of orden_caracteristica)("orden_id", ids, Conn, Trn)
        For Each o In lst
            Dim oid = o.id
            ' FindAll returns an empty list, never Nothing, when an order has no rows, so the lazy
            ' getters do not query again for that order.
            o._lst_OrdenLinea = lineas.FindAll(Function(x) x.orden_id = oid)
            o._lst_OrdenTrabajo = trabajos.FindAll(Function(x) x.orden_id = oid)
            o._lst_OrdenProducto_stk = productos.FindAll(Function(x) x.orden_id = oid)
            o._lst_OrdenCaracteristica = caracteristicas.FindAll(Function(x) x.orden_id = oid)
        Next
    End Sub

End Class
