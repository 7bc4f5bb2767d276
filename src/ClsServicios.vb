' Manages workshop work orders (orden) for vehicles and equipment, built on the base service
' class. It loads order lists, saves an order with its products, works, characteristics, photos
' and linked vehicle or equipment state, builds an order straight from a presupuesto, and prints
' or mails the order report. PersistirOrdenBasica is the central save path. It reads and writes
' the base class's Orden and OrdenLinea, sends every write through the base getConn and gettrn
' pair, and gathers a text of differences that ends in a single log row.
' GenerarOrdenTrabajoDirecta fills Orden from a budget and then calls that save path; the
' supervised variant checks stock first and finishes with ServicioAgil. The print and mail methods
' choose between a report built in memory and a PDF kept through the photo web service, depending
' on configuration parameters.
Imports modEntities
Imports modFunciones
Imports modFunciones.FuncUtiles
Imports modVentas
Imports MySql.Data.MySqlClient
Imports modImagenes
Imports modReportes
Imports modEntidad
Imports modPermisos
Imports modEstilos

''' <summary>
''' Extends the base service class with vehicle, equipment, customer-branch and tyre-category
''' context; the Overloads properties hide base members of the same name.
''' </summary>
Public Class ClsServicios
    Inherits modServicios.ClsServicios

    ''' <summary>
    ''' Cache for RubroNeumatico; filled on first read and kept for the life of this instance.
    ''' </summary>
    Private _RubroNeumatico As rubro
    Private _Vehiculo As vehiculo
    Private _Equipo As equipo
    Private _ClienteSucursal As cliente_sucursal
    ''' <summary>
    ''' Inside PersistirEstadoEquipo(equipo_estado) this field is hidden by the parameter of the
    ''' same name, so that method never touches it.
    ''' </summary>
    Protected Friend EquipoEstado As equipo_estado

    Public Overloads Property Vehiculo As vehiculo
        Get
            ' Lazy creation means the getter never returns Nothing; assigning Nothing through the
            ' setter just makes the next read build a new empty vehiculo.
            If _Vehiculo Is Nothing Then
                _Vehiculo = New vehiculo
            End If
            Return _Vehiculo
        End Get
        Set(value As vehiculo)
            _Vehiculo = value
        End Set
    End Property

    Public Overloads Property Equipo As equipo
        Get
            ' Same lazy pattern as Vehiculo: after the setter receives Nothing, the next read
            ' yields a fresh empty equipo.
            If _Equipo Is Nothing Then
                _Equipo = New equipo
            End If
            Return _Equipo
        End Get
        Set(value As equipo)
            _Equipo = value
        End Set
    End Property

    Public Overloads Property ClienteSucursal As cliente_sucursal
        Get
            ' Same lazy pattern: callers can read ClienteSucursal without a null check.
            If _ClienteSucursal Is Nothing Then
                _ClienteSucursal = New cliente_sucursal
            End If
            Return _ClienteSucursal
        End Get
        Set(value As cliente_sucursal)
            _ClienteSucursal = value
        End Set
    End Property

    Public ReadOnly Property RubroNeumatico As rubro
        Get
            ' The lookup runs only while the cache is empty, so a change to the parameter is not
            ' seen by an instance that has already read this property.
            If _RubroNeumatico Is Nothing Then
                _RubroNeumatico = New rubro
                ' The parameter defaults to "0", and no rubro in the list is expected to carry id
                ' 0, so an unset parameter yields the empty rubro created above.
                Dim rubro_id = parametro.GetValor("RUBRO NEUMATICO ID", "0", "Identificador del rubro de neumáticos para marcar las órdenes de trabajo.")
                ' A blank or non-numeric value skips the lookup. For example, a value of "12" with
                ' a category of id 12 in lst_Rubro returns that category, while "abc" returns the
                ' empty rubro.
                If rubro_id <> "" AndAlso IsNumeric(rubro_id) Then
                    Dim myRubro = ClsEnumerados.Instancia.lst_Rubro.Find(Function(x) x.id = CInt(rubro_id))
                    If Not myRubro Is Nothing Then
                        _RubroNeumatico = myRubro
                    End If
                End If
            End If
            Return _RubroNeumatico
        End Get
    End Property

    ''' <summary>
    ''' Replaces lst_Orden with the vehicle's orders between desde and hasta; the flag chooses
    ''' whether the commitment date, not the default date, bounds the range.
    ''' </summary>
    Public Sub CargarOrdenesVehiculo(desde As Date, hasta As Date, Vehiculo As vehiculo, Optional sucursal_id As Integer = 0, Optional filtrarPorFechaCompromiso As Boolean = False)
        lst_Orden = orden.FillListByVehiculo(Vehiculo.id, ClsVariablesSesion.Instancia.getConn, desde, hasta, filtrarPorFechaCompromiso)
        ' The branch filter runs in memory after the query, so sucursal_id 0 keeps orders from
        ' every branch.
        If sucursal_id > 0 Then
            lst_Orden = lst_Orden.FindAll(Function(x) x.sucursal_id = sucursal_id)
        End If
        ' Related data is loaded only after filtering, so discarded orders do not pay for it.
        orden.CargarRelaciones(lst_Orden)
    End Sub

    Public Sub CargarOrdenesEquipo(desde As Date, hasta As Date, Equipo As equipo, Optional sucursal_id As Integer = 0, Optional buscarPorFechaCompromiso As Boolean = False)
        ' Passing 0 as the customer-branch id makes the query select by equipment;
        ' CargarOrdenesClienteSucursal uses the same call the other way round. Here the branch
        ' filter goes into the query itself.
        lst_Orden = orden.FillListByEquipoClienteSucursal(Equipo.id, 0, desde, hasta, sucursal_id, buscarPorFechaCompromiso)
        orden.CargarRelaciones(lst_Orden)
    End Sub

    Friend Sub CargarOrdenesClienteSucursal(desde As Date, hasta As Date, ClienteSucursal As cliente_sucursal, Optional sucursal_id As Integer = 0, Optional filtrarByFechaCreacion As Boolean = True)
        ' Equipment id 0 with a real customer-branch id selects that customer branch's orders
        ' through the same query used by CargarOrdenesEquipo.
        lst_Orden = orden.FillListByEquipoClienteSucursal(0, ClienteSucursal.id, desde, hasta, sucursal_id, filtrarByFechaCreacion)
        orden.CargarRelaciones(lst_Orden)
    End Sub

    ''' <summary>
    ''' Delegates to a fresh ClsPresupuesto, so a work price is looked up the same way for orders as
    ''' for budgets.
    ''' </summary>
    Public Function getTrabajoPrecio(texto As String) As trabajo_precio
        Dim Presupuesto As New ClsPresupuesto
        Return Presupuesto.getTrabajoPrecio(texto)
    End Function

    ''' <summary>
    ''' Reuses the budget's vehicle-editing flow for the order's vehicle object by placing it on a
    ''' temporary budget; deCliente is passed through unchanged.
    ''' </summary>
    Public Sub ModificarDatosVehiculo(Optional deCliente As Boolean = False)
        Dim Pre As New ClsPresupuesto
        Pre.Presupuesto.Vehiculo = Orden.Vehiculo
        Pre.ModificarDatosVehiculo(deCliente)
    End Sub

    ''' <summary>
    ''' Equipment counterpart of ModificarDatosVehiculo, going through a temporary budget in the
    ''' same way.
    ''' </summary>
    Public Sub ModificarDatosEquipo()
        Dim Pre As New ClsPresupuesto
        Pre.Presupuesto.Equipo = Orden.Equipo
        Pre.ModificarDatosEquipo()
    End Sub

    Public Function getSourceLineasOrden() As Object
        Return Orden.getSourceLineasOrden
    End Function

    ''' <summary>
    ''' Saves the order's equipment, its link to the order's customer and its state record, in that
    ''' order, because the link and the state both need the equipment id that InsertUpdate returns.
    ''' </summary>
    Public Sub PersistirEquipoOrden()
        With Me
            ' Equipment without loaded data is skipped entirely, so nothing is written and
            ' equipo_id is left as it was.
            If .Orden.Equipo.vDatosCargados Then
                .Orden.equipo_id = .Orden.Equipo.InsertUpdate(.getConn, .gettrn)
                ' A link is inserted only for a real customer (id > 0) that is not already among
                ' the equipment's customer links, so repeated saves do not duplicate it.
                If .Orden.Cliente.id > 0 AndAlso .Orden.Equipo.lstClienteEquipo.Exists(Function(x) x.cliente_id = .Orden.Cliente.id) = False Then
                    Dim ClienteEquipo As New cliente_equipo
                    ClienteEquipo.cliente_id = .Orden.Cliente.id
                    ClienteEquipo.equipo_id = .Orden.Equipo.id
                    ClienteEquipo.Insert(.getConn, .gettrn)
                    ' The cached link list is dropped after the insert so it does not stay in
                    ' memory without the new row.
                    .Orden.Equipo.lstClienteEquipo = Nothing
                End If
                ' The state record is stamped with the equipment id just saved before it is
                ' persisted.
                .Orden.EquipoEstadoOrden.Equipo_estado.equipo_id = .Orden.equipo_id
                .PersistirEstadoEquipo(.Orden.EquipoEstadoOrden)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Saves the equipment state held by an operation row and copies its id into the operation's
    ''' foreign key; the operation row itself is not written here.
    ''' </summary>
    Public Sub PersistirEstadoEquipo(eep As equipo_estado_operacion)
        ' Comparing EstadoFila with Nothing tests it against its default value, so only operations
        ' whose row state has been set are processed.
        If eep.EstadoFila <> Nothing Then
            PersistirEstadoEquipo(eep.Equipo_estado)
            eep.equipo_estado_id = eep.Equipo_estado.id
        End If
    End Sub

    ''' <summary>
    ''' Inserts or updates an equipment state; for an existing row it also writes an audit log of
    ''' the changed fields and stamps the modification time.
    ''' </summary>
    Public Sub PersistirEstadoEquipo(EquipoEstado As equipo_estado)
        With EquipoEstado
            ' Runs for states with loaded data or with an id; an empty new state is ignored.
            If .vDatosCargados Or .id > 0 Then
                ' Falls back to the id of the attached equipo when the foreign key is still 0, as
                ' in states created before their equipment was saved.
                If .equipo_id = 0 Then .equipo_id = .Equipo.id
                If .id > 0 Then
                    Dim AntesCliente As New equipo_estado
                    ' The stored copy is read back before the update so ClsDiffObject can compare
                    ' the database values with the in-memory ones.
                    AntesCliente.FillByequipo_estado(.id, getConn)
                    If AntesCliente.id > 0 Then
                        Dim df = New ClsDiffObject(AntesCliente, EquipoEstado)
                        ' A log row is written only when at least one field differs, so saving an
                        ' unchanged state leaves no trace.
                        If df.lstDiferencias.Count > 0 Then
                            Dim log = New log("MODIFICACION ESTADO EQUIPO", "equipo_estado", df.vDiferenciasEnLinea)
                            log.setAdicional("id", .id)
                            log.Insert(getConn, gettrn)
                        End If
                        ' The timestamp is stamped whenever a stored copy was found, even when
                        ' nothing changed.
                        .setAdicional("ultima_modificacion", FechaHora)
                    End If
                End If
                .InsertUpdate(getConn, gettrn)
                ' Clearing the row state after the save marks the state as unchanged for later
                ' passes.
                .EstadoFila = Nothing
            End If
        End With
    End Sub

    ''' <summary>
    ''' Persists the whole order inside the base transaction: header, photos, initial status line,
    ''' vehicle and equipment links, characteristics, products with their stock movements and works.
    ''' Every change found along the way is added to Diferencias, and that text becomes the log
    ''' written at the end.
    ''' </summary>
    Public Sub PersistirOrdenBasica()
        Dim log As New log
        Dim Diferencias As String = ""
        With Me
            Dim myOrden = .Orden
            ' New order: the log is an ALTA entry, and the number is recalculated when the one
            ' already assigned is taken.
            If myOrden.id = 0 Then
                log = New log("ALTA ORDEN TRABAJO", "orden", "")
                If myOrden.NroRepetido() Then
                    ' The number is the branch number left-padded to four digits, a hyphen, and
                    ' the next number for that branch, so branch 3 gives a number starting with
                    ' "0003-".
                    myOrden.nro_orden = CerosAIzq(myOrden.Sucursal.nro, 4) & "-" & CerosAIzq(myOrden.ReturnLastNro(myOrden.sucursal_id))
                End If
            End If
            ' For an existing order only the customer, commitment date, observations and total are
            ' compared against the stored row; other header changes are not listed in the log.
            If myOrden.id > 0 Then
                log = New log("MODIFICACION ORDEN TRABAJO", "orden", "")
                Dim OrdenAnterior As New orden
                OrdenAnterior.FillByorden(myOrden.id, .getConn)
                If OrdenAnterior.id > 0 Then
                    If OrdenAnterior.cliente_id <> myOrden.cliente_id Then Diferencias &= "Cliente: " & OrdenAnterior.v_ClienteAyN & "->" & myOrden.v_ClienteAyN & " | "
                    If OrdenAnterior.fecha_compromiso <> myOrden.fecha_compromiso Then Diferencias &= "Compromiso: " & OrdenAnterior.fecha_compromiso.ToString & "->" & myOrden.fecha_compromiso.ToString & " | "
                    If OrdenAnterior.observaciones <> myOrden.observaciones Then Diferencias &= "Observaciones: " & OrdenAnterior.observaciones & "->" & myOrden.observaciones & " | "
                    ' The totals are formatted as currency with two decimals so the log text reads
                    ' as money.
                    If OrdenAnterior.v_precioTotal <> myOrden.v_precioTotal Then Diferencias &= "Total: " & OrdenAnterior.v_precioTotal.ToString("c2") & "->" & myOrden.v_precioTotal.ToString("c2") & " | "
                End If
            End If
            ' The creation timestamp is set only on insert, so later saves keep the original time.
            If myOrden.id = 0 Then myOrden.fecha_hora = ClsVariablesSesion.Instancia.FechaHora
            ' The header is saved before anything else because photos, lines and links below take
            ' the order's id.
            myOrden.InsertUpdate(.getConn, .gettrn)
            Dim ImagenFoto = New ClsImagenFoto
            ' Each photo is pointed at this order before PersistirFotos runs.
            For Each Foto In myOrden.lst_Foto
                Foto.orden_id = myOrden.id
            Next
            ' A photo failure only shows a message; the rest of the save continues.
            If Not ImagenFoto.PersistirFotos(myOrden.lst_Foto) Then
                MsgBox("Ocurrio un error no se logró guardar las fotos.")
            End If
            ' OrdenLinea becomes the order's latest status line and is stamped with the session
            ' branch, ready for PersistirLineaOrden and for the stock movements further down.
            .OrdenLinea = myOrden.vUltimaLinea
            .OrdenLinea.sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
            ' An order with no status lines gets an INGRESADA line, so every saved order has at
            ' least one.
            If myOrden.lst_OrdenLinea.Count = 0 Then .PersistirLineaOrden("INGRESADA")
            ' The vehicle is only compared with its stored copy to describe changes in the log;
            ' this method does not save the vehicle.
            If myOrden.vehiculo_id > 0 Then
                Dim VehiculoAnterior As New vehiculo
                VehiculoAnterior.FillByvehiculo(myOrden.vehiculo_id, .getConn)
                If VehiculoAnterior.id > 0 Then
                    Dim df = New ClsDiffObject(VehiculoAnterior, myOrden.Vehiculo)
                    If df.lstDiferencias.Count > 0 Then
                        Diferencias &= "Vehículo modificado " & VehiculoAnterior.chapa & ": " & df.vDiferenciasEnLinea & " | "
                    End If
                End If
            End If
            ' Same comparison for the equipment, labelled in the log with the stored equipment's
            ' code.
            If myOrden.equipo_id > 0 Then
                Dim EquipoAnterior As New equipo
                EquipoAnterior.FillByequipo(myOrden.equipo_id, .getConn)
                If EquipoAnterior.id > 0 Then
                    Dim df = New ClsDiffObject(EquipoAnterior, myOrden.Equipo)
                    If df.lstDiferencias.Count > 0 Then
                        Diferencias &= "Equipo modificado " & EquipoAnterior.codigo & ": " & df.vDiferenciasEnLinea & " | "
                    End If
                End If
            End If
            ' Links the vehicle to the order's customer when no link exists yet, stamping the link
            ' time; equipment gets the same handling below.
            If myOrden.vehiculo_id > 0 AndAlso myOrden.cliente_id > 0 AndAlso myOrden.Vehiculo.lstClienteVehiculo.Exists(Function(x) x.cliente_id = myOrden.cliente_id) = False Then
                Dim cv = New cliente_vehiculo
                cv.cliente_id = myOrden.cliente_id
                cv.vehiculo_id = myOrden.vehiculo_id
                cv.alta = FechaHora
                cv.Insert(.getConn, .gettrn)
                Diferencias &= "Vehículo vinculado: " & myOrden.Vehiculo.chapa & " " & myOrden.v_ClienteAyN & " | "
            End If
            If myOrden.equipo_id > 0 AndAlso myOrden.cliente_id > 0 AndAlso myOrden.Equipo.lstClienteEquipo.Exists(Function(x) x.cliente_id = myOrden.cliente_id) = False Then
                Dim ce = New cliente_equipo
                ce.cliente_id = myOrden.cliente_id
                ce.equipo_id = myOrden.equipo_id
                ce.alta = FechaHora
                ce.Insert(.getConn, .gettrn)
                Diferencias &= "Equipo vinculado: " & myOrden.Equipo.codigo & " " & myOrden.v_ClienteAyN & " | "
            End If
            ' Vehicle orders also save the vehicle walk-around state through the budget class.
            If myOrden.vehiculo_id > 0 Then
                Dim presup As modVentas.ClsPresupuesto = New ClsPresupuesto
                presup.PersistirVueltaAuto(myOrden.vVehiculoEstado)
            End If
            ' Characteristics are reconciled by row state; rows in any other state are neither
            ' written nor logged.
            For Each CaracteristicaOrden In myOrden.lst_OrdenCaracteristica
                CaracteristicaOrden.orden_id = myOrden.id
                Dim CaracteristicaOrden_Ant As New orden_caracteristica
                ' Loading by the row's id returns an empty object for rows never saved (id 0),
                ' which is what tells an addition apart from an edit.
                CaracteristicaOrden_Ant.FillByorden_caracteristica(CaracteristicaOrden.id, .getConn)
                ' A deleted row is logged only if it existed in the database, but Delete is called
                ' in both cases.
                If CaracteristicaOrden.EstadoFila = ClsEnumerados.EstadoFila.Eliminada Then
                    If CaracteristicaOrden_Ant.id > 0 Then
                        Diferencias &= "Eliminado: " & CaracteristicaOrden_Ant.Caracteristica.descripcion.Trim & " | "
                    End If
                    CaracteristicaOrden.Delete(.getConn, .gettrn)
                ElseIf CaracteristicaOrden.EstadoFila = ClsEnumerados.EstadoFila.Nueva Or CaracteristicaOrden.EstadoFila = ClsEnumerados.EstadoFila.Modificada Then
                    ' Only rows not yet stored are logged as added; modified existing rows are
                    ' saved without a log entry.
                    If CaracteristicaOrden_Ant.id = 0 Then
                        Diferencias &= "Agregado: " & CaracteristicaOrden.Caracteristica.descripcion.Trim & " | "
                    End If
                    CaracteristicaOrden.InsertUpdate(.getConn, .gettrn)
                End If
            Next
            ' Quantity-based products are collected here and sent to
            ' GenerarMovimientosCantidadOrden as one batch after the loop.
            Dim lstCantidades As New List(Of producto_cantidad)
            For Each Producto As orden_producto_stk In .Orden.lst_OrdenProducto_stk
                Producto.orden_id = myOrden.id
                ' A deleted row that was never saved (id 0) is simply skipped.
                If Producto.EstadoFila = ClsEnumerados.EstadoFila.Eliminada Then
                    If Producto.id > 0 Then
                        Producto.Delete(.getConn, .gettrn)
                        Diferencias &= "Producto eliminado: " & Producto.v_ProdCodBar & " " & Producto.v_ProdDescripcion & " | "
                    End If
                Else
                    ' A cancelled product not tracked as a stock item, with vDeshacerMovPC set,
                    ' has its movement reversed through DesasignarProductosStk.
                    If Producto.producto_id > 0 AndAlso Producto.Producto.es_producto_stk = False AndAlso Producto.vAnulado AndAlso Producto.vDeshacerMovPC Then
                        'GENERAR MOVIMIENTO
                        Dim lstProd As New List(Of orden_producto_stk)
                        lstProd.Add(Producto)
                        .DesasignarProductosStk(lstProd, True, False, .gettrn, "EGRESO - ANULAR PRODUCTO", "INGRESO - ANULAR PRODUCTO")
                    End If
                    If Producto.id > 0 Then
                        Dim Producto_ant As New orden_producto_stk
                        ' The previous version is read before the reversals below, so the later
                        ' diff compares against the database state from before this save.
                        Producto_ant.FillByOrden_producto_stk(Producto.id, .getConn)
                        ' A cancelled row tied to a stock item, or to a quantity record, has its
                        ' assignment reversed; the quantity case passes blank movement
                        ' descriptions.
                        If Producto.producto_stk_id > 0 AndAlso Producto.vAnulado Then
                            Dim lstProd As New List(Of orden_producto_stk)
                            lstProd.Add(Producto)
                            .DesasignarProductosStk(lstProd, True, False, .gettrn, "EGRESO - ANULAR PRODUCTO", "INGRESO - ANULAR PRODUCTO")
                        End If
                        If Producto.ProductoCantidad.producto_id > 0 AndAlso Producto.vAnulado Then
                            'GENERAR MOVIMIENTO
                            Dim lstProd As New List(Of orden_producto_stk)
                            lstProd.Add(Producto)
                            .DesasignarProductosStk(lstProd, True, False, .gettrn, "", "")
                        End If

                        If Producto_ant.id > 0 Then
                            Dim df = New ClsDiffObject(Producto_ant, Producto)
                            If df.lstDiferencias.Count > 0 Then
                                Diferencias &= "Producto modificado " & Producto_ant.v_ProdCodBar & ": " & df.vDiferenciasEnLinea & " | "
                            End If
                        End If
                    Else
                        ' An addition is logged only when the order already has an id.
                        If .Orden.id > 0 Then
                            Diferencias &= "Producto agregado: " & Producto.v_ProdCodBar & " | "
                        End If
                    End If

                    ' A budget that still has no entity gets the order's customer, so the budget
                    ' and the order point at the same customer.
                    If Producto.presupuesto_linea_id > 0 AndAlso Producto.PresupuestoLinea.Presupuesto.entidad_id = 0 Then
                        Producto.PresupuestoLinea.Presupuesto.entidad_id = .Orden.cliente_id
                        Producto.PresupuestoLinea.Presupuesto.Update(.getConn, .gettrn)
                    End If

                    ' The row is saved before any movement is generated, so ProductoCantidad below
                    ' can take its id as v_orden_linea_id.
                    Producto.InsertUpdate(.getConn, .gettrn)
                    ' Stock movements are generated only for rows whose state is not Modificada,
                    ' so editing an existing row does not move stock twice.
                    If Producto.EstadoFila <> ClsEnumerados.EstadoFila.Modificada Then
                        If Producto.producto_stk_id > 0 AndAlso Producto.vAnulado = False AndAlso Producto.EstadoFila <> ClsEnumerados.EstadoFila.Eliminada Then
                            'GENERA MOVIMIENTO DE STOCK: SALIDA DE DEPOSITO

                            If Producto.vDepositoTomado.id > 0 Then
                                ' When the stock item chosen is not in stock in the deposit taken,
                                ' another item of the same product in that deposit is searched
                                ' for, excluding items already used by the order's other
                                ' non-deleted rows.
                                If Producto.Producto_stk.get_isStock(Producto.vDepositoTomado) = False Then

                                    Dim prod_id = Producto.Producto_stk.producto_id
                                    Dim deposito_id = Producto.vDepositoTomado.id
                                    Dim ListaProd = .Orden.lst_OrdenProducto_stk.FindAll(Function(x) x.EstadoFila <> ClsEnumerados.EstadoFila.Eliminada)
                                    Dim id_stock = producto_stk.BuscarProductoEnStockDeposito(prod_id, deposito_id, ListaProd.Select(Function(x) x.producto_stk_id).ToList)
                                    If Not id_stock Is Nothing Then
                                        Producto.Producto_stk = id_stock
                                        Producto.producto_stk_id = id_stock.id
                                    Else
                                        ' With no replacement item the exception stops the save
                                        ' midway; the writes made so far belong to the base
                                        ' transaction from gettrn.
                                        Throw New Exception("No se encontro stock del producto " & CType(Producto.Producto_stk, producto).vCodDesc & " en el depósito " & Producto.vDepositoTomado.nombre & ".")
                                    End If
                                End If
                            End If

                            ' Generates the outgoing deposit movement for the stock item, tied to
                            ' the current status line.
                            .GenerarMovimientosOrden(Producto.Producto_stk, .OrdenLinea, True, "", "")

                            If Producto.vAnulado Then
                                'GENERA MOVIMIENTO DE STOCK: INGRESO EN DEPOSITO
                                Dim lstProd As New List(Of orden_producto_stk)
                                lstProd.Add(Producto)
                                .DesasignarProductosStk(lstProd, True, False, .gettrn, "EGRESO - ANULAR PRODUCTO", "INGRESO - ANULAR PRODUCTO")

                            End If
                        ElseIf Producto.ProductoCantidad.producto_id > 0 AndAlso Producto.vAnulado = False AndAlso Producto.EstadoFila <> ClsEnumerados.EstadoFila.Eliminada AndAlso Producto.ProductoCantidad.deposito_id > 0 AndAlso Producto.ProductoCantidad.cantidad <> 0 Then
                            Producto.ProductoCantidad.v_orden_linea_id = Producto.id
                            lstCantidades.Add(Producto.ProductoCantidad)
                        End If
                        If myOrden.vehiculo_id > 0 Then
                            ' When the product's budget carries a vehicle state, that state is
                            ' linked to the budget for this order's vehicle.
                            If Producto.PresupuestoLinea.Presupuesto.VehiculoEstadoPresupuesto.EstadoFila <> Nothing Then

                                Dim vehiculo_id = myOrden.Vehiculo.id
                                Dim presupuesto_ant = Producto.PresupuestoLinea.Presupuesto.VehiculoEstadoPresupuesto
                                Dim estado_ant_id = presupuesto_ant.Vehiculo_estado.id
                                Dim presupuesto_id = Producto.PresupuestoLinea.presupuesto_id

                                Producto.PresupuestoLinea.Presupuesto.VehiculoEstadoPresupuesto.Vehiculo_estado.vehiculo_id = vehiculo_id
                                Producto.PresupuestoLinea.Presupuesto.VehiculoEstadoPresupuesto.vehiculo_estado_id = estado_ant_id
                                ' Dropping the cached list before the Exists check makes the check
                                ' look at a list read again, so an identical budget-state link is
                                ' not inserted twice.
                                Producto.PresupuestoLinea.Presupuesto.VehiculoEstadoPresupuesto.Vehiculo_estado.lstVehiculoEstadoPresupuesto = Nothing
                                If Producto.PresupuestoLinea.Presupuesto.VehiculoEstadoPresupuesto.Vehiculo_estado.lstVehiculoEstadoPresupuesto.Exists(Function(x) x.presupuesto_id = presupuesto_id AndAlso x.vehiculo_estado_id = estado_ant_id) = False Then
                                    Producto.PresupuestoLinea.Presupuesto.VehiculoEstadoPresupuesto.Insert(.getConn, .gettrn)
                                End If


                            End If
                        End If

                        If myOrden.equipo_id > 0 Then
                            ' For equipment orders with a set state row, an operation already
                            ' recorded for the budget and pointing at the current equipment state
                            ' is just tied to this order; otherwise the order's own state
                            ' operation is inserted.
                            If myOrden.EquipoEstadoOrden.EstadoFila <> Nothing Then
                                Dim presupuesto_id = Producto.PresupuestoLinea.presupuesto_id
                                Dim EstadoEquipoPres As New equipo_estado_operacion
                                EstadoEquipoPres.FillByPresupuesto(presupuesto_id, .getConn)
                                If EstadoEquipoPres.equipo_estado_id = myOrden.vEquipoEstado.id Then
                                    EstadoEquipoPres.orden_id = myOrden.id
                                    EstadoEquipoPres.Update(.getConn, .gettrn)
                                Else
                                    myOrden.EquipoEstadoOrden.orden_id = myOrden.id
                                    myOrden.EquipoEstadoOrden.Insert(.getConn, .gettrn)
                                End If
                            End If
                        End If

                    End If
                End If
            Next
            ' All collected quantity rows are moved together against the current status line.
            If lstCantidades.Any Then
                .GenerarMovimientosCantidadOrden(lstCantidades, .OrdenLinea, True, "", "")
            End If
            ' Works follow the same rules as products (delete, diff, add, budget customer, vehicle
            ' and equipment state links) without stock movements.
            For Each Trabajo As orden_trabajo In .Orden.lst_OrdenTrabajo
                Trabajo.orden_id = myOrden.id
                ' A deleted work that was never saved is skipped without a log entry.
                If Trabajo.EstadoFila = ClsEnumerados.EstadoFila.Eliminada Then
                    If Trabajo.id > 0 Then
                        Trabajo.Delete(.getConn, .gettrn)
                        Diferencias &= "Trabajo eliminado: " & Trabajo.vCodDescripcion & " | "
                    End If
                Else
                    If Trabajo.id > 0 Then
                        Dim Trabajo_ant As New orden_trabajo
                        Trabajo_ant.FillByOrden_trabajo(Trabajo.id, .getConn)
                        If Trabajo_ant.id > 0 Then
                            Dim df = New ClsDiffObject(Trabajo_ant, Trabajo)
                            If df.lstDiferencias.Count > 0 Then
                                Diferencias &= "Trabajo modificado " & Trabajo_ant.vCodDescripcion & ": " & df.vDiferenciasEnLinea & " | "
                            End If
                        End If
                    Else
                        If myOrden.id > 0 Then
                            Diferencias &= "Trabajo agregado: " & Trabajo.vCodDescripcion & " | "
                        End If
                    End If

                    ' A budget with no entity is assigned the order's customer before the work is
                    ' saved.
                    If Trabajo.PresupuestoLinea.id > 0 AndAlso Trabajo.PresupuestoLinea.Presupuesto.entidad_id = 0 Then
                        Trabajo.PresupuestoLinea.Presupuesto.entidad_id = .Orden.cliente_id
                        Trabajo.PresupuestoLinea.Presupuesto.Update(.getConn, .gettrn)
                    End If
                    Trabajo.InsertUpdate(.getConn, .gettrn)
                    If myOrden.vehiculo_id > 0 Then
                        If Trabajo.PresupuestoLinea.Presupuesto.VehiculoEstadoPresupuesto.EstadoFila <> Nothing Then
                            Dim vehiculo_id = .Orden.Vehiculo.id
                            Dim estado_id = Trabajo.PresupuestoLinea.Presupuesto.VehiculoEstadoPresupuesto.Vehiculo_estado.id
                            Dim presupuesto_id = Trabajo.PresupuestoLinea.presupuesto_id

                            Trabajo.PresupuestoLinea.Presupuesto.VehiculoEstadoPresupuesto.Vehiculo_estado.vehiculo_id = vehiculo_id
                            Trabajo.PresupuestoLinea.Presupuesto.VehiculoEstadoPresupuesto.vehiculo_estado_id = estado_id
                            Trabajo.PresupuestoLinea.Presupuesto.VehiculoEstadoPresupuesto.Vehiculo_estado.lstVehiculoEstadoPresupuesto = Nothing
                            ' The link between budget and vehicle state is inserted only if that
                            ' pair is not already in the list read again above.
                            If Trabajo.PresupuestoLinea.Presupuesto.VehiculoEstadoPresupuesto.Vehiculo_estado.lstVehiculoEstadoPresupuesto.Exists(Function(x) x.presupuesto_id = presupuesto_id AndAlso x.vehiculo_estado_id = estado_id) = False Then
                                Trabajo.PresupuestoLinea.Presupuesto.VehiculoEstadoPresupuesto.Insert(.getConn, .gettrn)
                            End If
                        End If
                    End If
                    If .Orden.equipo_id > 0 Then
                        If myOrden.EquipoEstadoOrden.EstadoFila <> Nothing Then
                            Dim EstadoEquipoPres As New equipo_estado_operacion
                            Dim presupuesto_id = Trabajo.PresupuestoLinea.presupuesto_id

                            EstadoEquipoPres.FillByPresupuesto(presupuesto_id, .getConn)
                            ' Unlike the product loop, this branch also requires a real current
                            ' equipment state; with id 0 the order's own operation is inserted.
                            If .Orden.vEquipoEstado.id > 0 AndAlso EstadoEquipoPres.equipo_estado_id = .Orden.vEquipoEstado.id Then
                                EstadoEquipoPres.orden_id = .Orden.id
                                EstadoEquipoPres.Update(.getConn, .gettrn)
                            Else
                                .Orden.EquipoEstadoOrden.orden_id = .Orden.id
                                .Orden.EquipoEstadoOrden.Insert(.getConn, .gettrn)
                            End If
                        End If
                    End If
                End If
            Next
            ' One log row per save, holding every difference gathered above and tagged with the
            ' order id; when nothing was gathered, no log is written, not even for a new order.
            If Diferencias.Trim.Length > 0 AndAlso Not log Is Nothing Then
                log.setAdicional("orden_id", Orden.id)
                log.log = Diferencias
                log.Insert(.getConn, .gettrn)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Turns a budget into a work order for the session branch, due today, asks who did each work
    ''' when some lack a user, copies the budget lines and saves everything through
    ''' PersistirOrdenBasica.
    ''' </summary>
    Public Sub GenerarOrdenTrabajoDirecta(Presupuesto As presupuesto)

        Dim Ord = Orden
        ' The number is built from the session branch, not from the budget, padded to four digits
        ' plus a hyphen and the next number.
        Ord.nro_orden = CerosAIzq(ClsVariablesSesion.Instancia.Sucursal.nro, 4) & "-" & CerosAIzq(Ord.ReturnLastNro)

        Ord.fecha_compromiso = FechaHoy
        Ord.fecha_hora = FechaHora
        ' A budget with equipment produces an equipment order with a new state operation; any
        ' other budget is treated as a vehicle order.
        If Presupuesto.equipo_id > 0 Then
            Ord.Equipo = Presupuesto.Equipo
            Ord.equipo_id = Presupuesto.equipo_id
            Ord.EquipoEstadoOrden.EstadoFila = ClsEnumerados.EstadoFila.Nueva
        Else
            Ord.Vehiculo = Presupuesto.Vehiculo
            Ord.vehiculo_id = Presupuesto.Vehiculo.id
        End If
        Ord.Cliente = Presupuesto.Cliente
        Ord.cliente_id = Presupuesto.Cliente.id
        Ord.sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
        Ord.cliente_sucursal_id = Presupuesto.cliente_sucursal_id
        With Me
            ' A non-zero count converts to True, so the check runs only when the order already
            ' holds works.
            If Ord.lst_OrdenTrabajo.Count Then
                ' The loop repeats the dialog until every work has a user; cancelling shows a
                ' warning and opens the dialog again, so the user cannot leave while any work is
                ' unassigned.
                While Ord.lst_OrdenTrabajo.Exists(Function(x) x.usuario_id = 0)
                    If ClsPermisos.loadForm(New FrmTrabajosUsuario(Me.Orden), True).ShowDialog = DialogResult.Cancel Then 'Para ver quien hizo el trabajo.
                        MessageBox.Show("La orden tiene trabajos sin informar responsable.")
                    End If
                End While
            End If
        End With
        ' The budget lines are copied only after the assignment loop, which therefore sees only
        ' works already present on the order.
        AgregarLineasAOrden(Presupuesto.lstPresupuestoLinea)
        ' Only the local reference is cleared; PersistirOrdenBasica still works on Orden.
        Ord = Nothing
        PersistirOrdenBasica()
    End Sub

    ''' <summary>
    ''' Loads the order's equipment by code and decides whether to open the editor or to pick the
    ''' customer and customer branch linked to it.
    ''' </summary>
    Public Sub getEquipo(codigo As String, abrirForm As Boolean, Optional controlarDatosCargados As Boolean = True)
        With Me.Orden
            ' Codes are compared trimmed and case-insensitive, so "ab1 " and "AB1" count as the
            ' same equipment and nothing is reloaded.
            If codigo.ToUpper.Trim <> .Equipo.codigo.ToUpper.Trim Then
                ' Id and entity are cleared before loading, so a code with no match leaves id 0
                ' and the next branch treats it as new equipment.
                .equipo_id = 0
                .Equipo = Nothing
                .Equipo.FillByCodigo(codigo, getConn)
            End If
            If .Equipo.id = 0 Then
                ' New equipment keeps the code typed, uppercased and trimmed. The editor opens
                ' when asked, or when checking is on and data is missing.
                .Equipo.codigo = codigo.ToUpper.Trim
                If abrirForm OrElse (controlarDatosCargados AndAlso .Equipo.vDatosCargados = False) Then Me.ModificarDatosEquipo()
            ElseIf abrirForm = True Or .Equipo.vDatosCargados = False Then
                Me.ModificarDatosEquipo()
            Else
                ' Only active links count: both the link's baja and the customer's baja must still
                ' hold the unset marker compared against.
                Dim lstClienteEquipo = .Equipo.lstClienteEquipo.FindAll(Function(x) x.baja = "1900-01-01 00:00:00" AndAlso x.Cliente.baja_cliente = "1900-01-01 00:00:00")
                ' The customer is chosen only when the order has none yet; exactly one active link
                ' assigns it directly.
                If lstClienteEquipo.Count > 0 AndAlso Orden.Cliente.id = 0 Then
                    If lstClienteEquipo.Count = 1 Then
                        .Cliente = lstClienteEquipo.First.Cliente
                    ElseIf lstClienteEquipo.Count > 1 Then
                        ' Several linked customers open a selection list; cancelling keeps the
                        ' order's current customer.
                        Dim frm As New FrmIngresar("Clientes vinculados actualmente al equipo:", "Cliente", lstClienteEquipo.Select(Function(x) x.Cliente).ToList, "entidad_id", "ApeYNom", "")
                        With frm
                            ClsEstilo.AplicarEstilo(frm, ClsVariablesSesion.Instancia)
                        End With
                        If frm.ShowDialog() = DialogResult.OK Then
                            .Cliente = frm.Tag
                        End If
                        ' Branch selection happens only in the several-customer path: several
                        ' branches open a grid, and a single branch is assigned directly.
                        If Orden.Cliente.lst_Cliente_sucursal IsNot Nothing Then
                            If Orden.Cliente.lst_Cliente_sucursal.Count > 1 Then
                                Dim lst = Orden.Cliente.lst_Cliente_sucursal.Select(Function(l) New With {.apenom = l.nombre, .direccion = l.direccion, .zona = l.vZonaNombre, .Value = l}).ToList
                                Dim frmSucursal As New FrmGrillaConBuscador(lst, "Seleccione una Sucursal", False, False)
                                With frmSucursal
                                    ClsEstilo.AplicarEstilo(frmSucursal, True, ClsVariablesSesion.Instancia)
                                End With
                                If frmSucursal.ShowDialog = DialogResult.OK Then
                                    ' Each grid row carries its cliente_sucursal in Value, which
                                    ' the form returns through Tag.
                                    Dim csucursal = CType(frmSucursal.Tag.Value, cliente_sucursal)
                                    .cliente_sucursal_id = csucursal.id
                                End If
                            ElseIf .Cliente.lst_Cliente_sucursal.Count = 1 Then
                                .cliente_sucursal_id = .Cliente.lst_Cliente_sucursal.FirstOrDefault.id
                            End If
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checks stock on every non-deleted budget line before building the order, so a failed check
    ''' throws before anything is saved; then the order is created and handed to ServicioAgil with
    ''' the supervising user.
    ''' </summary>
    Public Sub GenerarOrdenTrabajoDirectaYSupervisar(Presupuesto As presupuesto, usuarioSupervisor As usuario)
        For Each p In Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> ClsEnumerados.EstadoFila.Eliminada)
            For Each pr In p.v_lstProductoStock
                If pr.get_isStock(0) = False Then Throw New Exception("El producto con código " & pr.Producto.cod_bar & " ha sufrido modificaciones de stosk durante la confeccion del presupuesto. Por favor reviselo nuevamente.")
            Next
        Next
        GenerarOrdenTrabajoDirecta(Presupuesto)
        ServicioAgilVehiculo(Orden, usuarioSupervisor)
    End Sub

    ''' <summary>
    ''' Shows or mails the NORTARIO order report. With the photo web service on, the PDF is uploaded
    ''' on first print and read back on reprint; otherwise the report is built in memory.
    ''' </summary>
    Public Sub ImprimirOrdenNortario(Optional reImprimir As Boolean = False, Optional imprimir As Boolean = True, Optional enviarPorMail As Boolean = False)
        Dim FrmReports As New FrmConsultaReports
        Dim frRest
        Dim foto As foto
        ' On reprint, a PDF that cannot be retrieved is uploaded again, so foto is empty
        ' afterwards only if the upload also fails.
        If parametro.GetValor("USA WEBSERVICE FOTOS", 0, "Indica si guarda los comprobantes OT/PRESUPUESTO/RECIBO en el webService") = 1 Then
            If Not reImprimir Then
                foto = SubirPDFOrden()
            Else
                foto = ObtenerPDFOrden()
            End If
            If foto Is Nothing Then foto = SubirPDFOrden()
        Else
            frRest = New rptOrdenTrabajoNORTARIO(ClsVariablesSesion.Instancia)
            frRest.CargarDatos(Orden)
        End If


        ' The in-memory report takes precedence; the stored PDF is used only when no report was
        ' built.
        If enviarPorMail = False Then
            If imprimir Then
                If Not frRest Is Nothing Then
                    FrmReports.ReportViewer1.Report = frRest
                    FrmReports.ReportViewer1.RefreshReport()
                    FrmReports.Show()
                ElseIf Not foto Is Nothing Then
                    ' On reprint of an order with a vehicle state, the user may view the
                    ' walk-around version instead. That PDF is built from the report in memory and
                    ' shown without replacing the stored one.
                    If reImprimir AndAlso Orden.vVehiculoEstado.id > 0 Then
                        Dim res = MessageBox.Show("¿Desea visualizar la Vuelta al Auto?", "Vuelta al Auto", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2)
                        If res = DialogResult.Yes Then
                            Dim frVA = New rptOrdenTrabajoNORTARIO(ClsVariablesSesion.Instancia)
                            frVA.CargarDatos(Orden, True)
                            Dim nombreArchivoVA = $"OT-VUELTAAUTO {Orden.nro_orden}.pdf"
                            foto = New foto With {.EstadoFila = ClsEnumerados.EstadoFila.Nueva}
                            foto.setAdicional("NOMBRE", nombreArchivoVA)
                            foto.setAdicional("PATH", ClsImagenFoto.PathAUtilizar)
                            foto.vArchivoAGuardar = ClsReportes.ReporteToPDFBytes(frVA, nombreArchivoVA)
                            foto.foto = foto.vArchivoAGuardar
                            foto.fotoReal = foto.foto
                            foto.orden_id = Orden.id
                            MostrarPDFOrden(foto)
                        Else
                            MostrarPDFOrden(foto)
                        End If
                    Else
                        MostrarPDFOrden(foto)
                    End If
                Else
                    MessageBox.Show("No se pudo generar el reporte del comprobante.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Else
            ' Mailing always builds the report fresh, but with the web service on the upload or
            ' retrieval above has already run before this question.
            Dim res = MessageBox.Show("¿Está seguro de que desea enviar el comprobante por mail?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2)
            If res = DialogResult.Yes Then
                Dim lst = New List(Of Telerik.Reporting.Report)
                frRest = New rptOrdenTrabajoNORTARIO(ClsVariablesSesion.Instancia)
                frRest.CargarDatos(Orden)
                lst.Add(frRest)
                Dim resMail As Boolean
                ClsCampaniaComunicacion.EnviarPlantilla(Orden.cliente_id, "ORDEN DE TRABAJO", lst, resMail)
            End If
        End If
    End Sub

    ''' <summary>
    ''' LanmeNia version of the order print: with the PDF configuration on, the stored PDF is
    ''' uploaded or retrieved, otherwise the report is built in memory.
    ''' </summary>
    Public Sub ImprimirOrdenLanmeNia(Optional reImprimir As Boolean = False, Optional imprimir As Boolean = True)
        Dim FrmReports As New FrmConsultaReports
        Dim frOrdVenta
        Dim foto As foto
        ' Both parameters must be 1 for LanmeNia order PDFs to go through the web service.
        If parametro.GetValor("USA WEBSERVICE FOTOS", 0, "Indica si guarda los comprobantes OT/PRESUPUESTO/RECIBO en el webService") = 1 AndAlso parametro.GetValor("USA WEBSERVICE FOTOS OT", 0, "1=Los comprobantes de OT se suben como PDF al servidor. 0=No se suben. Tiene prioridad el parámetro USA WEBSERVICE FOTOS") = 1 Then
            If Not reImprimir Then
                foto = SubirPDFOrden()
            Else
                foto = ObtenerPDFOrden()
            End If
            ' A reprint with no stored PDF falls back to uploading one now.
            If foto Is Nothing Then foto = SubirPDFOrden()
        Else
            frOrdVenta = New rptOrdenTrabajoLanmeNia(ClsVariablesSesion.Instancia)
            frOrdVenta.CargarDatos(Orden)
        End If

        If imprimir Then
            If Not frOrdVenta Is Nothing Then
                FrmReports.ReportViewer1.Report = frOrdVenta
                FrmReports.ReportViewer1.RefreshReport()
                FrmReports.Show()
            ElseIf Not foto Is Nothing Then
                ' On reprint of an order with an equipment state, answering yes builds an
                ' equipment-state PDF and shows it; answering no shows the stored order PDF.
                If reImprimir AndAlso Orden.vEquipoEstado.id > 0 Then
                    Dim res = MessageBox.Show("¿Desea visualizar el Estado del Equipo?", "Estado Equipo", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2)
                    If res = DialogResult.Yes Then
                        Dim rptOrden = New rptOrdenTrabajoLanmeNia(ClsVariablesSesion.Instancia)
                        rptOrden.CargarDatos(Orden, True)
                        Dim nombreArchivo = $"OT-EQUIPOESTADO {Orden.nro_orden}.pdf"
                        foto = New foto With {.EstadoFila = ClsEnumerados.EstadoFila.Nueva}
                        foto.setAdicional("NOMBRE", nombreArchivo)
                        foto.setAdicional("PATH", ClsImagenFoto.PathAUtilizar)
                        foto.vArchivoAGuardar = ClsReportes.ReporteToPDFBytes(rptOrden, nombreArchivo)
                        foto.foto = foto.vArchivoAGuardar
                        foto.fotoReal = foto.foto
                        foto.orden_id = Orden.id
                    End If
                    MostrarPDFOrden(foto)
                Else
                    MostrarPDFOrden(foto)
                End If

            Else
                MessageBox.Show("No se pudo generar el reporte del comprobante.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mails the LanmeNia order to its customer, attaching the stored PDF with the web service on,
    ''' optionally replaced by an equipment-state PDF, or the report built in memory otherwise.
    ''' </summary>
    Public Sub EnvairMailOTLanmeNia()
        Dim foto As New foto
        Dim frOrdVenta
        Dim lst As New List(Of Telerik.Reporting.Report)
        Dim lstFotos As New List(Of foto)
        Try
            ' Unlike ImprimirOrdenLanmeNia, this checks only the general web-service parameter and
            ' never uploads; it only retrieves the stored PDF.
            If parametro.GetValor("USA WEBSERVICE FOTOS", 0, "Indica si guarda los comprobantes OT/PRESUPUESTO/RECIBO en el webService") = 1 Then
                foto = ObtenerPDFOrden()
            Else
                frOrdVenta = New rptOrdenTrabajoLanmeNia(ClsVariablesSesion.Instancia)
                frOrdVenta.CargarDatos(Orden)
                lst.Add(frOrdVenta)
            End If
            If Not foto Is Nothing Then
                If Orden.vEquipoEstado.id > 0 Then
                    Dim res = MessageBox.Show("¿Desea enviar el Estado del Equipo?", "Estado Equipo", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2)
                    If res = DialogResult.Yes Then
                        Dim rptOrden = New rptOrdenTrabajoLanmeNia(ClsVariablesSesion.Instancia)
                        rptOrden.CargarDatos(Orden, True)
                        Dim nombreArchivo = $"OT-EQUIPOESTADO {Orden.nro_orden}.pdf"
                        foto = New foto With {.EstadoFila = ClsEnumerados.EstadoFila.Nueva}
                        foto.setAdicional("NOMBRE", nombreArchivo)
                        foto.setAdicional("PATH", ClsImagenFoto.PathAUtilizar)
                        foto.vArchivoAGuardar = ClsReportes.ReporteToPDFBytes(rptOrden, nombreArchivo)
                        foto.foto = foto.vArchivoAGuardar
                        foto.fotoReal = foto.foto
                        foto.orden_id = Orden.id
                    End If
                End If
                lstFotos.Add(foto)
            Else
                ' With no PDF available the send is abandoned before contacting the customer.
                Throw New Exception("No se pudo generar el reporte del comprobante.")
            End If
            Dim resMail As Boolean
            ClsCampaniaComunicacion.EnviarPlantilla(Orden.cliente_id, "ORDEN DE TRABAJO", lst, lstFotos, resMail, True, Nothing, False, 0)
        Catch ex As Exception
            ' Rethrows only the message text as a new plain Exception, so callers see the text but
            ' not the original exception type.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Always builds the LanmeNia report in memory, with no stored PDF, and opens it inside the
    ''' sender's MDI parent.
    ''' </summary>
    Public Sub ImprimirOrdenEquipo(ByRef frmSender As Form)
        Dim FrmReports As New FrmConsultaReports
        Dim frOrdVenta As New rptOrdenTrabajoLanmeNia(ClsVariablesSesion.Instancia)
        frOrdVenta.CargarDatos(Orden, False)
        FrmReports.MdiParent = frmSender.MdiParent
        FrmReports.ReportViewer1.Report = frOrdVenta
        FrmReports.ReportViewer1.RefreshReport()
        FrmReports.Show()
    End Sub

    ''' <summary>
    ''' Vehicle entry point to the base ServicioAgil, used after a supervised direct order.
    ''' </summary>
    Public Sub ServicioAgilVehiculo(Ord As orden, usuario As usuario)
        ServicioAgil(Ord, usuario)
    End Sub

    ''' <summary>
    ''' Records an EN ESPERA status line for the current order in the session branch, then a log
    ''' pointing at that line.
    ''' </summary>
    Public Sub EnEsperaOrden()
        OrdenLinea = Nothing
        With OrdenLinea
            Dim estado As String = "EN ESPERA"

            .sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
            PersistirLineaOrden(estado)
            ' The log is built after PersistirLineaOrden so it can carry the id of the status line
            ' just saved.
            Dim Log As New log("ORDEN TRABAJO EN ESPERA", "orden_linea", .id, "Orden de Trabajo Nro " & Me.Orden.nro_orden & ". Nuevo estado: " & estado)
            Log.Insert(getConn, gettrn)
        End With
    End Sub

    ''' <summary>
    ''' Returns the equipment state in force up to fechaHasta, or an empty equipo_estado when the
    ''' equipment is unsaved, has no states or none is in force by that date.
    ''' </summary>
    Public Function getEquipoEstado(Equipo As equipo, Optional fechaHasta As Date = Nothing) As equipo_estado
        If Equipo.id > 0 AndAlso Equipo.lstEquipoEstado.Count > 0 Then
            ' An omitted date stays at the Date default, which equals Nothing, and is replaced by
            ' today.
            If fechaHasta = Nothing Then fechaHasta = FechaHoy
            With Equipo
                Dim myEequipo_estado = equipo_estado.getVigenteHasta(.lstEquipoEstado, fechaHasta)
                If myEequipo_estado.id > 0 Then
                    Return myEequipo_estado
                End If
            End With
        End If
        Return New equipo_estado
    End Function

    ''' <summary>
    ''' Adjusts the commitment-date pickers to show hours or not; either picker may be omitted.
    ''' </summary>
    Public Shared Sub AjustarFormatoFechaCompromisoOT(usarHora As Boolean, Optional ByRef dtpFecha1 As DateTimePicker = Nothing, Optional ByRef dtpFecha2 As DateTimePicker = Nothing)
        If usarHora Then
            If dtpFecha1 IsNot Nothing Then
                dtpFecha1.Format = DateTimePickerFormat.Custom
                dtpFecha1.CustomFormat = "dd/MM/yy HH:mm"
                ' The wider size fits the time part; the short date-only format uses 98 pixels
                ' below.
                dtpFecha1.Size = New Size(120, 21)
            End If
            If dtpFecha2 IsNot Nothing Then
                dtpFecha2.Format = DateTimePickerFormat.Custom
                dtpFecha2.CustomFormat = "dd/MM/yy HH:mm"
                dtpFecha2.Size = New Size(120, 21)
            End If
        Else
            If dtpFecha1 IsNot Nothing Then
                dtpFecha1.Format = DateTimePickerFormat.Short
                dtpFecha1.Size = New Size(98, 21)
            End If
            If dtpFecha2 IsNot Nothing Then
                dtpFecha2.Format = DateTimePickerFormat.Short
                dtpFecha2.Size = New Size(98, 21)
            End If
        End If
    End Sub

End Class
