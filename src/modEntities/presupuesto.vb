Imports MySql.Data.MySqlClient

''' <summary>A quote for a client, with its vehicle or equipment, its lines and its characteristics.</summary>
Partial Public Class presupuesto
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nro_presupuesto As String = ""
    Public Property fechahora As DateTime
    Public Property observaciones As String = ""
    Public Property entidad_id As Integer
    Public Property vehiculo_id As Integer
    Public Property equipo_id As Integer
    Public Property cliente_sucursal_id As Integer
    Public Property forma_pago_id As Integer
    Public Property usuario_id As Integer
    Public Property sucursal_id As Integer
    ''' <summary>
    ''' Holds extra keyed values read and written through getAdicional and setAdicional, such as
    ''' foto_id, vencimiento and comunicacion_id.
    ''' </summary>
    Public Property adicionales As String = ""

    ''' <summary>
    ''' Read from the session singleton on every access, so each lazy load below runs on the
    ''' session's current connection and transaction.
    ''' </summary>
    Private Shared ReadOnly Property Conn As MySqlConnection
        Get
            Return ClsVariablesSesion.Instancia.getConn
        End Get
    End Property

    Private Shared ReadOnly Property Trn As MySqlTransaction
        Get
            Return ClsVariablesSesion.Instancia.getTrn
        End Get
    End Property

    ''' <summary>
    ''' Id 0 returns a new T without a query, and a missing row also falls back to a new T, so
    ''' relation getters never hand out Nothing. The table name is joined into the SQL text, so it
    ''' must come from a literal as in the callers here.
    ''' </summary>
    Private Shared Function Uno(Of T As New)(tabla As String, id As Integer) As T
        If id = 0 Then Return New T
        Return If(FillOne(Of T)("SELECT * FROM `" & tabla & "` WHERE id = @p0", Conn, Trn, id), New T)
    End Function

