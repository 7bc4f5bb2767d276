Imports modEntities
Imports modFunciones
Imports modEstilos
Imports modPermisos

''' <summary>
''' The quote logic of services: quotes for a vehicle or a piece of equipment, with the check-in or
''' equipment state they were made with, the recent work orders of the vehicle and the quote search.
''' </summary>
Public Class ClsPresupuesto
    Inherits modVentas.ClsPresupuesto

    ''' <summary>Search filters.</summary>
    Public Property Vehiculo As vehiculo
    Public Property Equipo As equipo
    Public Property ClienteSucursal As cliente_sucursal

    Private _VehiculoEstado As vehiculo_estado
    ''' <summary>The check-in being worked on; never Nothing (assigning Nothing starts a new one).</summary>
    Public Property VehiculoEstado As vehiculo_estado
        Get
            If _VehiculoEstado Is Nothing Then _VehiculoEstado = New vehiculo_estado
            Return _VehiculoEstado
        End Get
        Set(value As vehiculo_estado)
            _VehiculoEstado = value
        End Set
    End Property

    Private _EquipoEstado As equipo_estado
    Public Property EquipoEstado As equipo_estado
        Get
            If _EquipoEstado Is Nothing Then _EquipoEstado = New equipo_estado
            Return _EquipoEstado
        End Get
        Set(value As equipo_estado)
            _EquipoEstado = value
        End Set
    End Property

    Public Property lstOtRecientes As List(Of orden)

    ''' <summary>
    ''' The latest check-in of the vehicle made within the last days the parameter gives (and not after
    ''' hasta, when one is given); an empty one (vehiculo_id 0) when there is none.
    ''' </summary>
    Public Function getVehiculoEstado(vehiculo As vehiculo, hasta As Date) As vehiculo_estado
        If vehiculo Is Nothing OrElse vehiculo.id = 0 Then Return New vehiculo_estado
        Dim dias = CInt(Val(parametro.GetValor("DIAS VUELTA AL AUTO RECIENTE", "7", "Días en que una vuelta al auto se ofrece para un nuevo presupuesto u orden.")))
        If hasta = Date.MinValue Then hasta = Date.MaxValue.Date
        Dim ve = EntidadBase.FillOne(Of vehiculo_estado)("SELECT * FROM vehiculo_estado WHERE vehiculo_id = @p0 AND fechahora >= @p1 AND fechahora <= @p2 ORDER BY fechahora DESC, id DESC LIMIT 1",
                                                         getConn, gettrn, vehiculo.id, FechaHoy.AddDays(-dias), hasta)
        If ve Is Nothing Then Return New vehiculo_estado
        ve.Vehiculo = vehiculo
        Return ve
    End Function

    ''' <summary>The state of the equipment in force at the date (today when none); an empty one when there is none.</summary>
    Public Function getEquipoEstado(equipo As equipo, Optional hasta As Date = Nothing) As equipo_estado
        If equipo Is Nothing OrElse equipo.id = 0 Then Return New equipo_estado
        If hasta = Nothing Then hasta = FechaHoy
        Dim ee = EntidadBase.FillOne(Of equipo_estado)("SELECT * FROM equipo_estado WHERE equipo_id = @p0 AND DATE(fechahora) <= @p1 ORDER BY fechahora DESC, id DESC LIMIT 1",
                                                       getConn, gettrn, equipo.id, hasta.Date)
        Return If(ee, New equipo_estado)
    End Function

    ''' <summary>The latest work orders of the vehicle, newest first.</summary>
    Public Function CargarOTRecientes(vehiculo_id As Integer) As List(Of orden)
        If vehiculo_id = 0 Then Return New List(Of orden)
        Dim cant = CInt(Val(parametro.GetValor("CANTIDAD OT RECIENTES", "10", "Cantidad de órdenes de trabajo recientes que muestra el presupuesto de un vehículo.")))
        Return EntidadBase.FillList(Of orden)("SELECT * FROM orden WHERE vehiculo_id = @p0 ORDER BY fecha_hora DESC, id DESC LIMIT " & cant, getConn, gettrn, vehiculo_id)
    End Function

    ''' <summary>
    ''' Fills lst_Presupuesto with the quotes made between the dates that match the filters given:
    ''' client, vehicle, with or without work order (Nothing: both), branch (0: all), products of the
    ''' rubros, open characteristics, equipment and client branch.
    ''' </summary>
    Public Sub CargarPresupuestos(desde As Date, hasta As Date, cliente As cliente, vehiculo As vehiculo, sinOT As Boolean?, sucursal_id As Integer,
                                  rubros As List(Of rubro), caracteristicas As List(Of caracteristica), equipo As equipo, clienteSucursal As cliente_sucursal,
                                  Optional ids As List(Of Integer) = Nothing)
        Dim sql As New Text.StringBuilder("SELECT p.* FROM presupuesto p WHERE p.fechahora >= @p0 AND p.fechahora < @p1")
        Dim prm As New List(Of Object) From {desde.Date, hasta.Date.AddDays(1)}
        Dim agregar = Sub(condicion As String, valor As Object)
                          sql.Append(" AND " & condicion.Replace("@p", "@p" & prm.Count))
                          prm.Add(valor)
                      End Sub
        If cliente IsNot Nothing AndAlso cliente.id > 0 Then agregar("p.entidad_id = @p", cliente.id)
        If vehiculo IsNot Nothing AndAlso vehiculo.id > 0 Then agregar("p.vehiculo_id = @p", vehiculo.id)
        If equipo IsNot Nothing AndAlso equipo.id > 0 Then agregar("p.equipo_id = @p", equipo.id)
        If clienteSucursal IsNot Nothing AndAlso clienteSucursal.id > 0 Then agregar("p.cliente_sucursal_id = @p", clienteSucursal.id)
        If sucursal_id > 0 Then agregar("p.sucursal_id = @p", sucursal_id)
        Const conOT = "EXISTS (SELECT 1 FROM presupuesto_linea l WHERE l.presupuesto_id = p.id AND (EXISTS (SELECT 1 FROM orden_trabajo t WHERE t.presupuesto_linea_id = l.id) OR EXISTS (SELECT 1 FROM orden_producto_stk s WHERE s.presupuesto_linea_id = l.id)))"
        If sinOT.HasValue Then sql.Append(If(sinOT.Value, " AND NOT ", " AND ") & conOT)
        If rubros IsNot Nothing AndAlso rubros.Count > 0 Then
            sql.Append(" AND EXISTS (SELECT 1 FROM presupuesto_linea l JOIN producto pr ON pr.id = l.producto_id WHERE l.presupuesto_id = p.id AND pr.rubro_id IN (" &
                       String.Join(",", rubros.Select(Function(r) "@p" & prm.Count + rubros.IndexOf(r))) & "))")
            prm.AddRange(rubros.Select(Function(r) CObj(r.id)))
        End If
        If caracteristicas IsNot Nothing AndAlso caracteristicas.Count > 0 Then
            sql.Append(" AND EXISTS (SELECT 1 FROM presupuesto_caracteristica c WHERE c.presupuesto_id = p.id AND c.caracteristica_id IN (" &
                       String.Join(",", caracteristicas.Select(Function(c) "@p" & prm.Count + caracteristicas.IndexOf(c))) & "))")
            prm.AddRange(caracteristicas.Select(Function(c) CObj(c.id)))
        End If
        If ids IsNot Nothing AndAlso ids.Count > 0 Then
            sql.Append(" AND p.id IN (" & String.Join(",", ids.Select(Function(x, i) "@p" & prm.Count + i)) & ")")
            prm.AddRange(ids.Select(Function(x) CObj(x)))
        End If
        lst_Presupuesto = EntidadBase.FillList(Of presupuesto)(sql.ToString & " ORDER BY p.nro_presupuesto", getConn, gettrn, prm.ToArray)
    End Sub

    ''' <summary>Prints (or, porMail, e-mails) the current equipment quote, with or without its amounts, for the form.</summary>
    Public Sub ImprimirPresupuestoEquipo(frm As Form, porMail As Boolean, mostrarImportes As Boolean)
        ImprimirPresupuesto(porMail, False, Not porMail, "IVA INCLUIDO", "PESOS", mostrarImportes, frm)
    End Sub

    ''' <summary>
    ''' Finds the stock of the products of the lines: the units in stock at the session's branch of a serialized
    ''' product (kept in the line's v_lstProductoStock), or the quantity in its deposits. True when every line is covered.
    ''' </summary>
    Public Function CargarProductoStock(lineas As List(Of presupuesto_linea)) As Boolean
        Dim todo = True
        Dim sucursalId = ClsVariablesSesion.Instancia.Sucursal.id
        For Each l In lineas.Where(Function(x) x.producto_id > 0 AndAlso x.EstadoFila <> "D")
            If l.Producto.es_producto_stk Then
                Dim unidades = EntidadBase.FillList(Of producto_stk)("SELECT * FROM producto_stk WHERE producto_id = @p0 AND vendido = 0 ORDER BY id", getConn, gettrn, l.producto_id) _
                                          .Where(Function(x) x.isStock(sucursalId)).Take(CInt(Math.Ceiling(l.cantidad))).ToList
                l.v_lstProductoStock = unidades
                If unidades.Count < l.cantidad Then todo = False
            Else
                l.v_lstProductoStock = New List(Of producto_stk)
                Dim cant = CDec(EntidadBase.Escalar("SELECT COALESCE(SUM(pc.cantidad), 0) FROM producto_cantidad pc JOIN deposito d ON d.id = pc.deposito_id WHERE pc.producto_id = @p0 AND d.sucursal_id = @p1",
                                                    getConn, gettrn, l.producto_id, sucursalId))
                If cant < l.cantidad Then todo = False
            End If
        Next
        Return todo
    End Function

    ''' <summary>Saves a vehicle quote: the vehicle, the quote and its lines, the client's link to the vehicle and the check-in link.</summary>
    Public Sub PersistirPresupuestoVehiculo()
        Dim conn = getConn, trn = gettrn
        With Presupuesto
            If .Vehiculo.chapa.Trim.Length > 0 AndAlso (.Vehiculo.id > 0 OrElse .Vehiculo.modelo_id > 0) Then
                .Vehiculo.InsertUpdate(conn, trn)
                .vehiculo_id = .Vehiculo.id
            End If
            PersistirPresupuesto()
            If .vehiculo_id > 0 AndAlso .entidad_id > 0 AndAlso Not .Vehiculo.lstClienteVehiculo.Exists(Function(x) x.cliente_id = .entidad_id AndAlso Not x.vDadoDeBaja) Then
                Dim cv As New cliente_vehiculo With {.cliente_id = Presupuesto.entidad_id, .vehiculo_id = Presupuesto.vehiculo_id, .alta = FechaHora}
                cv.Insert(conn, trn)
                .Vehiculo.lstClienteVehiculo = Nothing
            End If
            Dim vep = .VehiculoEstadoPresupuesto
            If EnlaceAGuardar(vep.EstadoFila, vep.id) AndAlso (vep.Vehiculo_estado.id > 0 OrElse vep.Vehiculo_estado.vDatosCargados) Then
                If vep.Vehiculo_estado.vehiculo_id = 0 Then vep.Vehiculo_estado.vehiculo_id = .vehiculo_id
                PersistirVueltaAuto(vep.Vehiculo_estado)
                vep.vehiculo_estado_id = vep.Vehiculo_estado.id
                vep.presupuesto_id = .id
                vep.InsertUpdate(conn, trn)
            End If
        End With
    End Sub

    ''' <summary>A link set on the screen ("N"/"U"/"I") that is new, or an existing one marked "U".</summary>
    Private Shared Function EnlaceAGuardar(estadoFila As String, id As Integer) As Boolean
        If String.IsNullOrEmpty(estadoFila) Then Return False
        Return id = 0 OrElse estadoFila = "U"
    End Function

    ''' <summary>Saves an equipment quote: the quote and its lines, the client's link to the equipment and the equipment-state link.</summary>
    Public Sub PersistirPresupuestoEquipo()
        Dim conn = getConn, trn = gettrn
        With Presupuesto
            If .Equipo.codigo.Trim.Length > 0 AndAlso (.Equipo.id > 0 OrElse .Equipo.modelo_id > 0) Then
                .Equipo.InsertUpdate(conn, trn)
                .equipo_id = .Equipo.id
            End If
            PersistirPresupuesto()
            If .equipo_id > 0 AndAlso .entidad_id > 0 AndAlso Not .Equipo.lstClienteEquipo.Exists(Function(x) x.cliente_id = .entidad_id AndAlso x.baja = presupuesto_caracteristica.FIN_ABIERTA) Then
                Dim ce As New cliente_equipo With {.cliente_id = Presupuesto.entidad_id, .equipo_id = Presupuesto.equipo_id, .alta = FechaHora}
                ce.Insert(conn, trn)
                .Equipo.lstClienteEquipo = Nothing
            End If
            Dim eep = .EquipoEstadoPresupuesto
            If EnlaceAGuardar(eep.EstadoFila, eep.id) AndAlso (eep.Equipo_estado.id > 0 OrElse eep.Equipo_estado.vDatosCargados) Then
                If eep.Equipo_estado.id = 0 OrElse eep.Equipo_estado.EstadoFila = "U" Then
                    If eep.Equipo_estado.equipo_id = 0 Then eep.Equipo_estado.equipo_id = .equipo_id
                    eep.Equipo_estado.InsertUpdate(conn, trn)
                End If
                eep.equipo_estado_id = eep.Equipo_estado.id
                eep.presupuesto_id = .id
                eep.InsertUpdate(conn, trn)
            End If
        End With
    End Sub

End Class
