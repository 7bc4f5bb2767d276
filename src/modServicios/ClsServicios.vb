Imports MySql.Data.MySqlClient
Imports modEntities
Imports modFunciones

''' <summary>
''' The work-order logic: the order being handled and its current lines, the lists of the orders screen,
''' the state workflow (INGRESADA, EN CURSO, FINALIZADA, SUPERVISADA, ENTREGADA), the lines and their
''' stock, characteristics and the SMS and PDF of an order. The program's ClsServicios adds the rest.
''' </summary>
Public Class ClsServicios
    Inherits ClsMain

    ''' <summary>The states of an order in the order they follow; EN ESPERA sits beside EN CURSO.</summary>
    Public Shared ReadOnly Estados As String() = {"INGRESADA", "EN CURSO", "FINALIZADA", "SUPERVISADA", "ENTREGADA"}

#Region "Objetos en uso"
    Private _Orden As orden
    ''' <summary>The order being handled (a new, empty one after it is set to Nothing).</summary>
    Public Property Orden As orden
        Get
            ' The getter never returns Nothing. Once the field has been cleared it builds a fresh
            ' order tied to the session's branch. OrdenFromPresupuesto relies on this: it sets
            ' Orden to Nothing and then fills the new object through the getter.
            If _Orden Is Nothing Then _Orden = New orden With {.sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id}
            Return _Orden
        End Get
        Set(value As orden)
            _Orden = value
        End Set
    End Property

    Private _Cliente As cliente
    ''' <summary>The customer whose orders are listed (empty when the list is not for one customer).</summary>
    Public Property Cliente As cliente
        Get
            ' An empty customer stands in so that callers can read Cliente.id without a null
            ' check.
            If _Cliente Is Nothing Then _Cliente = New cliente
            Return _Cliente
        End Get
        Set(value As cliente)
            _Cliente = value
        End Set
    End Property

    Private _Vehiculo As vehiculo
    Public Property Vehiculo As vehiculo
        Get
            ' Like the other holders here, it is created empty on first read after being cleared.
            If _Vehiculo Is Nothing Then _Vehiculo = New vehiculo
            Return _Vehiculo
        End Get
        Set(value As vehiculo)
            _Vehiculo = value
        End Set
    End Property

    Private _Equipo As equipo
    Public Property Equipo As equipo
        Get
            ' Created empty on first read, so Equipo.id reads 0 when no equipment is held.
            If _Equipo Is Nothing Then _Equipo = New equipo
            Return _Equipo
        End Get
        Set(value As equipo)
            _Equipo = value
        End Set
    End Property

    Private _ClienteSucursal As cliente_sucursal
    Public Property ClienteSucursal As cliente_sucursal
        Get
            ' Created empty on first read after being cleared.
            If _ClienteSucursal Is Nothing Then _ClienteSucursal = New cliente_sucursal
            Return _ClienteSucursal
        End Get
        Set(value As cliente_sucursal)
            _ClienteSucursal = value
        End Set
    End Property

    Private _lst_Orden As List(Of orden)
    Public Property lst_Orden As List(Of orden)
        Get
            ' Filled by the Cargar methods below, which replace the whole list rather than adding
            ' to it.
            If _lst_Orden Is Nothing Then _lst_Orden = New List(Of orden)
            Return _lst_Orden
        End Get
        Set(value As List(Of orden))
            _lst_Orden = value
        End Set
    End Property

    Private _Orden_trabajo As orden_trabajo
    ''' <summary>The job line selected (an empty one when none).</summary>
    Public Property Orden_trabajo As orden_trabajo
        Get
            ' Callers check Orden_trabajo.id = 0 to detect that no line is selected;
            ' AplicaPromocionTrabajo throws in that case.
            If _Orden_trabajo Is Nothing Then _Orden_trabajo = New orden_trabajo
            Return _Orden_trabajo
        End Get
        Set(value As orden_trabajo)
            _Orden_trabajo = value
        End Set
    End Property

    Private _Orden_producto_stk As orden_producto_stk
    ''' <summary>The product line selected (an empty one when none).</summary>
    Public Property Orden_producto_stk As orden_producto_stk
        Get
            ' Empty until a line is selected; its id is 0 in that state.
            If _Orden_producto_stk Is Nothing Then _Orden_producto_stk = New orden_producto_stk
            Return _Orden_producto_stk
        End Get
        Set(value As orden_producto_stk)
            _Orden_producto_stk = value
        End Set
    End Property

    Private _OrdenCaracteristica As orden_caracteristica
    Public Property OrdenCaracteristica As orden_caracteristica
        Get
            ' Holds the characteristic most recently built by SetearCaracteristicaOrden, which the
            ' persist lambda inserts.
            If _OrdenCaracteristica Is Nothing Then _OrdenCaracteristica = New orden_caracteristica
            Return _OrdenCaracteristica
        End Get
        Set(value As orden_caracteristica)
            _OrdenCaracteristica = value
        End Set
    End Property

    Private _OrdenLinea As orden_linea
    ''' <summary>The state line to write next (a new one for the order after it is set to Nothing).</summary>
    Public Property OrdenLinea As orden_linea
        Get
            ' The order id is captured when the line is first built. Because of that, the methods
            ' below clear this property after switching Orden, and PersistirLineaOrden sets
            ' orden_id again before inserting.
            If _OrdenLinea Is Nothing Then _OrdenLinea = New orden_linea With {.orden_id = Orden.id, .sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id}
            Return _OrdenLinea
        End Get
        Set(value As orden_linea)
            _OrdenLinea = value
        End Set
    End Property

    Private _Presupuesto As presupuesto
    ''' <summary>The quote the order comes from, or the one made from it.</summary>
    Public Property Presupuesto As presupuesto
        Get
            ' Empty until a quote is set. SetearCaracteristicaPresupuesto does nothing while its
            ' id is 0.
            If _Presupuesto Is Nothing Then _Presupuesto = New presupuesto
            Return _Presupuesto
        End Get
        Set(value As presupuesto)
            _Presupuesto = value
        End Set
    End Property

    ''' <summary>The deposit that holds the stock taken by orders (parameter DEPOSITO ORDEN TRABAJO of the branch).</summary>
    Public ReadOnly Property DepositoOrden As deposito
        Get
            ' Val turns a missing or non-numeric parameter into 0. The getter has no backing
            ' field: every read calls GetValor and PorId again.
            Dim id = CInt(Val(parametro.GetValor("DEPOSITO ORDEN TRABAJO", 0, "Id del depósito que guarda el stock tomado por las órdenes de trabajo.", ClsVariablesSesion.Instancia.Sucursal.id)))
            Return EntidadBase.PorId(Of deposito)(id)
        End Get
    End Property

    Public Function FirstDay(Optional fecha As Date = Nothing) As Date
        ' An omitted Date argument equals Date.MinValue, which compares equal to Nothing. So a
        ' call without a date, or with MinValue, uses today.
        Return get_FirstDay(If(fecha = Nothing, FechaHoy, fecha))
    End Function

    Public Function LastDay(Optional fecha As Date = Nothing) As Date
        ' Same defaulting as FirstDay: no date means today's month.
        Return get_LastDay(If(fecha = Nothing, FechaHoy, fecha))
    End Function
#End Region

#Region "Listas"
    Public Sub CargarOrdenesCliente(desde As Date, hasta As Date, cliente As cliente, Optional sucursal_id As Integer = 0, Optional porCompromiso As Boolean = False)
        ' CargarRelaciones runs once over the whole list, after the fill.
        lst_Orden = orden.FillListByCliente(cliente.id, desde, hasta, sucursal_id, porCompromiso)
        orden.CargarRelaciones(lst_Orden)
    End Sub

    ''' <summary>The orders whose current state is one of the quoted list ('INGRESADA','EN CURSO',...), by creation or commitment date.</summary>
    Public Sub CargarOrdenesEnEstados(estados As String, desde As Date, hasta As Date, Optional sucursal_id As Integer = 0, Optional porCreacion As Boolean = True, Optional porCompromiso As Boolean = False)
        ' Splits a quoted list into bare names. For example, "'INGRESADA', 'EN CURSO'," gives
        ' INGRESADA and EN CURSO, and the trailing blank entry is dropped.
        Dim lista = estados.Split(","c).Select(Function(x) x.Trim.Trim("'"c)).Where(Function(x) x <> "").ToList
        ' With no states, an empty list is returned without querying, because IN () would not be
        ' valid SQL.
        If lista.Count = 0 Then lst_Orden = New List(Of orden) : Return
        ' Parameter positions: @p0 is desde, @p1 is hasta, @p2 is the branch, and the states
        ' follow from @p3.
        Dim params As New List(Of Object) From {desde, hasta, sucursal_id}
        params.AddRange(lista)
        ' Each state gets its own placeholder, so the values are never spliced into the SQL. With
        ' two states the text is "@p3,@p4".
        Dim enLista = String.Join(",", lista.Select(Function(x, i) "@p" & (i + 3)))
        ' The commitment date is used only when porCompromiso is True and porCreacion is False.
        ' Since porCreacion defaults to True, callers must pass False for it explicitly.
        Dim col = If(porCompromiso AndAlso Not porCreacion, "fecha_compromiso", "fecha_hora")
        ' The current state is taken from the state line with the highest orden, with ties broken
        ' by the highest id. A branch of 0 lists every branch.
        lst_Orden = EntidadBase.FillList(Of orden)("SELECT o.* FROM orden o WHERE o." & col & " BETWEEN @p0 AND @p1 AND (@p2 = 0 OR o.sucursal_id = @p2) " &
            "AND (SELECT l.estado FROM orden_linea l WHERE l.orden_id = o.id ORDER BY l.orden DESC, l.id DESC LIMIT 1) IN (" & enLista & ") ORDER BY o.id", getConn, gettrn, params.ToArray)
        orden.CargarRelaciones(lst_Orden)
    End Sub

    ''' <summary>The order's history for the dialogue window: its state lines, characteristics and audit lines, by date.</summary>
    Public Function getHistoriaOrden(ord As orden) As List(Of comunicacion_linea)
        Dim h As New List(Of comunicacion_linea)
        ' A Nothing order or an unsaved one (id 0) gives an empty history, without touching the
        ' database.
        If ord Is Nothing OrElse ord.id = 0 Then Return h
        ' Each state line becomes one entry, "Estado X", with ": observation" added only when
        ' there is one.
        For Each l In ord.lst_OrdenLinea
            h.Add(New comunicacion_linea With {.fechahora = l.fechahora, .usuario_id = l.usuario_id, .sucursal_id = l.sucursal_id, .entidad_id = ord.cliente_id,
                                              .observaciones = "Estado " & l.estado & If(l.observacion <> "", ": " & l.observacion, "")})
        Next
        For Each c In ord.lst_OrdenCaracteristica
            h.Add(New comunicacion_linea With {.fechahora = c.inicio, .usuario_id = c.usuario_inicio_id, .entidad_id = ord.cliente_id,
                                              .observaciones = c.Caracteristica.descripcion & If(c.observacion_inicio <> "", ": " & c.observacion_inicio, "")})
            ' A characteristic yields an end entry only when its fin is later than the empty-date
            ' marker, meaning it has been closed.
            If c.fin > dbCOLUMNS.FechaVacia Then
                h.Add(New comunicacion_linea With {.fechahora = c.fin, .usuario_id = c.usuario_fin_id, .entidad_id = ord.cliente_id,
                                                  .observaciones = "Fin " & c.Caracteristica.descripcion & If(c.observacion_fin <> "", ": " & c.observacion_fin, "")})
            End If
        Next
        ' Logs are matched either by table and id, or by adicionales text that contains
        ' "orden_id":"<id>". For id 57 the pattern is %"orden_id":"57"%; the closing quote keeps
        ' id 570 from matching.
        For Each lg In EntidadBase.FillList(Of log)("SELECT * FROM log WHERE (tabla = 'orden' AND tabla_id = @p0) OR adicionales LIKE @p1", getConn, gettrn, ord.id, "%""orden_id"":""" & ord.id & """%")
            h.Add(New comunicacion_linea With {.fechahora = lg.fechahora, .usuario_id = lg.usuario_id, .entidad_id = ord.cliente_id, .observaciones = lg.log})
        Next
        ' OrderBy is a stable sort. Entries with the same timestamp keep the order they were
        ' added: state lines, then characteristics, then logs.
        Return h.OrderBy(Function(x) x.fechahora).ToList
    End Function
#End Region

#Region "Estados"
    ''' <summary>The state before the given one in the workflow ("" for the first); EN ESPERA goes back to INGRESADA.</summary>
    Public Function getEstadoVehiculoAnterior(estado As String) As String
        ' EN ESPERA is not in Estados, so it is handled before the lookup.
        If estado = "EN ESPERA" Then Return "INGRESADA"
        ' IndexOf gives -1 for an unknown state and 0 for INGRESADA; both yield "". For example,
        ' FINALIZADA is at index 2, so the result is EN CURSO.
        Dim i = Array.IndexOf(Estados, estado)
        Return If(i > 0, Estados(i - 1), "")
    End Function

    ''' <summary>Writes a state line for Orden with the state given (OrdenLinea holds its branch; its user is the session's).</summary>
    Public Sub PersistirLineaOrden(estado As String)
        With OrdenLinea
            .orden_id = Orden.id
            .estado = estado
            .fechahora = FechaHora
            .orden = If(Orden.lst_OrdenLinea.Any, Orden.lst_OrdenLinea.Max(Function(x) x.orden), 0) + 1
            ' A branch already set on the line is kept; only a zero branch falls back to the
            ' session's.
            If .sucursal_id = 0 Then .sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
            .usuario_id = ClsVariablesSesion.Instancia.Usuario.id
            ' Any id left on a reused object is cleared before the insert.
            .id = 0
            .Insert(getConn, gettrn)
        End With
        ' The line is added to the list so that the next call's Max counts it. The property is
        ' then cleared, so the next read builds a fresh line for whatever Orden is at that time.
        Orden.lst_OrdenLinea.Add(OrdenLinea)
        OrdenLinea = Nothing
    End Sub

    ''' <summary>Puts Orden back in its previous state (a new state line with that state), in the caller's transaction.</summary>
    Public Sub VolverEstadoAnterior(motivo As String)
        ' The fallback branch runs when the order never passed through the workflow predecessor,
        ' for example when it skipped a state. In that case the state is taken from the newest
        ' line, by date, whose orden is not after the current last line.
        Dim anterior = getEstadoVehiculoAnterior(Orden.v_Estado)
        If Not Orden.lst_OrdenLinea.Exists(Function(x) x.estado = anterior) Then
            Dim ultima = Orden.vUltimaLinea
            anterior = Orden.lst_OrdenLinea.OrderByDescending(Function(x) x.fechahora).ToList.Find(Function(x) x.orden <= ultima.orden).estado
        End If
        ' The current state is captured before the new line is written, because the log text needs
        ' both the old and the new state.
        Dim previo = Orden.v_Estado
        ' The clear must come before the observation is set. Otherwise the motivo would land on
        ' the old line object and then be discarded.
        OrdenLinea = Nothing
        OrdenLinea.observacion = motivo
        PersistirLineaOrden(anterior)
        ' This produces text such as "Orden de Trabajo Nro 0001-00000012: FINALIZADA -> EN CURSO
        ' (motivo)". Nothing is committed here.
        Dim lg As New log("DESHACER ESTADO ORDEN", "orden", Orden.id, "Orden de Trabajo Nro " & Orden.nro_orden & ": " & previo & " -> " & anterior & If(motivo <> "", " (" & motivo & ")", ""))
        lg.Insert(getConn, gettrn)
    End Sub

    ''' <summary>False while Orden still holds stock products (units or quantities taken and not voided).</summary>
    Public Function ControlarStock() As Boolean
        ' A line holds stock when it is not voided, not marked D, and has either a unit or a
        ' deposit. Lines freed by DesasignarProductosStk with quitarDeLinea have both cleared, so
        ' they no longer count.
        Return Not Orden.lst_OrdenProducto_stk.Exists(Function(x) Not x.vAnulado AndAlso x.EstadoFila <> "D" AndAlso (x.producto_stk_id > 0 OrElse x.deposito_id > 0))
    End Function

    ''' <summary>Cancels Orden in its own transaction: marks it anulado, optionally puts the characteristic given on it, and logs it.</summary>
    Public Function AnularOrden(conCaracteristica As Boolean, tipoCaracteristica As String, pedirMotivo As Boolean) As Boolean
        Dim motivo = ""
        If pedirMotivo Then
            Dim frm As New FrmIngresar("Indique el motivo de la anulación", "Motivo", "", "S"c, 0, True)
            ' If the dialog is cancelled, the method returns before any transaction is opened, and
            ' the order is left as it was.
            If frm.ShowDialog <> DialogResult.OK Then Return False
            motivo = CStr(frm.Tag)
        End If
        ' Starts the transaction that gettrn returns for the writes below.
        IniciarTrn()
        Try
            Orden.anulado = True
            ' The reason is stored in the order's adicionales only when one was entered.
            If motivo <> "" Then Orden.setAdicional("anulado_motivo", motivo)
            Orden.Update(getConn, gettrn)
            If conCaracteristica Then
                Dim car = caracteristica.getCaracteristica(tipoCaracteristica, "ORDEN ANULADA", True, False)
                ' The characteristic is created already closed: inicio and fin are the same
                ' moment, set by the same user.
                Dim oc As New orden_caracteristica With {.orden_id = Orden.id, .caracteristica_id = car.id, .inicio = FechaHora, .fin = FechaHora,
                                                         .usuario_inicio_id = ClsVariablesSesion.Instancia.Usuario.id, .usuario_fin_id = ClsVariablesSesion.Instancia.Usuario.id, .observacion_inicio = motivo}
                oc.Insert(getConn, gettrn)
                Orden.lst_OrdenCaracteristica.Add(oc)
            End If
            Dim lg As New log("ANULAR ORDEN", "orden", Orden.id, "Orden de Trabajo Nro " & Orden.nro_orden & " anulada." & If(motivo <> "", " Motivo: " & motivo, ""))
            lg.Insert(getConn, gettrn)
            ' The order, the characteristic and the log are committed together.
            gettrn.Commit()
            Return True
        Catch ex As Exception
            gettrn.Rollback()
            ' After the rollback, the in-memory flag is reset so the object does not show as
            ' cancelled.
            Orden.anulado = False
            MessageBox.Show("No se pudo anular la orden." & vbNewLine & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>Puts Orden EN CURSO (in the caller's transaction).</summary>
    Public Sub IniciarOrden()
        ' The line is cleared so that the new line is built for the current Orden, not for one
        ' handled earlier.
        OrdenLinea = Nothing
        PersistirLineaOrden("EN CURSO")
    End Sub

    Private Function Comprobar(lst As List(Of orden), ByRef msg As String, regla As Func(Of orden, String)) As Boolean
        ' Each order is run through the rule, and each non-empty result is prefixed with the order
        ' number, for example "Orden Nro 0001-00000012: está anulada.". An empty list gives True
        ' and an empty msg.
        Dim errores = lst.Select(Function(o) New With {o, .e = regla(o)}).Where(Function(x) x.e <> "").Select(Function(x) "Orden Nro " & x.o.nro_orden & ": " & x.e).ToList
        msg = String.Join(vbNewLine, errores)
        Return errores.Count = 0
    End Function

    Private Shared Function ReglaComun(o As orden) As String
        ' Cancellation is checked before branch, so a cancelled order of another branch reports
        ' only that it is cancelled.
        If o.anulado Then Return "está anulada."
        If o.sucursal_id <> ClsVariablesSesion.Instancia.Sucursal.id Then Return "es de otra sucursal."
        Return ""
    End Function

    ''' <summary>The orders can start: INGRESADA or EN ESPERA, of this branch, not cancelled.</summary>
    Public Function SePuedenIniciar(lst As List(Of orden), servicioAgil As Boolean, ByRef msg As String) As Boolean
        ' servicioAgil does not change this rule: only INGRESADA and EN ESPERA pass.
        Return Comprobar(lst, msg, Function(o) If(ReglaComun(o) <> "", ReglaComun(o), If({"INGRESADA", "EN ESPERA"}.Contains(o.v_Estado), "", "está en estado " & o.v_Estado & ".")))
    End Function

    ''' <summary>The orders can finish: EN CURSO (also INGRESADA for the agile service) and every job not voided has its technician.</summary>
    Public Function sePuedenFinalizar(lst As List(Of orden), servicioAgil As Boolean, ByRef msg As String) As Boolean
        Return Comprobar(lst, msg, Function(o)
                                       If ReglaComun(o) <> "" Then Return ReglaComun(o)
                                       ' With the agile service, orders that have not started may
                                       ' finish directly, because ServicioAgil starts them in the
                                       ' same step.
                                       If Not (o.v_Estado = "EN CURSO" OrElse (servicioAgil AndAlso {"INGRESADA", "EN ESPERA"}.Contains(o.v_Estado))) Then Return "está en estado " & o.v_Estado & "."
                                       ' Only job lines that have a trabajo_precio, are not voided
                                       ' and have usuario_id 0 block finishing.
                                       If o.lst_OrdenTrabajo.Exists(Function(t) t.usuario_id = 0 AndAlso Not t.vAnulado AndAlso t.trabajo_precio_id > 0) Then Return "tiene trabajos sin responsable."
                                       Return ""
                                   End Function)
    End Function

    ''' <summary>The orders can be supervised: FINALIZADA (with the agile service, also the states it finishes in one step).</summary>
    Public Function SePuedenSupervisar(lst As List(Of orden), servicioAgil As Boolean, ByRef msg As String) As Boolean
        Return Comprobar(lst, msg, Function(o)
                                       If ReglaComun(o) <> "" Then Return ReglaComun(o)
                                       ' An agile order may still be INGRESADA, EN ESPERA or EN
                                       ' CURSO, because ServicioAgil walks it through the missing
                                       ' states.
                                       If o.v_Estado = "FINALIZADA" Then Return ""
                                       If servicioAgil AndAlso {"INGRESADA", "EN ESPERA", "EN CURSO"}.Contains(o.v_Estado) Then Return ""
                                       Return "está en estado " & o.v_Estado & "."
                                   End Function)
    End Function

    Public Sub FinalizarOrden(lst As List(Of orden))
        ' Distinct drops repeated references. Each order becomes Orden in turn, so after the loop
        ' Orden is the last one in the list. Nothing is committed here.
        For Each o In lst.Distinct
            Orden = o
            OrdenLinea = Nothing
            PersistirLineaOrden("FINALIZADA")
        Next
    End Sub

    ''' <summary>Puts the orders SUPERVISADA, recording the supervisor on the state line.</summary>
    Public Sub SupervisarOrden(lst As List(Of orden), supervisor As usuario, conObservacion As Boolean)
        For Each o In lst.Distinct
            Orden = o
            OrdenLinea = Nothing
            ' A Nothing supervisor falls back to the session user. The observation is set after
            ' the clear so that it goes on this order's new line.
            OrdenLinea.observacion = "Supervisó: " & If(supervisor, ClsVariablesSesion.Instancia.Usuario).ApeyNom
            PersistirLineaOrden("SUPERVISADA")
        Next
    End Sub

    ''' <summary>Agile service: takes the order through EN CURSO and FINALIZADA to SUPERVISADA in one step.</summary>
    Public Sub ServicioAgil(ord As orden, supervisor As usuario)
        ' Each step reads the state left by the previous one. An INGRESADA order goes EN CURSO,
        ' then FINALIZADA, then SUPERVISADA. An EN CURSO order skips the first step, and a
        ' FINALIZADA order is only supervised.
        Orden = ord
        If {"INGRESADA", "EN ESPERA"}.Contains(Orden.v_Estado) Then IniciarOrden()
        If Orden.v_Estado = "EN CURSO" Then FinalizarOrden(New List(Of orden) From {Orden})
        SupervisarOrden(New List(Of orden) From {Orden}, supervisor, False)
    End Sub

    ''' <summary>Whether the order can be invoiced (SUPERVISADA, not cancelled, not already invoiced on another invoice); msg says why not.</summary>
    Public Function sePuedeFacturar(ord As orden, ByRef msg As String, factura_id As Integer) As Boolean
        msg = ""
        ' The checks run in order, and only the first failing one sets msg.
        If ord.id = 0 Then msg = "No hay orden seleccionada."
        If msg = "" AndAlso ord.anulado Then msg = "La orden está anulada."
        If msg = "" AndAlso ord.v_Estado <> "SUPERVISADA" Then msg = "La orden debe estar SUPERVISADA para facturarse (estado " & ord.v_Estado & ")."
        If msg = "" Then
            ' Counts lines of this order on non-cancelled invoices other than factura_id. Passing
            ' the invoice being edited lets it be saved again; a new invoice passes 0.
            Dim otras = CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM factura_linea fl JOIN factura f ON f.id = fl.factura_id WHERE fl.orden_id = @p0 AND f.anulado = 0 AND f.id <> @p1", getConn, gettrn, ord.id, factura_id))
            If otras > 0 Then msg = "La orden ya fue facturada."
        End If
        Return msg = ""
    End Function

    ''' <summary>Sends the supervised-order SMS to each order's customer and marks the order ORDEN.SMS_ENVIADO; returns what happened.</summary>
    Public Function EnviarSMSOrdenSupervisada(lst As List(Of orden)) As String
        Dim res As New List(Of String)
        Dim sms As New modWebServices.ClsMensajes
        For Each o In lst.Distinct
            ' Phones are looked up under the customer's entidad_id, or cliente_id when that is 0.
            ' Phones flagged for messages come first, then the oldest.
            Dim tels = EntidadBase.FillList(Of telefono)("SELECT * FROM telefono WHERE entidad_id = @p0 ORDER BY mensajes_default DESC, id", getConn, gettrn, If(o.Cliente.entidad_id > 0, o.Cliente.entidad_id, o.cliente_id))
            ' An order whose customer has no phone is reported in the result and skipped; the loop
            ' continues.
            If tels.Count = 0 Then res.Add("OT " & o.nro_orden & ": el cliente no tiene teléfono.") : Continue For
            ' The plate is included only for vehicle orders. The company name from the session
            ' closes the text.
            Dim texto = "Su orden de trabajo Nro " & o.nro_orden & If(o.vehiculo_id > 0, " (" & o.Vehiculo.chapa & ")", "") & " está lista para retirar. " & ClsVariablesSesion.Instancia.Empresa.razonsocial
            ' Only the first phone is used, with the area code and number joined without a
            ' separator.
            Dim r = sms.EnviarMensaje(tels.First.cod_area & tels.First.numero, texto, "OT " & o.nro_orden)
            res.Add("OT " & o.nro_orden & ": " & r)
            ' The open SMS characteristic, with inicio only and the text sent, is written only
            ' when the service answers exactly "OK".
            If r = "OK" Then
                Dim car = caracteristica.getCaracteristica("ORDEN.SMS_ENVIADO", "SMS ENVIADO", True, False)
                Dim oc As New orden_caracteristica With {.orden_id = o.id, .caracteristica_id = car.id, .inicio = FechaHora, .usuario_inicio_id = ClsVariablesSesion.Instancia.Usuario.id, .observacion_inicio = texto}
                oc.Insert(getConn, gettrn)
            End If
        Next
        Return String.Join(vbNewLine, res)
    End Function
#End Region

#Region "Caracteristicas"
    ''' <summary>Asks for a note and puts the characteristic on Orden (its own transaction when persistir).</summary>
    Public Function SetearCaracteristicaOrden(car As caracteristica, titulo As String, persistir As Boolean) As Boolean
        Dim frm As New FrmIngresar(car.descripcion, titulo, "", "V"c, 0, False)
        ' If the dialog is cancelled, nothing is added to the order.
        If frm.ShowDialog <> DialogResult.OK Then Return False
        ' EstadoFila "I" marks the row for insert. When persistir is False, the order's own save
        ' writes it.
        OrdenCaracteristica = New orden_caracteristica With {.orden_id = Orden.id, .caracteristica_id = car.id, .inicio = FechaHora,
                                                             .usuario_inicio_id = ClsVariablesSesion.Instancia.Usuario.id, .observacion_inicio = If(CStr(frm.Tag), ""), .EstadoFila = "I"}
        ' The characteristic joins the order's list before any save, so screens bound to the list
        ' show it at once.
        Orden.lst_OrdenCaracteristica.Add(OrdenCaracteristica)
        If persistir Then Return Guardar(Sub() OrdenCaracteristica.Insert(getConn, gettrn))
        Return True
    End Function

    ''' <summary>Asks why and closes the characteristic of the order.</summary>
    Public Function FinalizarCaracteristicaOrden(oc As orden_caracteristica, pregunta As String, persistir As Boolean) As Boolean
        Dim frm As New FrmIngresar(pregunta, oc.Caracteristica.descripcion, "", "V"c, 0, False)
        If frm.ShowDialog <> DialogResult.OK Then Return False
        ' Closing sets fin, the closing user and the note. EstadoFila "U" lets the order's save
        ' update the row when persistir is False.
        oc.fin = FechaHora
        oc.usuario_fin_id = ClsVariablesSesion.Instancia.Usuario.id
        oc.observacion_fin = If(CStr(frm.Tag), "")
        oc.EstadoFila = "U"
        If persistir Then Return Guardar(Sub() oc.Update(getConn, gettrn))
        Return True
    End Function

    ''' <summary>Puts the characteristic (with the text) on Presupuesto.</summary>
    Public Sub SetearCaracteristicaPresupuesto(car As caracteristica, texto As String, persistir As Boolean)
        ' Nothing happens without a characteristic or with an unsaved quote (id 0).
        If car Is Nothing OrElse Presupuesto.id = 0 Then Return
        Dim pc As New presupuesto_caracteristica With {.presupuesto_id = Presupuesto.id, .caracteristica_id = car.id, .inicio = FechaHora,
                                                       .usuario_inicio_id = ClsVariablesSesion.Instancia.Usuario.id, .observacion_inicio = texto & " (OT " & Orden.nro_orden & ")"}
        Presupuesto.lst_PresupuestoCaracteristica.Add(pc)
        If persistir Then Guardar(Sub() pc.Insert(getConn, gettrn))
    End Sub

    ''' <summary>Runs the save in its own transaction; shows the error and returns False when it fails.</summary>
    Protected Function Guardar(accion As Action) As Boolean
        IniciarTrn()
        Try
            ' Any exception from the action rolls back and is shown here, not thrown, so callers
            ' only see the Boolean.
            accion()
            gettrn.Commit()
            Return True
        Catch ex As Exception
            gettrn.Rollback()
            MessageBox.Show("No se pudo guardar." & vbNewLine & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function
#End Region

#Region "Trabajos"
    ''' <summary>Saves the technician of each job line (in the caller's transaction).</summary>
    Public Sub PersistirTrabajosOrden(lst As List(Of orden_trabajo))
        ' Only lines already saved (id > 0) are updated, and only their usuario_id column.
        For Each t In lst.Where(Function(x) x.id > 0)
            EntidadBase.Ejecutar("UPDATE orden_trabajo SET usuario_id = @p0 WHERE id = @p1", getConn, gettrn, t.usuario_id, t.id)
        Next
        ' The log lists every line passed in, including unsaved ones. An unassigned line shows
        ' "(sin asignar)".
        Dim lg As New log("RESPONSABLES ORDEN", "orden", Orden.id, "Orden de Trabajo Nro " & Orden.nro_orden & ": " &
                          String.Join(", ", lst.Select(Function(x) x.vCodDescripcion & " = " & If(x.usuario_id = 0, "(sin asignar)", x.Usuario.ApeyNom))))
        lg.Insert(getConn, gettrn)
    End Sub

    ''' <summary>Applies the promotion (a warranty) to Orden_trabajo and saves the line; throws when it can't.</summary>
    Public Sub AplicaPromocionTrabajo(promo As promocion_linea)
        With Orden_trabajo
            ' Precondition: a saved job line must be selected.
            If .id = 0 Then Throw New Exception("Seleccione un trabajo de la orden.")
            .PromocionLineaCliente = promo
            ' PORCENTAJE, in any case, computes price × discount / 100, rounded to 2 places: 1500
            ' at 10 gives 150. Any other type is a fixed amount capped at the price: 2000 on 1500
            ' gives 1500.
            .bonificacion_cliente = If(promo.tipo.ToUpper = "PORCENTAJE", Math.Round(.precio_pactado * promo.descuento / 100, 2), Math.Min(promo.descuento, .precio_pactado))
            ' The line update and the log share their own transaction.
            IniciarTrn()
            Try
                .Update(getConn, gettrn)
                Dim lg As New log("GARANTIA TRABAJO", "orden", Orden.id, "Orden de Trabajo Nro " & Orden.nro_orden & ": " & .vCodDescripcion & " - " & promo.descripcion)
                lg.Insert(getConn, gettrn)
                gettrn.Commit()
            Catch ex As Exception
                gettrn.Rollback()
                ' The error is rethrown so the caller decides how to report it.
                Throw
            End Try
        End With
    End Sub
#End Region

#Region "Stock"
    Private Sub Movimiento(nombre As String, tipo As String, productoStkId As Integer, productoId As Integer, cantidad As Decimal, depositoId As Integer, ordenLineaId As Integer)
        ' The movement state id is looked up by name and type. orden_linea_id ties the movement to
        ' the order's state line at that moment.
        Dim m As New movimiento With {.fechahora = FechaHora, .movimiento_estado_id = movimiento_estado.getIdEstado(nombre, tipo), .producto_stk_id = productoStkId,
                                      .producto_id = productoId, .cantidad = cantidad, .deposito_id = depositoId, .usuario_id = ClsVariablesSesion.Instancia.Usuario.id, .orden_linea_id = ordenLineaId}
        m.Insert(getConn, gettrn)
    End Sub

    Private Sub MoverCantidad(productoId As Integer, desde As Integer, hacia As Integer, cantidad As Decimal)
        ' Two passes: the source deposit gets -cantidad and the destination +cantidad. Moving 5
        ' from deposit 2 to 9 adds -5 to 2 and +5 to 9.
        For Each par In {New With {.dep = desde, .c = -cantidad}, New With {.dep = hacia, .c = cantidad}}
            ' When no row exists for that product and deposit, the update affects 0 rows. A row is
            ' then inserted holding just the delta.
            If EntidadBase.Ejecutar("UPDATE producto_cantidad SET cantidad = cantidad + @p0 WHERE producto_id = @p1 AND deposito_id = @p2", getConn, gettrn, par.c, productoId, par.dep) = 0 Then
                Call New producto_cantidad With {.producto_id = productoId, .deposito_id = par.dep, .cantidad = par.c}.Insert(getConn, gettrn)
            End If
        Next
    End Sub

    ''' <summary>Takes the stock unit out of its deposit into the orders deposit (egreso and ingreso movements).</summary>
    Public Sub GenerarMovimientosOrden(ps As producto_stk, linea As orden_linea, registrar As Boolean, textoEgreso As String, textoIngreso As String)
        ' The origin is read from the unit before any movement is written. Units move as quantity
        ' 1 and do not touch producto_cantidad.
        Dim origen = ps.v_deposito_id
        Movimiento(If(textoEgreso <> "", textoEgreso, "EGRESO - ORDEN DE TRABAJO"), "EGRESO", ps.id, ps.producto_id, 1, origen, linea.id)
        Movimiento(If(textoIngreso <> "", textoIngreso, "INGRESO - ORDEN DE TRABAJO"), "INGRESO", ps.id, ps.producto_id, 1, DepositoOrden.id, linea.id)
    End Sub

    ''' <summary>Moves the quantities of the products from their deposits into the orders deposit.</summary>
    Public Sub GenerarMovimientosCantidadOrden(lst As List(Of producto_cantidad), linea As orden_linea, registrar As Boolean, textoEgreso As String, textoIngreso As String)
        For Each pc In lst
            ' Quantities record both movements and also shift the producto_cantidad totals through
            ' MoverCantidad.
            Movimiento(If(textoEgreso <> "", textoEgreso, "EGRESO - ORDEN DE TRABAJO"), "EGRESO", 0, pc.producto_id, pc.cantidad, pc.deposito_id, linea.id)
            Movimiento(If(textoIngreso <> "", textoIngreso, "INGRESO - ORDEN DE TRABAJO"), "INGRESO", 0, pc.producto_id, pc.cantidad, DepositoOrden.id, linea.id)
            MoverCantidad(pc.producto_id, pc.deposito_id, DepositoOrden.id, pc.cantidad)
        Next
    End Sub

    ''' <summary>The deposit the unit was in before the order took it.</summary>
    Private Function DepositoAnterior(op As orden_producto_stk) As Integer
        ' The line's own deposit is used when it is set and is not the orders deposit.
        If op.deposito_id > 0 AndAlso op.deposito_id <> DepositoOrden.id Then Return op.deposito_id
        ' Otherwise the deposit is taken from the unit's latest EGRESO movement, which is where
        ' the order took it from. If none is found, the result is 0.
        Dim d = EntidadBase.Escalar("SELECT m.deposito_id FROM movimiento m JOIN movimiento_estado e ON e.id = m.movimiento_estado_id WHERE m.producto_stk_id = @p0 AND e.tipo = 'EGRESO' ORDER BY m.fechahora DESC, m.id DESC LIMIT 1", getConn, gettrn, op.producto_stk_id)
        Return If(d Is Nothing OrElse IsDBNull(d), 0, CInt(d))
    End Function

    ''' <summary>
    ''' Gives the lines' stock back to the deposit it came from. quitarDeLinea also frees the line (no unit, no deposit)
    ''' and saves it. Runs in the transaction given, or in its own one when it is Nothing.
    ''' </summary>
    Public Function DesasignarProductosStk(lst As List(Of orden_producto_stk), generarMovimientos As Boolean, quitarDeLinea As Boolean, trn As MySqlTransaction, textoEgreso As String, textoIngreso As String) As Boolean
        Dim propia = trn Is Nothing
        ' All movements are tied to the current Orden's last state line, so Orden must be the
        ' order the lines belong to.
        Dim lineaId = Orden.vUltimaLinea.id
        If propia Then IniciarTrn()
        Try
            For Each op In lst
                If generarMovimientos Then
                    If op.producto_stk_id > 0 Then
                        Dim destino = DepositoAnterior(op)
                        ' A unit leaves the orders deposit and enters its previous deposit.
                        Movimiento(If(textoEgreso <> "", textoEgreso, "EGRESO - QUITAR DE ORDEN"), "EGRESO", op.producto_stk_id, op.Producto_stk.producto_id, 1, DepositoOrden.id, lineaId)
                        Movimiento(If(textoIngreso <> "", textoIngreso, "INGRESO - QUITAR DE ORDEN"), "INGRESO", op.producto_stk_id, op.Producto_stk.producto_id, 1, destino, lineaId)
                    ElseIf op.deposito_id > 0 AndAlso op.producto_id > 0 Then
                        Movimiento(If(textoEgreso <> "", textoEgreso, "EGRESO - QUITAR DE ORDEN"), "EGRESO", 0, op.producto_id, op.cantidad, DepositoOrden.id, lineaId)
                        Movimiento(If(textoIngreso <> "", textoIngreso, "INGRESO - QUITAR DE ORDEN"), "INGRESO", 0, op.producto_id, op.cantidad, op.deposito_id, lineaId)
                        MoverCantidad(op.producto_id, DepositoOrden.id, op.deposito_id, op.cantidad)
                    End If
                End If
                If quitarDeLinea Then
                    ' When a unit is cleared, its product id is kept on the line so it still names
                    ' the product.
                    If op.producto_stk_id > 0 Then op.producto_id = op.Producto_stk.producto_id
                    op.producto_stk_id = 0
                    op.deposito_id = 0
                    op.ProductoCantidad = Nothing
                    op.Update(getConn, gettrn)
                End If
            Next
            ' Commits only a transaction this method opened. Otherwise the caller commits.
            If propia Then gettrn.Commit()
            Return True
        Catch ex As Exception
            ' Own transaction: roll back, show the error and return False. Caller's transaction:
            ' rethrow so the caller's rollback handles it.
            If propia Then
                gettrn.Rollback()
                MessageBox.Show("No se pudo quitar el stock." & vbNewLine & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Picks the stock for the product line: a unit in stock for each line of the group (stock products), or the
    ''' deposit the quantity is taken from. With persistir the stock is moved and the lines saved at once
    ''' (own transaction); otherwise the lines only get it, and the order's save moves it.
    ''' </summary>
    Public Sub AsignarProductoStk(op As orden_producto_stk, persistir As Boolean, grupo As List(Of orden_producto_stk), ord As orden, soloDeposito As Boolean)
        ' With no group, only op is handled. Lines that already have a unit, or are voided, are
        ' skipped. Quantity lines never have a unit, so all of their live lines are handled.
        Dim lineas = If(grupo, New List(Of orden_producto_stk) From {op}).Where(Function(x) x.producto_stk_id = 0 AndAlso Not x.vAnulado).ToList
        If lineas.Count = 0 Then Return
        Dim prod = op.Producto
        If prod.es_producto_stk Then
            ' Units already on any line of the order are excluded, including units picked earlier
            ' in this same call.
            Dim tomadas = If(ord, Orden).lst_OrdenProducto_stk.Select(Function(x) x.producto_stk_id).ToList
            ' A unit is free when it is not sold, is in stock, and is not already in the orders
            ' deposit.
            Dim libres = EntidadBase.FillList(Of producto_stk)("SELECT * FROM producto_stk WHERE producto_id = @p0 AND vendido = 0 ORDER BY id", getConn, gettrn, prod.id) _
                         .Where(Function(x) Not tomadas.Contains(x.id) AndAlso x.get_isStock(0) AndAlso x.v_deposito_id <> DepositoOrden.id).ToList
            For Each l In lineas
                ' The grid rows are rebuilt for each line because the unit just picked is removed
                ' from libres.
                Dim filas = libres.Select(Function(x) New With {.nro_serie = x.nro_serie, .deposito = x.vUltimoMovimiento.Deposito.nombre, .Value = x}).ToList
                ' Without stock, or on cancel, the remaining lines of the group are left without a
                ' unit.
                If filas.Count = 0 Then MessageBox.Show("No hay stock del producto " & prod.descripcion & ".") : Exit For
                Dim frm As New FrmGrillaConBuscador(filas, "Seleccione el producto de stock", False, False)
                If frm.ShowDialog <> DialogResult.OK Then Exit For
                ' The grid returns the selected row in Tag; Value is the unit it carries.
                Dim ps As producto_stk = frm.Tag.Value
                libres.Remove(ps)
                l.Producto_stk = ps
                l.deposito_id = ps.v_deposito_id
                ' With persistir, each pick moves and saves in its own transaction. Earlier picks
                ' stay saved even if a later one fails.
                If persistir Then Guardar(Sub()
                                              GenerarMovimientosOrden(ps, If(ord, Orden).vUltimaLinea, True, "", "")
                                              l.Update(getConn, gettrn)
                                          End Sub)
            Next
        Else
            ' Candidate deposits are every deposit except the orders deposit that has a positive
            ' quantity.
            Dim existencias = EntidadBase.FillList(Of producto_cantidad)("SELECT * FROM producto_cantidad WHERE producto_id = @p0 AND deposito_id <> @p1 AND cantidad > 0", getConn, gettrn, prod.id, DepositoOrden.id)
            Dim filas = existencias.Select(Function(x) New With {.deposito = Uno(x.deposito_id).nombre, .cantidad = x.cantidad, .Value = x}).ToList
            If filas.Count = 0 Then MessageBox.Show("No hay stock del producto " & prod.descripcion & ".") : Return
            Dim frm As New FrmGrillaConBuscador(filas, "Seleccione el depósito", False, False)
            If frm.ShowDialog <> DialogResult.OK Then Return
            Dim pc As producto_cantidad = frm.Tag.Value
            ' One deposit is chosen for the whole group. Each line carries its own quantity and
            ' its line id in the ProductoCantidad used to move the stock.
            For Each l In lineas
                l.deposito_id = pc.deposito_id
                l.ProductoCantidad = New producto_cantidad With {.producto_id = prod.id, .deposito_id = pc.deposito_id, .cantidad = l.cantidad, .v_orden_linea_id = l.id}
                If persistir Then Guardar(Sub()
                                              GenerarMovimientosCantidadOrden(New List(Of producto_cantidad) From {l.ProductoCantidad}, If(ord, Orden).vUltimaLinea, True, "", "")
                                              l.Update(getConn, gettrn)
                                          End Sub)
            Next
        End If
    End Sub

    Private Shared Function Uno(depositoId As Integer) As deposito
        ' Used for the deposit names shown in the grid.
        Return EntidadBase.PorId(Of deposito)(depositoId)
    End Function

    ''' <summary>Gives back to their deposit the units the orders deposit holds for the order that no live line of it uses.</summary>
    Public Shared Sub ArreglarProductosBloqueadosOT(ord As orden)
        ' A separate instance is used so that the caller's Orden and lines are not changed.
        ' DesasignarProductosStk reads this instance's Orden for the state line.
        Dim s As New ClsServicios With {.Orden = ord}
        ' Units still used by live lines in memory are kept.
        Dim usadas = ord.lst_OrdenProducto_stk.Where(Function(x) Not x.vAnulado AndAlso x.producto_stk_id > 0).Select(Function(x) x.producto_stk_id).ToList
        ' Rows come from the database. A unit counts as blocked when no live line uses it and it
        ' is still in stock at the orders deposit.
        Dim bloqueadas = EntidadBase.FillList(Of orden_producto_stk)("SELECT * FROM orden_producto_stk WHERE orden_id = @p0 AND producto_stk_id > 0", s.getConn, s.gettrn, ord.id) _
                         .Where(Function(x) Not usadas.Contains(x.producto_stk_id) AndAlso x.Producto_stk.get_isStock(s.DepositoOrden.id)).ToList
        If bloqueadas.Count = 0 Then
            MessageBox.Show("La orden no tiene stock bloqueado.")
        ElseIf s.DesasignarProductosStk(bloqueadas, True, False, Nothing, "EGRESO - LIBERAR STOCK OT", "INGRESO - LIBERAR STOCK OT") Then
            MessageBox.Show("Se liberaron " & bloqueadas.Count & " productos.")
        End If
    End Sub
#End Region

#Region "Lineas"
    ''' <summary>The product with that bar code (Nothing when there is none).</summary>
    Public Function getProductoByCodigo(codigo As String) As producto
        ' A blank code returns Nothing without a query. The code is trimmed before matching
        ' cod_bar.
        If String.IsNullOrWhiteSpace(codigo) Then Return Nothing
        Return EntidadBase.FillOne(Of producto)("SELECT * FROM producto WHERE cod_bar = @p0", getConn, gettrn, codigo.Trim)
    End Function

    ''' <summary>The next place among the order's lines.</summary>
    Private Function SiguienteOrden() As Integer
        Dim t = Orden.lst_OrdenTrabajo.Where(Function(x) x.EstadoFila <> "D").Select(Function(x) x.vOrdenAdic)
        Dim p = Orden.lst_OrdenProducto_stk.Where(Function(x) x.EstadoFila <> "D").Select(Function(x) x.vOrdenAdic)
        ' Lines marked D are ignored. With places 1, 2 and 5 the next is 6; an order with no lines
        ' starts at 1.
        Return t.Concat(p).DefaultIfEmpty(0).Max + 1
    End Function

    ''' <summary>
    ''' Adds a line to Orden at the place given (0: at the end): a job, a product, a stock unit or a quantity
    ''' of a product, at its sale price. A quote line given is the one the line comes from.
    ''' </summary>
    Public Sub AgregarLinea(trabajo As trabajo_precio, prod As producto, productoStk As producto_stk, lista_precio_id As Integer, productoCantidad As producto_cantidad,
                            presupuestoLinea As presupuesto_linea, nroOrden As Integer)
        ' A place of 0 means the end. Otherwise the line takes the given place, which may already
        ' be used.
        If nroOrden = 0 Then nroOrden = SiguienteOrden()
        Dim plId = If(presupuestoLinea Is Nothing, 0, presupuestoLinea.id)
        ' Only the first matching source is used: job, then unit, then quantity, then plain
        ' product. If all are empty, nothing is added.
        If trabajo IsNot Nothing Then
            Dim t As New orden_trabajo With {.orden_id = Orden.id, .trabajo_precio_id = trabajo.id, .precio_pactado = trabajo.precio_vta, .presupuesto_linea_id = plId, .EstadoFila = "I"}
            t.Trabajo_precio = trabajo
            t.vOrdenAdic = nroOrden
            Orden.lst_OrdenTrabajo.Add(t)
        ElseIf productoStk IsNot Nothing AndAlso productoStk.id > 0 Then
            ' The unit's own price wins when it is positive; otherwise the product's price is
            ' used. The deposit is the unit's current one.
            Dim op As New orden_producto_stk With {.orden_id = Orden.id, .producto_id = productoStk.producto_id, .cantidad = 1, .presupuesto_linea_id = plId, .EstadoFila = "I",
                                                   .precio_pactado = If(productoStk.precio > 0, productoStk.precio, productoStk.Producto.precio), .deposito_id = productoStk.v_deposito_id}
            op.Producto_stk = productoStk
            op.vOrdenAdic = nroOrden
            Orden.lst_OrdenProducto_stk.Add(op)
        ElseIf productoCantidad IsNot Nothing AndAlso productoCantidad.producto_id > 0 Then
            ' The product is loaded by id to get its price. The line keeps the result of Clone
            ' rather than the caller's object.
            Dim pr = EntidadBase.PorId(Of producto)(productoCantidad.producto_id)
            Dim op As New orden_producto_stk With {.orden_id = Orden.id, .producto_id = pr.id, .cantidad = productoCantidad.cantidad, .precio_pactado = pr.precio,
                                                   .deposito_id = productoCantidad.deposito_id, .presupuesto_linea_id = plId, .EstadoFila = "I"}
            op.ProductoCantidad = productoCantidad.Clone
            op.vOrdenAdic = nroOrden
            Orden.lst_OrdenProducto_stk.Add(op)
        ElseIf prod IsNot Nothing AndAlso prod.id > 0 Then
            ' A plain product line has no unit and no deposit. AsignarProductoStk can pick them
            ' later.
            Dim op As New orden_producto_stk With {.orden_id = Orden.id, .producto_id = prod.id, .cantidad = 1, .precio_pactado = prod.precio, .presupuesto_linea_id = plId, .EstadoFila = "I"}
            op.vOrdenAdic = nroOrden
            Orden.lst_OrdenProducto_stk.Add(op)
        End If
    End Sub

    ''' <summary>
    ''' Adds the quote lines to Orden: a job line per unit and a product line per unit (stock products) or for the
    ''' quantity, at the quote's price and discount. Lines that can't be added are named in noAgregadas.
    ''' </summary>
    Public Sub AgregarLineasAOrden(lineas As List(Of presupuesto_linea), Optional mantenerOrden As Boolean = False, Optional noAgregadas As List(Of String) = Nothing)
        ' Deleted quote lines are skipped. The rest go in place order, then by id.
        For Each pl In lineas.Where(Function(x) x.EstadoFila <> "D").OrderBy(Function(x) x.vOrdenAdic).ThenBy(Function(x) x.id)
            ' SiguienteOrden is called once per quote line, so every unit expanded from one quote
            ' line shares the same place.
            Dim nro = If(mantenerOrden AndAlso pl.vOrdenAdic > 0, pl.vOrdenAdic, SiguienteOrden())
            ' Quantities are rounded up, with a minimum of 1: 2.5 gives 3 lines and 0 gives 1.
            Dim unidades = CInt(Math.Max(1, Math.Ceiling(pl.cantidad)))
            If pl.trabajo_precio_id > 0 Then
                For i = 1 To unidades
                    Dim t As New orden_trabajo With {.orden_id = Orden.id, .trabajo_precio_id = pl.trabajo_precio_id, .precio_pactado = pl.precio, .bonificacion_cliente = pl.vDescuentoUnitario,
                                                     .promocion_linea_cliente_id = pl.promocion_linea_id, .observacion = If(pl.descripcion <> EntidadBase.PorId(Of trabajo_precio)(pl.trabajo_precio_id).descripcion, pl.descripcion, ""), .EstadoFila = "I"}
                    t.PresupuestoLinea = pl
                    t.vOrdenAdic = nro
                    Orden.lst_OrdenTrabajo.Add(t)
                Next
            ElseIf pl.producto_id > 0 Then
                Dim pr = EntidadBase.PorId(Of producto)(pl.producto_id)
                Dim porUnidad = pr.es_producto_stk
                ' A stock product gets one line per unit with quantity 1 and the unit discount.
                ' Otherwise a single line carries the full quantity and the quote line's discount.
                ' For example, 3 units of a stock product give three lines of 1.
                For i = 1 To If(porUnidad, unidades, 1)
                    Dim op As New orden_producto_stk With {.orden_id = Orden.id, .producto_id = pr.id, .cantidad = If(porUnidad, 1, pl.cantidad), .precio_pactado = pl.precio,
                                                           .bonificacion = If(porUnidad, pl.vDescuentoUnitario, pl.descuento), .promocion_linea_id = pl.promocion_linea_id,
                                                           .descripcion = If(pl.descripcion <> pr.descripcion, pl.descripcion, ""), .EstadoFila = "I"}
                    op.PresupuestoLinea = pl
                    op.vOrdenAdic = nro
                    Orden.lst_OrdenProducto_stk.Add(op)
                Next
            ElseIf noAgregadas IsNot Nothing Then
                ' A line with neither a job nor a product is named only when a list is given;
                ' otherwise it is skipped silently.
                noAgregadas.Add(pl.descripcion)
            End If
        Next
    End Sub

    ''' <summary>Builds Orden from the quote: its customer, branch, vehicle or equipment and lines (the quote stays in Presupuesto).</summary>
    Public Sub OrdenFromPresupuesto(pres As presupuesto, noAgregadas As List(Of String))
        Presupuesto = pres
        ' Clearing Orden makes the With block work on a fresh order built by the getter.
        Orden = Nothing
        With Orden
            .sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
            ' The number is the session branch's nro and ReturnLastNro for the branch, each passed
            ' through CerosAIzq with widths 4 and 8, joined by a hyphen.
            .nro_orden = FuncUtiles.CerosAIzq(ClsVariablesSesion.Instancia.Sucursal.nro, 4) & "-" & FuncUtiles.CerosAIzq(.ReturnLastNro(.sucursal_id), 8)
            .fecha_hora = FechaHora
            .fecha_compromiso = FechaHoy
            If pres.entidad_id > 0 Then .Cliente = pres.Cliente
            .cliente_sucursal_id = pres.cliente_sucursal_id
            ' When the quote names both, equipment wins over vehicle. The equipment state row is
            ' marked for insert with the order.
            If pres.equipo_id > 0 Then
                .equipo_id = pres.equipo_id
                .Equipo = pres.Equipo
                .EquipoEstadoOrden.EstadoFila = "I"
            ElseIf pres.vehiculo_id > 0 Then
                .vehiculo_id = pres.vehiculo_id
                .Vehiculo = pres.Vehiculo
            End If
            .observaciones = pres.observaciones
        End With
        ' mantenerOrden True keeps the quote's places on the new lines.
        AgregarLineasAOrden(pres.lstPresupuestoLinea, True, noAgregadas)
    End Sub

    ''' <summary>A new quote with Orden's customer, vehicle or equipment and live lines (unsaved: the quote screen saves it).</summary>
    Public Function ArmarPresupuestoDeOrden() As presupuesto
        Dim p As New presupuesto With {.entidad_id = Orden.cliente_id, .cliente_sucursal_id = Orden.cliente_sucursal_id, .vehiculo_id = Orden.vehiculo_id, .equipo_id = Orden.equipo_id,
                                      .sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id, .usuario_id = ClsVariablesSesion.Instancia.Usuario.id, .fechahora = FechaHora,
                                      .observaciones = "Generado desde OT " & Orden.nro_orden, .EstadoFila = "I"}
        p.lstPresupuestoLinea = New List(Of presupuesto_linea)
        ' Rows whose anulado date is later than the empty-date marker are cancelled and left out.
        For Each f In Orden.getSourceLineasOrden().Where(Function(x) x.anulado <= dbCOLUMNS.FechaVacia)
            ' A row with product lines gives its product id. The promotion comes from the job line
            ' when the row has jobs, otherwise from the product line.
            Dim pl As New presupuesto_linea With {.cantidad = f.cantidad, .precio = f.precio, .descuento = f.descuento, .descripcion = f.descripcion, .EstadoFila = "I",
                                                  .trabajo_precio_id = f.OrdenTrabajo.trabajo_precio_id,
                                                  .producto_id = If(f.lstOP.Any, f.OrdenProducto.vProducto.id, 0),
                                                  .promocion_linea_id = If(f.lstOT.Any, f.OrdenTrabajo.promocion_linea_cliente_id, f.OrdenProducto.promocion_linea_id)}
            ' Each line points back to the new quote, which is returned unsaved.
            pl.Presupuesto = p
            p.lstPresupuestoLinea.Add(pl)
        Next
        Return p
    End Function
#End Region

#Region "Comprobante"
    ''' <summary>Renders Orden (vehicle or equipment layout) to PDF and keeps it at the photo service and as a foto of the order.</summary>
    Public Function SubirPDFOrden() As foto
        ' The file name doubles as the key for finding the kept copy, through the adicionales text
        ' of the foto row.
        Dim nombre = $"OT {Orden.nro_orden}.pdf"
        Dim rpt As Telerik.Reporting.Report
        ' Equipment orders use one report class; all other orders use the other.
        If Orden.equipo_id > 0 Then
            Dim r As New modReportes.rptOrdenTrabajoLanmeNia(ClsVariablesSesion.Instancia) : r.CargarDatos(Orden) : rpt = r
        Else
            Dim r As New modReportes.rptOrdenTrabajoNORTARIO(ClsVariablesSesion.Instancia) : r.CargarDatos(Orden) : rpt = r
        End If
        Dim f As New foto With {.orden_id = Orden.id}
        f.setAdicional("NOMBRE", nombre)
        f.setAdicional("PATH", modImagenes.ClsImagenFoto.PathAUtilizar)
        ' The same PDF bytes fill vArchivoAGuardar, foto and fotoReal.
        f.vArchivoAGuardar = modReportes.ClsReportes.ReporteToPDFBytes(rpt, nombre)
        f.foto = f.vArchivoAGuardar
        f.fotoReal = f.foto
        ' If the upload fails, Nothing is returned and no foto row is written.
        If Not modWebServices.ClsFoto.SubirWsFoto(f) Then Return Nothing
        Dim previo = EntidadBase.FillOne(Of foto)("SELECT * FROM foto WHERE orden_id = @p0 AND adicionales LIKE @p1", getConn, gettrn, Orden.id, "%" & nombre & "%")
        ' An existing row with the same name is reused by id and is not updated. A row is inserted
        ' only the first time.
        If previo Is Nothing Then f.Insert(getConn, gettrn) Else f.id = previo.id
        Return f
    End Function

    ''' <summary>The order's PDF kept at the photo service (Nothing when there is none).</summary>
    Public Function ObtenerPDFOrden() As foto
        Dim nombre = $"OT {Orden.nro_orden}.pdf"
        ' Found by the same name SubirPDFOrden stored.
        Dim f = EntidadBase.FillOne(Of foto)("SELECT * FROM foto WHERE orden_id = @p0 AND adicionales LIKE @p1", getConn, gettrn, Orden.id, "%" & nombre & "%")
        If f Is Nothing Then Return Nothing
        ' The bytes are downloaded from the service into fotoReal.
        modWebServices.ClsFoto.GetWsFotosReales(New List(Of foto) From {f}, False)
        ' A row whose file cannot be downloaded counts as no PDF.
        If f.fotoReal Is Nothing OrElse f.fotoReal.Length = 0 Then Return Nothing
        f.foto = f.fotoReal
        Return f
    End Function

    ''' <summary>Opens the PDF with the program the system has for it (a file in the temporary folder).</summary>
    Public Sub MostrarPDFOrden(f As foto)
        ' The name comes from the foto, or "OT.pdf". Each call overwrites the same file in the
        ' temporary folder.
        Dim ruta = IO.Path.Combine(IO.Path.GetTempPath(), If(f.vAdicNombreArchivo <> "", f.vAdicNombreArchivo, "OT.pdf"))
        ' fotoReal is preferred; foto is used when fotoReal is Nothing.
        IO.File.WriteAllBytes(ruta, If(f.fotoReal, f.foto))
        Try
            ' UseShellExecute makes the system open the file with the program associated with PDF.
            Process.Start(New ProcessStartInfo(ruta) With {.UseShellExecute = True})
        Catch ex As Exception
            ' If no program opens it, the user is told where the file was left.
            MessageBox.Show("El comprobante se guardó en " & ruta & ".", "Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>Prints an equipment order (equipment layout) in the report viewer; reImprimir shows the kept PDF when the photo service is used.</summary>
    Public Sub ImprimirOrdenSimpleClima(reImprimir As Boolean, imprimir As Boolean)
        ' With imprimir False the method does nothing.
        If Not imprimir Then Return
        ' Only the value "1" sends the order through the photo service.
        If parametro.GetValor("USA WEBSERVICE FOTOS", 0, "Indica si guarda los comprobantes OT/PRESUPUESTO/RECIBO en el webService") = "1" Then
            ' When reprinting, the kept PDF is tried first. When there is none, or this is a first
            ' print, it is rendered and uploaded.
            Dim f = If(reImprimir, ObtenerPDFOrden(), Nothing)
            If f Is Nothing Then f = SubirPDFOrden()
            ' On success the PDF is shown and the viewer is skipped. If the service gives nothing,
            ' the code falls through to the viewer.
            If f IsNot Nothing Then MostrarPDFOrden(f) : Return
        End If
        ' The viewer path always uses the equipment report class, while SubirPDFOrden chooses
        ' between the two by equipo_id.
        Dim rpt As New modReportes.rptOrdenTrabajoLanmeNia(ClsVariablesSesion.Instancia)
        rpt.CargarDatos(Orden)
        Dim frm As New modReportes.FrmConsultaReports
        frm.ReportViewer1.Report = rpt
        frm.ReportViewer1.RefreshReport()
        frm.Show()
    End Sub
#End Region


End Class