#Region "Relaciones"
    Private _Cliente As cliente
    ''' <summary>The client; entidad_id holds the client's id.</summary>
    Public Property Cliente As cliente
        Get
            ' Reloads when the cached client's id differs from entidad_id, except when entidad_id
            ' is 0. In that case a client already cached, for instance one assigned through the
            ' setter, keeps being returned.
            If _Cliente Is Nothing OrElse (_Cliente.id <> entidad_id AndAlso entidad_id <> 0) Then _Cliente = Uno(Of cliente)("cliente", entidad_id)
            Return _Cliente
        End Get
        Set(value As cliente)
            _Cliente = value
            ' Keeps entidad_id in step with the assigned client. Assigning Nothing leaves
            ' entidad_id as it was, so the next read reloads from it.
            If value IsNot Nothing Then entidad_id = value.id
        End Set
    End Property

    Private _Vehiculo As vehiculo
    Public Property Vehiculo As vehiculo
        Get
            ' Unlike Cliente, no id check is made here: changing vehiculo_id after the first read
            ' keeps returning the old vehicle until Vehiculo is assigned again.
            If _Vehiculo Is Nothing Then _Vehiculo = Uno(Of vehiculo)("vehiculo", vehiculo_id)
            Return _Vehiculo
        End Get
        Set(value As vehiculo)
            _Vehiculo = value
        End Set
    End Property

    Private _Equipo As equipo
    Public Property Equipo As equipo
        Get
            ' Same caching as Vehiculo: a later change to equipo_id is not picked up.
            If _Equipo Is Nothing Then _Equipo = Uno(Of equipo)("equipo", equipo_id)
            Return _Equipo
        End Get
        Set(value As equipo)
            _Equipo = value
        End Set
    End Property

    Private _Usuario As usuario
    Public Property Usuario As usuario
        Get
            ' The id comparison makes Usuario, like Sucursal below, follow changes to its foreign
            ' key.
            If _Usuario Is Nothing OrElse _Usuario.id <> usuario_id Then _Usuario = Uno(Of usuario)("usuario", usuario_id)
            Return _Usuario
        End Get
        Set(value As usuario)
            _Usuario = value
        End Set
    End Property

    Private _Sucursal As sucursal
    Public Property Sucursal As sucursal
        Get
            If _Sucursal Is Nothing OrElse _Sucursal.id <> sucursal_id Then _Sucursal = Uno(Of sucursal)("sucursal", sucursal_id)
            Return _Sucursal
        End Get
        Set(value As sucursal)
            _Sucursal = value
        End Set
    End Property

    Private _VehiculoEstadoPresupuesto As vehiculo_estado_presupuesto
    ''' <summary>The link to the vehicle check-in; assigning Nothing starts a new, empty link.</summary>
    Public Property VehiculoEstadoPresupuesto As vehiculo_estado_presupuesto
        Get
            If _VehiculoEstadoPresupuesto Is Nothing Then
                ' Only a saved quote (id above 0) queries, and it takes the newest link by id.
                ' Otherwise, or when no row exists, an empty link is created with EstadoFila set
                ' to Nothing.
                If id > 0 Then _VehiculoEstadoPresupuesto = FillOne(Of vehiculo_estado_presupuesto)("SELECT * FROM vehiculo_estado_presupuesto WHERE presupuesto_id = @p0 ORDER BY id DESC", Conn, Trn, id)
                If _VehiculoEstadoPresupuesto Is Nothing Then _VehiculoEstadoPresupuesto = New vehiculo_estado_presupuesto With {.EstadoFila = Nothing}
            End If
            Return _VehiculoEstadoPresupuesto
        End Get
        Set(value As vehiculo_estado_presupuesto)
            ' The setter turns Nothing into a fresh instance, so the getter will not query again
            ' for this quote.
            _VehiculoEstadoPresupuesto = If(value, New vehiculo_estado_presupuesto)
        End Set
    End Property

    Private _EquipoEstadoPresupuesto As equipo_estado_operacion
    ''' <summary>The link to the equipment state; assigning Nothing starts a new, empty link.</summary>
    Public Property EquipoEstadoPresupuesto As equipo_estado_operacion
        Get
            If _EquipoEstadoPresupuesto Is Nothing Then
                If id > 0 Then _EquipoEstadoPresupuesto = FillOne(Of equipo_estado_operacion)("SELECT * FROM equipo_estado_operacion WHERE presupuesto_id = @p0 ORDER BY id DESC", Conn, Trn, id)
                If _EquipoEstadoPresupuesto Is Nothing Then _EquipoEstadoPresupuesto = New equipo_estado_operacion With {.EstadoFila = Nothing}
            End If
            Return _EquipoEstadoPresupuesto
        End Get
        Set(value As equipo_estado_operacion)
            _EquipoEstadoPresupuesto = If(value, New equipo_estado_operacion)
        End Set
    End Property

    Private _Tramite_linea As tramite_linea
    Public Property Tramite_linea As tramite_linea
        Get
            If _Tramite_linea Is Nothing Then
                ' Same pattern as the state links: the newest procedure line, or a new empty one.
                If id > 0 Then _Tramite_linea = FillOne(Of tramite_linea)("SELECT * FROM tramite_linea WHERE presupuesto_id = @p0 ORDER BY id DESC", Conn, Trn, id)
                If _Tramite_linea Is Nothing Then _Tramite_linea = New tramite_linea
            End If
            Return _Tramite_linea
        End Get
        Set(value As tramite_linea)
            _Tramite_linea = value
        End Set
    End Property

    Private _lstPresupuestoLinea As List(Of presupuesto_linea)
    Public Property lstPresupuestoLinea As List(Of presupuesto_linea)
        Get
            If _lstPresupuestoLinea Is Nothing Then
                ' Lines are ordered by id. Each line's Presupuesto is pointed back at this object,
                ' so line properties that reach the quote do not load a second copy.
                _lstPresupuestoLinea = If(id > 0, FillList(Of presupuesto_linea)("SELECT * FROM presupuesto_linea WHERE presupuesto_id = @p0 ORDER BY id", Conn, Trn, id), New List(Of presupuesto_linea))
                For Each l In _lstPresupuestoLinea : l.Presupuesto = Me : Next
            End If
            Return _lstPresupuestoLinea
        End Get
        Set(value As List(Of presupuesto_linea))
            _lstPresupuestoLinea = value
        End Set
    End Property

    ''' <summary>The delivery orders made from the quote.</summary>
    Public Property lstOrdenEntrega As New List(Of orden_entrega)

    Private _lst_PresupuestoCaracteristica As List(Of presupuesto_caracteristica)
    Public Property lst_PresupuestoCaracteristica As List(Of presupuesto_caracteristica)
        Get
            If _lst_PresupuestoCaracteristica Is Nothing Then
                ' Ordered by inicio. Unlike the lines, these rows get no back-reference to this
                ' quote.
                _lst_PresupuestoCaracteristica = If(id > 0, FillList(Of presupuesto_caracteristica)("SELECT * FROM presupuesto_caracteristica WHERE presupuesto_id = @p0 ORDER BY inicio", Conn, Trn, id), New List(Of presupuesto_caracteristica))
            End If
            Return _lst_PresupuestoCaracteristica
        End Get
        Set(value As List(Of presupuesto_caracteristica))
            _lst_PresupuestoCaracteristica = value
        End Set
    End Property
#End Region


#Region "Valores calculados"
    Private Function Activas() As List(Of presupuesto_linea)
        ' Skips rows whose EstadoFila is "D". Each call builds a new list and forces the lines to
        ' load.
        Return lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D")
    End Function

    Public ReadOnly Property vCliente As String
        Get
            ' Cliente never returns Nothing, so the fallback only covers a null ApeyNom.
            Return If(Cliente.ApeyNom, "").Trim
        End Get
    End Property

    Public ReadOnly Property vVehiculo As String
        Get
            Return If(Vehiculo.vChapaMarcaModelo, "").Trim
        End Get
    End Property

    Public ReadOnly Property vEquipo As String
        Get
            Return If(Equipo.vCodigoMarcaModelo, "").Trim
        End Get
    End Property

    Public ReadOnly Property vClienteVehiculo As String
        Get
            ' Empty parts are dropped so no stray " - " appears. A quote with a client but no
            ' vehicle shows only the client.
            Return String.Join(" - ", {vCliente, vVehiculo}.Where(Function(s) s.Length > 0))
        End Get
    End Property

    Public ReadOnly Property vClienteEquipo As String
        Get
            Return String.Join(" - ", {vCliente, vEquipo}.Where(Function(s) s.Length > 0))
        End Get
    End Property

    Public ReadOnly Property vUsuario As String
        Get
            ' Usuario never returns Nothing, but a null ApeyNom comes through unchanged.
            Return Usuario.ApeyNom
        End Get
    End Property

    Public ReadOnly Property vSucursal As String
        Get
            Return Sucursal.nombre
        End Get
    End Property

    Public ReadOnly Property vPrecioTotal As Decimal
        Get
            Return Activas.Sum(Function(x) x.vTotalLinea)
        End Get
    End Property

    ''' <summary>The id of the quote's PDF kept by the photo web service (adicional "foto_id").</summary>
    Public Property vFotoIdAdic As String
        Get
            Return getAdicional("foto_id")
        End Get
        Set(value As String)
            setAdicional("foto_id", value)
        End Set
    End Property

    Public ReadOnly Property vVencimientoAdic As String
        Get
            Return getAdicional("vencimiento")
        End Get
    End Property

    Public ReadOnly Property v_Situaciones As String
        Get
            ' Each Caracteristica read may query, once per row, and a description shared by
            ' several rows is listed once.
            Return String.Join(", ", lst_PresupuestoCaracteristica.Where(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.SITUACION").Select(Function(x) x.Caracteristica.descripcion).Distinct)
        End Get
    End Property

    Public ReadOnly Property v_NoFacturado As Boolean
        Get
            ' Any FACTURADO characteristic, open or closed, makes this False.
            Return Not lst_PresupuestoCaracteristica.Exists(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.FACTURADO")
        End Get
    End Property

    ''' <summary>The client confirmed the quote of its procedure: its PRESUPUESTO.TRAMITE mark is closed.</summary>
    Public ReadOnly Property v_TramiteClienteConfirmado As Boolean
        Get
            ' A mark is closed when its fin string differs from FIN_ABIERTA. An open
            ' PRESUPUESTO.TRAMITE mark leaves this False.
            Return lst_PresupuestoCaracteristica.Exists(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.TRAMITE" AndAlso x.fin <> presupuesto_caracteristica.FIN_ABIERTA)
        End Get
    End Property

    Public ReadOnly Property v_TramiteAnulado As Boolean
        Get
            Return lst_PresupuestoCaracteristica.Exists(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.TRAMITE ANULADO")
        End Get
    End Property

    Private Shared _vCaracteristicaVencimiento As caracteristica
    ''' <summary>The characteristic whose icon marks an expired quote.</summary>
    Public Shared ReadOnly Property vCaracteristicaVencimiento As caracteristica
        Get
            If _vCaracteristicaVencimiento Is Nothing Then
                ' Shared by every quote and cached for the life of the process. When no row
                ' exists, an unsaved fallback with only tipo and descripcion filled is cached
                ' instead.
                _vCaracteristicaVencimiento = If(FillOne(Of caracteristica)("SELECT * FROM caracteristica WHERE tipo = @p0 LIMIT 1", Conn, Trn, "PRESUPUESTO.VENCIDO"), New caracteristica With {.tipo = "PRESUPUESTO.VENCIDO", .descripcion = "VENCIDO"})
            End If
            Return _vCaracteristicaVencimiento
        End Get
    End Property
#End Region

    ''' <summary>The next quote number of the session's branch.</summary>
    Public Function ReturnLastNro() As Integer
        ' Takes the text after the last '-' of each quote number, casts it to an unsigned number
        ' and keeps the maximum within the session's branch. COALESCE gives 0 when the branch has
        ' no quotes, so the first number is 1. A highest "0003-00000125" yields 126.
        Dim n = Escalar("SELECT COALESCE(MAX(CAST(SUBSTRING_INDEX(nro_presupuesto, '-', -1) AS UNSIGNED)), 0) FROM presupuesto WHERE sucursal_id = @p0",
                        Conn, Trn, ClsVariablesSesion.Instancia.Sucursal.id)
        Return CInt(n) + 1
    End Function

    ''' <summary>A copy of the quote with copies of its lines (same ids).</summary>
    Public Function Clone() As presupuesto
        ' MemberwiseClone is shallow, so cached relations, the characteristic list and
        ' lstOrdenEntrega are shared with the original. Only the line list is replaced below.
        Dim p = CType(MemberwiseClone(), presupuesto)
        ' Reading lstPresupuestoLinea loads the lines first if needed. Each line's Clone clears
        ' that line's cached work order.
        p._lstPresupuestoLinea = lstPresupuestoLinea.Select(Function(l) l.Clone).ToList
        ' Repoints the copied lines at the copy, so changes through them do not reach the original
        ' quote.
        For Each l In p._lstPresupuestoLinea : l.Presupuesto = p : Next
        Return p
    End Function

    ''' <summary>As Clone, also copying the characteristics.</summary>
    Public Function CloneAll() As presupuesto
        Dim p = Clone()
        ' Each characteristic is a shallow copy keeping its id. Reading the property loads the
        ' list first if needed.
        p._lst_PresupuestoCaracteristica = lst_PresupuestoCaracteristica.Select(Function(c) CType(c.Clone, presupuesto_caracteristica)).ToList
        Return p
    End Function

    Public Shared Function FillById(id As Integer, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As presupuesto
        ' Returns FillOne's result as is, so a missing row gives Nothing, unlike Uno.
        ' presupuesto_linea.Presupuesto covers that case with a new quote.
        Return FillOne(Of presupuesto)("SELECT * FROM presupuesto WHERE id = @p0", conn, trn, id)
    End Function

End Class
