' Builds sale invoices and credit documents on top of the inherited invoice object, then writes
' them together with their stock, delivery and payment side effects through the base class's
' getConn and gettrn. An invoice is first filled in memory, either from the base list of work
' orders or from a quote. Lines are added through CrearLinea and grouped payments through
' AgregarPagoAFactura. PersistirFacturaVenta then saves the process, invoice, lines, stock
' movements, order updates, payments and accounting in that order, and can finish with
' GenerarOrdenEntrega. PersistirNotaCredito saves a cloned document, puts returned goods back into
' stock and leaves MyBase.Factura pointing at the clone, while AnularOrdenesEntregaLineas and
' UpdatePresupuestoFacturado act on the current invoice or quote afterwards.
Imports System.Windows.Forms
Imports modEntities
Imports modWebServices
Imports modServicios
Imports modVentas
Imports modStock
Imports modFunciones

''' <summary>
''' Extends modVentas.ClsFacturaVta. Factura, Presupuesto, lstOrden, getConn and gettrn all come
''' from the base, and every Insert and Update here is given the connection and transaction it
''' returns.
''' </summary>
Public Class ClsFacturaVta
    Inherits modVentas.ClsFacturaVta
    ''' <summary>
    ''' Optional cart. Only GenerarOrdenEntrega reads it, and only to take the branch for the
    ''' delivery order when the cart's sucursal_id is above zero; otherwise the session branch is
    ''' used.
    ''' </summary>
    Private _carrito As carrito
    Property Carrito As carrito
        Get
            Return _carrito
        End Get
        Set(value As carrito)
            _carrito = value
        End Set
    End Property

    ''' <summary>
    ''' Fills MyBase.Factura from MyBase.lstOrden. concil becomes the invoice's conciliado flag and
    ''' makes every line take the default sale VAT. otraEntidad, when given, replaces the first
    ''' order's client entity as the billed party. Nothing at all happens when lstOrden is empty.
    ''' </summary>
    Public Sub CargarFacturaOrdenesVehiculos(ByVal concil As Boolean, Optional otraEntidad As modEntities.entidad = Nothing)
        If MyBase.lstOrden.Count <> 0 Then
            'Descartamos las ordenes que no posean trabajos/productos a facturar.
            Dim lstOrdenConItems As List(Of orden) = MyBase.lstOrden.Where(Function(o) o.lst_OrdenTrabajo.Exists(Function(x) x.vAnulado = False) OrElse o.lst_OrdenProducto_stk.Exists(Function(x) x.vAnulado = False)).ToList

            ' Orders are matched by id, so an order is kept when the kept list holds an order with
            ' the same id, meaning it has at least one non-annulled work or product item.
            Dim ordenesDescartadas As List(Of orden) = MyBase.lstOrden.FindAll(Function(x) Not lstOrdenConItems.Exists(Function(y) y.id = x.id))
            If ordenesDescartadas.Any() Then
                Dim nrosDeOrden As String = String.Join(", ", ordenesDescartadas.Select(Function(x) x.nro_orden))

                Dim message As String = String.Format("Las Órdenes de Trabajo Nro {0} no serán incluidas en la factura porque no poseen trabajos/productos para facturar.", nrosDeOrden)
                ' The singular text is used when exactly one order is dropped. For example,
                ' dropping orders 101 and 102 gives "Nro 101, 102" in the plural message.
                If ordenesDescartadas.Count = 1 Then
                    message = String.Format("La Orden de Trabajo Nro {0} no será incluida en la factura porque no posee trabajos/productos para facturar.", nrosDeOrden)
                End If

                MessageBox.Show(message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' lstOrden is replaced only when something was dropped. If every order was
                ' dropped, the list is empty and the First call below throws
                ' InvalidOperationException unless otraEntidad was passed.
                MyBase.lstOrden = lstOrdenConItems
            End If

            With MyBase.Factura
                .EstadoFila = "N"c
                ' Without otraEntidad the entity of the first remaining order's client is billed,
                ' even when the orders belong to different clients.
                If otraEntidad Is Nothing Then
                    'Factura a Cliente de la OT(Consumidor Final)
                    .Entidad = MyBase.lstOrden.First.Cliente.Entidad
                Else
                    'Factura a Cliente de la OT(Otra Entidad)
                    .Entidad = otraEntidad
                End If
                ' The header is rewritten on every call: entity and its id, type VENTA, conciliado
                ' flag and the session branch, with Cliente cleared.
                .entidad_id = .Entidad.id
                .Cliente = Nothing
                .tipo_factura = "VENTA"
                .conciliado = concil
                .Sucursal = ClsVariablesSesion.Instancia.Sucursal
                .sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id

                'Limpiamos la coleccion de pagos por si habia pagos provisorios de anulaciones parciales
                .lst_Pago.Clear()

                ' These two lists collect exactly the non-annulled items that get invoice lines,
                ' so the payment grouping below works on what was actually billed.
                Dim lstOrdenTrabajo As New List(Of orden_trabajo)
                Dim lstOrdTrabStk As New List(Of orden_producto_stk)
                ' Orders are walked oldest first by fecha_hora. Within each order, all work lines
                ' are added before its product lines.
                For Each orden As orden In MyBase.lstOrden.Select(Function(x) x).OrderBy(Function(x) x.fecha_hora)
                    For Each o_t As orden_trabajo In orden.lst_OrdenTrabajo.FindAll(Function(x) x.vAnulado = False)
                        Dim observacion As String = o_t.v_trabajoObservacion
                        ' The equipment code is appended only when the order has an equipo_id
                        ' above zero, so an observation X becomes "X | code".
                        If orden.equipo_id > 0 Then
                            observacion &= String.Format(" | {0}", orden.Equipo.codigo)
                        End If

                        ' Work lines pass 0 for product item, product and deposit, and quantity 1.
                        ' They carry the trabajo_precio_id, and the item's vOrdenAdic as the value
                        ' stored under "nro_orden".
                        CrearLinea(o_t.Trabajo_precio.nro_trabajo, observacion, o_t.vPrecioPactadoPesos, o_t.bonificacion_cliente, o_t.promocion_linea_cliente_id, 0, o_t.trabajo_precio_id, orden.id, concil, 0, 1, 0, 0, o_t.vOrdenAdic)

                        lstOrdenTrabajo.Add(o_t)
                    Next

                    For Each ordTrabStk As orden_producto_stk In orden.lst_OrdenProducto_stk.FindAll(Function(x) x.vAnulado = False)
                        Dim observacion As String = ordTrabStk.v_ProdDescripcion
                        If orden.equipo_id > 0 Then
                            observacion &= String.Format(" | {0}", orden.Equipo.codigo)
                        End If

                        ' A non-blank product descripcion replaces the whole observation,
                        ' including any appended equipment code.
                        If Not String.IsNullOrWhiteSpace(ordTrabStk.descripcion) Then
                            observacion = ordTrabStk.descripcion
                        End If

                        ' The work-order deposit is looked up for each product line and passed as
                        ' v_depOT. CrearLinea prefers it over the item's own deposito_id whenever
                        ' it is above zero.
                        Dim depOTFact As Integer = (New ClsServicios).DepositoOrden.id

                        CrearLinea(ordTrabStk.v_ProdCodBar, observacion, ordTrabStk.precio_pactado, ordTrabStk.bonificacion, ordTrabStk.promocion_linea_id, ordTrabStk.producto_stk_id, 0, orden.id, concil, ordTrabStk.producto_id, ordTrabStk.cantidad, ordTrabStk.deposito_id, depOTFact, ordTrabStk.vOrdenAdic)
                        lstOrdTrabStk.Add(ordTrabStk)
                    Next
                Next

                ' Overwrites any earlier observation. For example, order 101 with a client branch
                ' and order 102 without one give "O.T. Nro: 101 Suc.: <v_NombreDireccion> / O.T.
                ' Nro: 102".
                .observacion = String.Join(" / ", MyBase.lstOrden.Select(Function(x) String.Format("O.T. Nro: {0}{1}", x.nro_orden, IIf(x.cliente_sucursal_id > 0, " Suc.: " & x.ClienteSucursal.v_NombreDireccion, ""))))

                ' Each billed item contributes its subtotal together with the payment form of its
                ' quote, or form id 0 when it has no quote line.
                Dim lstFormaPago = (From ot In lstOrdenTrabajo Where ot.vAnulado = False
                                    Select New With {.forma_pago_id = If(ot.presupuesto_linea_id > 0, ot.PresupuestoLinea.Presupuesto.forma_pago_id, 0),
                                    .subtotal = ot.vSubTotalPrecio}).ToList
                lstFormaPago.AddRange((From op In lstOrdTrabStk Where op.vAnulado = False
                                       Select New With {.forma_pago_id = If(op.presupuesto_linea_id > 0, op.PresupuestoLinea.Presupuesto.forma_pago_id, 0),
                                       .subtotal = op.vSubTotal}).ToList)

                ' Subtotals are summed per form id. Work items of 100 and 50 without a quote, plus
                ' a product of 200 from a quote with form 3, give {0: 150} and {3: 200}. Find for
                ' id 0 returns Nothing or a form with id 0, and AgregarPagoAFactura skips both, so
                ' only the 200 becomes a payment.
                For Each fp_id In (From fp In lstFormaPago
                                   Group By fp.forma_pago_id Into Group
                                   Select New With {.forma_pago_id = forma_pago_id, .subtotal = Group.Sum(Function(y) y.subtotal)}).ToList
                    Dim formaPago As forma_pago = modEntities.ClsEnumerados.Instancia.Formas_Pago.Find(Function(x) x.id = fp_id.forma_pago_id)
                    Me.AgregarPagoAFactura(formaPago, fp_id.subtotal)
                Next

                Dim lstDescrip As New List(Of String)
                ' Only the first order per vehiculo_id is taken, so each vehicle is described once
                ' even when several of its orders are billed together.
                For Each ord In (From x In MyBase.lstOrden
                                 Group By x.vehiculo_id Into Group
                                 Select Group.First).ToList
                    Dim vChapaMarca As String = ord.Vehiculo.vChapaMarcaModelo
                    If vChapaMarca.Trim <> "" Then
                        lstDescrip.Add(vChapaMarca)
                    End If
                    ' The mileage comes from the order's vehicle state. A reading of 45000 becomes
                    ' "45000km", and zero or negative readings are left out.
                    Dim vKm As Decimal = ord.vVehiculoEstado.km_actual
                    If vKm > 0 Then
                        lstDescrip.Add(vKm & "km")
                    End If

                Next

                ' Vehicle data is appended after a double bar, for example "O.T. Nro: 101 ||
                ' <vChapaMarcaModelo> / 45000km".
                If lstDescrip.Any Then
                    .observacion &= " || " & String.Join(" / ", lstDescrip)
                End If

            End With

        End If
    End Sub

    ''' <summary>
    ''' Acts only on orders without a client. It saves the client on the order, adds a
    ''' client-vehicle link when the vehicle has none for this client, and sets the client on the
    ''' order's quotes whose entidad_id is 0. PersistirFacturaVenta calls it with the invoice's
    ''' client.
    ''' </summary>
    Private Sub VincularClienteOT(ByVal cli As cliente, ByVal o As orden)
        If o.cliente_id = 0 Then
            o.cliente_id = cli.id
            o.Update(MyBase.getConn, MyBase.gettrn)
            If (o.vehiculo_id > 0 And (Not o.Vehiculo.lstClienteVehiculo.Exists(Function(x) x.cliente_id = cli.id))) Then
                Dim cv As New cliente_vehiculo
                cv.cliente_id = cli.id
                cv.vehiculo_id = o.vehiculo_id
                cv.Insert(MyBase.getConn, MyBase.gettrn)
            End If

            'Actualizamos los Presupuestos de la OT
            For Each p As presupuesto In o.vLstPresupuestos
                If p.entidad_id = 0 Then
                    p.entidad_id = cli.id
                    p.Update(MyBase.getConn, MyBase.gettrn)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds the invoice for a quote's client in one step. The header comes from the quote's
    ''' client and is always conciliated. There is one line per quote line, all billed under a
    ''' single configured service, and one payment for the quote total.
    ''' </summary>
    Public Sub PresupuestoDeTramiteClienteAFactura()
        With MyBase.Factura
            .EstadoFila = "N"c
            .Entidad = MyBase.Presupuesto.Cliente.Entidad
            .entidad_id = .Entidad.id
            .Cliente = Nothing
            .tipo_factura = "VENTA"
            .conciliado = True
            .Sucursal = ClsVariablesSesion.Instancia.Sucursal
            .sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id

            'Limpiamos la coleccion de pagos por si habia pagos provisorios de anulaciones parciales
            .lst_Pago.Clear()

            ' The service id is read from parameter ID_SERVICIO_PARA_FACTURA_TRAMITE_CLIENTE, with
            ' default 3. The VAT of every line is taken from that service.
            Dim vServId As String = parametro.GetValor("ID_SERVICIO_PARA_FACTURA_TRAMITE_CLIENTE", 3, "Identificador del servicio que vamos a utilizar para facturar el presupuesto al cliente del tramite (por Ej. Seguros)")
            Dim servFacturaPres As New servicio

            servFacturaPres = If(ClsEnumerados.Instancia.lstServicio.Find(Function(x) x.id = vServId), New servicio)

            ' When no service matches, the If falls back to a new servicio, and this id check
            ' stops the build before any line is added.
            If servFacturaPres.id = 0 Then
                Throw New Exception("Falta configurar el servicio a utilizar para facturar el presupuesto de un cliente de un tramite.")
            End If

            For Each pl In MyBase.Presupuesto.lstPresupuestoLinea
                Dim fl As New factura_linea
                fl.presupuesto_linea_id = pl.id
                fl.PresupuestoLinea = pl
                ' Every line is in currency 1 and keeps the quote line's id and object, code,
                ' quantity, description, discount, promotion and price.
                fl.moneda_id = 1
                fl.cod_bar = pl.v_Codigo
                fl.cantidad = pl.cantidad
                fl.descripcion = pl.descripcion
                fl.bonificacion = pl.descuento
                fl.promocion_linea_id = pl.promocion_linea_id
                fl.servicio_id = servFacturaPres.id
                fl.iva = servFacturaPres.iva
                fl.precio = pl.precio

                fl.Factura = MyBase.Factura
                MyBase.Factura.lst_FacturaLinea.Add(fl)
            Next

            ' The quote's payment form is used. When its id is 0, the first cash form "EFECTIVO"
            ' in currency 1 is used instead; when neither exists, no payment is created.
            Dim formaPago As forma_pago = MyBase.Presupuesto.Forma_pago
            If formaPago.id = 0 Then
                formaPago = If(ClsEnumerados.Instancia.Formas_Pago.Find(Function(x) x.tipo.ToUpper = "EFECTIVO" And x.moneda_id = 1), New forma_pago)
            End If

            If formaPago.id > 0 Then
                ' Same create-or-reuse logic as AgregarPagoAFactura. Because lst_Pago was just
                ' cleared and nothing is added before this point, a new pago is always created
                ' here.
                Dim pago As pago = MyBase.Factura.lst_Pago.Find(Function(x) x.forma_pago_id = formaPago.id)
                If pago Is Nothing Then
                    pago = New pago
                    pago.Forma_pago = formaPago
                    pago.forma_pago_id = formaPago.id
                    pago.Factura = MyBase.Factura
                    MyBase.Factura.lst_Pago.Add(pago)
                    ' New payments get defaults by form type: one installment for current account
                    ' and card, and today's date for card, both cheque kinds and transfer. Other
                    ' types get no defaults.
                    Select Case pago.Forma_pago.tipo.ToUpper
                        Case "CTA CTE"
                            pago.PagoCtaCte.cuotas = 1
                        Case "TARJETA"
                            With pago.PagoTarjeta
                                .cuotas = 1
                                .fecha = FechaHoy
                            End With
                        Case "CHEQUE TERCERO"
                            pago.ChequeMovimiento.Cheque.fecha_emision = FechaHoy
                        Case "E-CHEQ CHEQUE TERCERO"
                            pago.ChequeMovimiento.Cheque.fecha_emision = FechaHoy
                        Case "TRANSFERENCIA"
                            pago.PagoCuenta.fechahora = FechaHoy
                    End Select
                End If
                ' The quote total is added to the payment amount, not assigned to it.
                pago.importe += MyBase.Presupuesto.vPrecioTotal

                ' The payment form is built with the invoice and this payment, and its Load
                ' handler is invoked directly without showing the form.
                Dim frmPago As New modTesoreria.FrmPago(MyBase.Factura, pago, Decimal.Zero, True, 1)
                frmPago.FrmPago_Load(Nothing, Nothing)
            End If

            ' The quote notes, a line break and then the vehicle text are appended to the existing
            ' observation.
            .observacion &= MyBase.Presupuesto.observaciones & vbCrLf
            .observacion &= MyBase.Presupuesto.vVehiculo

        End With
    End Sub

    ''' <summary>
    ''' Adds importe to the invoice payment for form fp, creating that payment with type defaults on
    ''' first use, so repeated calls accumulate in one pago. For example, (form 3, 200) then (form
    ''' 3, 50) leave a single payment of 250. Does nothing when fp is Nothing or its id is not above
    ''' zero.
    ''' </summary>
    Private Sub AgregarPagoAFactura(fp As forma_pago, importe As Decimal)
        If fp IsNot Nothing AndAlso fp.id > 0 Then
            Dim pago As pago = MyBase.Factura.lst_Pago.Find(Function(x) x.forma_pago_id = fp.id)
            If pago Is Nothing Then
                pago = New pago
                pago.Forma_pago = fp
                pago.forma_pago_id = fp.id
                pago.Factura = MyBase.Factura
                MyBase.Factura.lst_Pago.Add(pago)
                Select Case pago.Forma_pago.tipo.ToUpper
                    Case "CTA CTE"
                        pago.PagoCtaCte.cuotas = 1
                    Case "TARJETA"
                        With pago.PagoTarjeta
                            .cuotas = 1
                            .fecha = FechaHoy
                        End With
                    Case "CHEQUE TERCERO"
                        pago.ChequeMovimiento.Cheque.fecha_emision = FechaHoy
                    Case "E-CHEQ CHEQUE TERCERO"
                        pago.ChequeMovimiento.Cheque.fecha_emision = FechaHoy
                    Case "TRANSFERENCIA"
                        pago.PagoCuenta.fechahora = FechaHoy
                End Select
            End If
            pago.importe += importe

            ' The same direct Load call is made after every addition, not only when the payment is
            ' created.
            Dim frmPago As New modTesoreria.FrmPago(MyBase.Factura, pago, Decimal.Zero, True, 1)
            frmPago.FrmPago_Load(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Appends one line to MyBase.Factura in currency 1. VAT is set only for conciliated invoices,
    ''' and the deposit is v_depOT when above zero, otherwise depID. nroOrden is stored as the
    ''' additional field "nro_orden".
    ''' </summary>
    Private Sub CrearLinea(ByVal cod As String, ByVal descrip As String, ByVal precio As Decimal, ByVal bonif As Decimal, ByVal promoLinId As Integer, ByVal prodStkId As Integer,
                           ByVal trabPrecId As Integer, ByVal orden_id As Integer, ByVal concil As Boolean, ByVal prodID As Integer, ByVal cant As Decimal, ByVal depID As Integer, Optional v_depOT As Integer = 0, Optional nroOrden As Integer = 0)

        Dim fl As New factura_linea
        With fl
            .moneda_id = 1
            .cod_bar = cod

            ' The quantity is kept as given only when decimal quantities are configured as "SI".
            If cfg_Configuracion.Param_PRODUCTO_CANTIDAD_CON_DECIMALES = "SI" Then
                .cantidad = cant
            Else
                ' Convert.ToInt32 rounds to the nearest even number: 2.5 becomes 2, 2.6 becomes 3
                ' and 3.5 becomes 4.
                .cantidad = Convert.ToInt32(cant)
            End If

            .descripcion = descrip
            .bonificacion = bonif
            .promocion_linea_id = promoLinId
            If concil Then
                Dim ivaVenta As Decimal = cfg_Configuracion.Param_IVA_VENTA_POR_DEFECTO
                .iva = ivaVenta
            End If
            .precio = precio
            .producto_stk_id = prodStkId
            .producto_id = prodID
            ' Lines without a serialized product item, that is work lines and quantity products,
            ' carry the work-order deposit on their ProductoCantidad.
            If .producto_stk_id = 0 Then
                .ProductoCantidad.v_DepositoOT = v_depOT
            End If

            ' For example, a product line with deposito_id 7 and v_depOT 12 gets 12, while a work
            ' line with both at 0 gets 0.
            .deposito_id = If(v_depOT > 0, v_depOT, depID)

            .trabajo_precio_id = trabPrecId
            .orden_id = orden_id

            .setAdicional("nro_orden", nroOrden)
            .Factura = MyBase.Factura
            MyBase.Factura.lst_FacturaLinea.Add(fl)
        End With
    End Sub

#Region "Persistencia Factura"

    ''' <summary>
    ''' Saves the invoice built in memory, in this order: vendor assignment, advance credit notes,
    ''' process, invoice, linking the notes' processes, then lines with cost and stock. After that
    ''' come grouped stock, order updates, payments, the fiscal batch line, per-currency accounting
    ''' and the delivery order. haceOrdenEntrega adds reservations and the delivery order. flag
    ''' turns validation errors into console messages and also turns any exception into a console
    ''' message instead of rethrowing it.
    ''' </summary>
    Public Sub PersistirFacturaVenta(ByVal haceOrdenEntrega As Boolean, Optional ByVal flag As Boolean = False)
        Try
            'Ponemos al Cliente como nuesto Vendedor
            If parametro.GetValor("ASIGNAR VENDEDOR PRIMERA VENTA", "0", "1=Si el cliente aún no tiene un Vendedor asignado para la sucursal o empresa actual, se le asigna el usuario que cargó la factura. 0=No lo asigna automáticamente.") = "1" Then
                ' A seller already exists if some user has the VENDEDOR role, is active, and is
                ' tied either to the session branch or to the session company with sucursal_id 0.
                ' If there is none, the invoice's user becomes seller for the invoice branch and
                ' is also added to the in-memory list.
                If Not MyBase.Factura.Cliente.lst_ClienteUsuarioSucursal.Exists(Function(x) x.vTienePermisoRol("VENDEDOR") And x.Usuario.activo And (x.sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id Or (x.empresa_id = ClsVariablesSesion.Instancia.Empresa.id And x.sucursal_id = 0))) Then
                    Dim cliUsuSuc As New cliente_usuario_sucursal
                    cliUsuSuc.sucursal_id = MyBase.Factura.sucursal_id
                    cliUsuSuc.usuario_id = MyBase.Factura.usuario_id
                    cliUsuSuc.cliente_id = MyBase.Factura.entidad_id
                    cliUsuSuc.setPermisoRol("VENDEDOR")
                    cliUsuSuc.empresa_id = ClsVariablesSesion.Instancia.Empresa.id
                    cliUsuSuc.Insert(MyBase.getConn, MyBase.gettrn)
                    MyBase.Factura.Cliente.lst_ClienteUsuarioSucursal.Add(cliUsuSuc)
                End If
            End If

            'Primero Preparamos las NC por los anticipos pagados de forma que generen el Proceso de Ingreso, y luego los Pagos.
            MyBase.PrepararNCPorAnticipos()

            ''Persistimos las NC por los anticipos
            Dim clsNC As New ClsFacturaVta
            ' Each advance note is saved through one separate ClsFacturaVta instance before the
            ' invoice exists. PersistirNotaCredito writes the saved note's id and proceso_id back
            ' onto each list item before its own Factura is replaced by the clone.
            For Each fact In MyBase.lstNCAnticipos
                clsNC.Factura = fact
                clsNC.PersistirNotaCredito()
            Next

            With MyBase.Factura
                'Persistimos el proceso
                .Proceso = New proceso("FACTURA VENTA", .nro_factura, .fecha, "")
                .Proceso.observacion = .observacion
                .Proceso.Insert(MyBase.getConn, MyBase.gettrn)
                .proceso_id = .Proceso.id

                'Persistimos la factura
                .Insert(MyBase.getConn, MyBase.gettrn)

                'A las NC por Pagos le ponemos el Proceso generado por la Factura
                For Each fact In MyBase.lstNCAnticipos
                    ' The advance notes' processes get the invoice's process as their proceso_id,
                    ' which ties them to it.
                    fact.Proceso.proceso_id = .proceso_id
                    fact.Proceso.Update(MyBase.getConn, MyBase.gettrn)
                Next

                Dim lstProductoCantidad As New List(Of producto_cantidad)
                ' Lines are saved in vOrdenAdic order. ToList takes a snapshot of the lines before
                ' the loop starts.
                For Each fl In .lst_FacturaLinea.OrderBy(Function(x) x.vOrdenAdic).ToList

                    ' For serialized products the product id is taken from the stock item, so the
                    ' branches below can rely on producto_id.
                    If fl.producto_stk_id > 0 Then fl.producto_id = fl.Producto_stk.producto_id
                    fl.factura_id = .id

                    ' A line with currency 0 is saved in currency 1.
                    If fl.moneda_id = 0 Then fl.moneda_id = 1

                    'Asignamos el costo promedio
                    If fl.producto_stk_id > 0 Then
                        ' Cost priority is: serialized item cost, then product cost, then work
                        ' price (cost or sale price depending on Param_USA_COSTOS_TRABAJOS), and
                        ' otherwise zero.
                        fl.costo = fl.Producto_stk.vCostoBruto
                    ElseIf fl.producto_id > 0 Then
                        fl.costo = fl.Producto.vCostoBruto
                    ElseIf fl.trabajo_precio_id > 0 Then
                        If cfg_Configuracion.Param_USA_COSTOS_TRABAJOS Then
                            fl.costo = fl.TrabajoPrecio.costo
                        Else
                            fl.costo = fl.TrabajoPrecio.precio_vta
                        End If
                    Else
                        fl.costo = Decimal.Zero
                    End If

                    fl.Insert(MyBase.getConn, MyBase.gettrn)

                    'Actualizamos el stock por cada prod_stk
                    If fl.producto_stk_id > 0 Then
                        ''Hacemos el egreso del stock vendido
                        If fl.producto_stk_id > 0 Then
                            ' A serialized item found in stock is flagged as sold and gets a
                            ' VENTA/EGRESO movement from the deposit of its last movement. An item
                            ' not in stock throws; with flag it is only logged, and the
                            ' already-inserted line remains without a movement.
                            If fl.Producto_stk.isStock Then
                                fl.Producto_stk.vendido = True
                                fl.Producto_stk.Update(MyBase.getConn, MyBase.gettrn)
                                Dim m As New movimiento
                                m.fechahora = FechaHora
                                m.movimiento_estado_id = movimiento_estado.getIdEstado("VENTA", "EGRESO")
                                m.producto_stk_id = fl.Producto_stk.id
                                m.deposito_id = fl.Producto_stk.vUltimoMovimiento.deposito_id
                                m.usuario_id = CType(ClsVariablesSesion.Instancia.Usuario, entidad).id
                                m.factura_id = .id
                                m.propio = True
                                m.Insert(MyBase.getConn, MyBase.gettrn)

                                ' With a delivery order, the sold item is also entered into the
                                ' reserved deposit, taken from parameter "DEPOSITO RESERVADOS" for
                                ' the session branch with default "51".
                                If haceOrdenEntrega Then
                                    'Generamos reserva porque es stock y se factura con orden de entrega a futuro
                                    Dim movRese As New movimiento
                                    movRese.fechahora = FechaHora
                                    movRese.movimiento_estado_id = movimiento_estado.getIdEstado("RESERVADO", "INGRESO")
                                    movRese.producto_stk_id = fl.Producto_stk.id
                                    movRese.deposito_id = parametro.GetValor("DEPOSITO RESERVADOS", "51",
                                                                             "Identificador del depósito donde se colocan los productos de stock reservados por una orden de entrega",
                                                                             ClsVariablesSesion.Instancia.Sucursal.id)

                                    ' The reserved deposit must be one of the branch deposits
                                    ' whose sector type is RESERVADO. With flag a mismatch is only
                                    ' logged, and the movement is still inserted.
                                    If ClsEnumerados.Instancia.lst_DepositoSucursal.Exists(Function(x) x.id = movRese.deposito_id And x.Sector.tipo = "RESERVADO") = False Then
                                        If flag Then
                                            Console.WriteLine("No es correcto el parámetro DEPOSITO RESERVADOS de la Sucursal." & vbCrLf & "Debe estar correcto este parámetro para poder hacer las entregas de productos posteriores." & vbCrLf)
                                        Else
                                            Throw New Exception("No es correcto el parámetro DEPOSITO RESERVADOS de la Sucursal." & vbCrLf &
                                                   "Debe estar correcto este parámetro para poder hacer las entregas de productos posteriores.")
                                        End If
                                    End If

                                    movRese.usuario_id = CType(ClsVariablesSesion.Instancia.Usuario, entidad).id
                                    movRese.factura_id = .id
                                    movRese.propio = True
                                    movRese.Insert(MyBase.getConn, MyBase.gettrn)
                                    movRese.IncrementarSegundos(MyBase.getConn, MyBase.gettrn)
                                End If
                            Else
                                If flag Then
                                    Console.WriteLine("No se encuentra stock del producto " & fl.Producto_stk.vCodDesc & vbCrLf)
                                Else
                                    Throw New Exception("No se encuentra stock del producto " & fl.Producto_stk.vCodDesc)
                                End If
                            End If
                        End If
                    ElseIf fl.producto_id > 0 And Not fl.Producto.es_producto_stk And fl.deposito_id > 0 Then
                        Dim prodCantFact As producto_cantidad = fl.ProductoCantidad.Clone
                        If fl.orden_id > 0 Then
                            Dim depOT_ID As Integer = (New ClsServicios).DepositoOrden.id
                            prodCantFact.deposito_id = depOT_ID
                        End If
                        lstProductoCantidad.Add(prodCantFact)
                    Else
                        ' Remaining lines that are neither work lines nor stock products, but come
                        ' from an order, refresh that order and check it can still be invoiced,
                        ' passing this invoice's id.
                        If fl.trabajo_precio_id = 0 Then
                            If fl.orden_id > 0 Then
                                fl.Orden.Refresh()

                                Dim cls As New ClsServicios
                                Dim strMsgError As String = ""
                                cls.Orden = fl.Orden

                                Dim puedeFact As Boolean = cls.sePuedeFacturar(fl.Orden, strMsgError, MyBase.Factura.id)
                                ' The order number is appended to the message either way, but the
                                ' message is only thrown or logged when sePuedeFacturar returns
                                ' False.
                                strMsgError &= String.Format(" OT Nro: {0}", fl.Orden.nro_orden)
                                If Not puedeFact Then
                                    If flag Then
                                        Console.WriteLine(strMsgError & vbCrLf)
                                    Else
                                        Throw New Exception(strMsgError)
                                    End If
                                End If

                                ' The order is updated here only when the line has no service and
                                ' its subtotal equals the order total. facturada is then True
                                ' unless that subtotal is negative.
                                If fl.servicio_id = 0 And fl.v_Subtotal = fl.Orden.v_precioTotal Then
                                    fl.Orden.facturada = fl.v_Subtotal >= 0
                                    fl.Orden.Update(MyBase.getConn, MyBase.gettrn)
                                End If
                            End If
                        End If
                    End If
                Next

                'Actualizamos el stock en grupo
                If lstProductoCantidad.Any Then
                    ' One EGRESO/VENTA runs for all collected quantities. With a delivery order,
                    ' one INGRESO/RESERVADO of the same quantities into the reserved deposit
                    ' follows.
                    ClsProductoCantidad.ActualizarStock("EGRESO", "VENTA", False, lstProductoCantidad, MyBase.Factura, Nothing, Nothing, True)

                    If haceOrdenEntrega Then
                        ''Ejecuto las reservas en grupo
                        Dim idDepositoReservados As String = parametro.GetValor("DEPOSITO RESERVADOS", "51",
                                                                                 "Identificador del depósito donde se colocan los productos de stock reservados por una orden de entrega",
                                                                                 ClsVariablesSesion.Instancia.Sucursal.id)

                        If ClsEnumerados.Instancia.lst_DepositoSucursal.Exists(Function(x) x.id = idDepositoReservados And x.Sector.tipo = "RESERVADO") = False Then
                            If flag Then
                                Console.WriteLine("No es correcto el parámetro DEPOSITO RESERVADOS de la Sucursal." & vbCrLf & "Debe estar correcto este parámetro para poder hacer las entregas de productos posteriores." & vbCrLf)
                            Else
                                Throw New Exception("No es correcto el parámetro DEPOSITO RESERVADOS de la Sucursal." & vbCrLf &
                                       "Debe estar correcto este parámetro para poder hacer las entregas de productos posteriores.")
                            End If
                        End If

                        ' Reservation entries copy only product and quantity, and use the reserved
                        ' deposit id.
                        Dim lstProduCantReserv As New List(Of producto_cantidad)
                        For Each pdctCant As producto_cantidad In lstProductoCantidad
                            lstProduCantReserv.Add(New producto_cantidad With {.producto_id = pdctCant.producto_id, .cantidad = pdctCant.cantidad, .deposito_id = idDepositoReservados})
                        Next
                        ClsProductoCantidad.ActualizarStock("INGRESO", "RESERVADO", False, lstProduCantReserv, MyBase.Factura, Nothing, Nothing, True)
                    End If

                End If

                'Buscamos las Ordenes que vienen en la factura y si no tienen cliente, le ponemos el cliente de la factura.
                For Each fl In (From ln In .lst_FacturaLinea
                                Group By ln.orden_id Into Group
                                Select Group.First).ToList
                    ' Lines are grouped by orden_id, so each order is linked and updated once.
                    ' Orders without a client get the invoice's client through VincularClienteOT.
                    If fl.orden_id > 0 And fl.Orden.cliente_id = 0 Then
                        Me.VincularClienteOT(.Cliente, fl.Orden)
                    End If

                    'Ponemos facturada a la Orden que aun no esta entrgada
                    If fl.Orden.v_Estado = "SUPERVISADA" Then
                        fl.Orden.facturada = True
                        fl.Orden.Update(MyBase.getConn, MyBase.gettrn)

                        'Entregamos la OT siempre que no tenga productos
                        Dim cls As New ClsServicios
                        cls.Orden = fl.Orden
                        cls.OrdenLinea.sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id

                        cls.PersistirLineaOrden("ENTREGADA")
                    End If
                Next

                'guardamos pago 
                MyBase.PersistirPagos()

            End With

            ' A fiscal batch line is written only for conciliated invoices that are of tipo "T" or
            ' whose point of sale is fiscal without the electronic web service. And binds tighter
            ' than OrElse here.
            If MyBase.Factura.conciliado And (MyBase.Factura.tipo = "T" OrElse MyBase.Factura.Pto_vta.vEsFiscal And Not MyBase.Factura.Pto_vta.v_FEWebService) Then
                MyBase.FiscalLoteLinea.fiscal_lote_id = MyBase.FiscalLote.id
                MyBase.FiscalLoteLinea.factura_id = MyBase.Factura.id
                MyBase.FiscalLoteLinea.Insert(MyBase.getConn, MyBase.gettrn)
            End If

            'Realiza la Contabilizacion y actualizacion de saldos cliente pesos y USD
            Dim lstMoneda As New List(Of moneda)
            ' Currency 1 is always accounted, plus each payment's currency. Grouping by id runs
            ' VentaContable once per distinct currency, so payments in currencies 1, 2 and 2 give
            ' two calls.
            lstMoneda.Add(New moneda(1))

            lstMoneda.AddRange(MyBase.Factura.lst_Pago.Select(Function(p) p.Forma_pago.Moneda).ToList)

            For Each mon In (From mo In lstMoneda
                             Group By mo.id Into Group
                             Select Group.First).ToList
                modVentas.ClsVentaContable.VentaContable(MyBase.Factura, mon, ClsVariablesSesion.Instancia, Nothing)
            Next

            ' The delivery order is created last, after payments and accounting.
            If haceOrdenEntrega Then
                Me.GenerarOrdenEntrega()
            End If

        Catch ex As Exception
            ' With flag, the message is written to the console and the method returns normally.
            ' Otherwise a new exception carrying only the message is thrown.
            If flag Then
                Console.WriteLine(ex.Message)
            Else
                Throw New Exception(ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates one delivery order of type ENTREGA in state NUEVA for the current invoice, with one
    ''' line per product line, ordered by vOrdenAdic.
    ''' </summary>
    Public Sub GenerarOrdenEntrega()
        Dim oe As New orden_entrega

        Dim sucu As sucursal
        If Carrito IsNot Nothing AndAlso Carrito.sucursal_id > 0 Then
            sucu = Carrito.Sucursal
        Else
            sucu = ClsVariablesSesion.Instancia.Sucursal
        End If

        With MyBase.Factura
            oe.EstadoFila = "N"c
            oe.entidad_id = .entidad_id
            oe.Entidad = .Entidad
            oe.nro_factura = .nro_factura
            oe.usuario_id = .usuario_id
            oe.Usuario = .Usuario
            ' The number is the branch nro passed through CerosAIzq with 4, a hyphen, and
            ' ReturnLastNro for that branch passed through CerosAIzq with 8.
            oe.nro_orden = CerosAIzq(sucu.nro, 4, "0", True) & "-" & CerosAIzq(orden_entrega.ReturnLastNro(sucu.id), 8, "0", True)
            oe.sucursal_id = sucu.id
            oe.fechahora = FechaHora
            oe.fecha_entrega = FechaHora
            oe.tipo = "ENTREGA"
            oe.estado = "NUEVA"
            oe.Insert(MyBase.getConn, MyBase.gettrn)

            ' Only lines with a serialized item or a product id get delivery lines; work and
            ' service lines are skipped.
            For Each fl In (From x In .lst_FacturaLinea.FindAll(Function(x) x.producto_stk_id > 0 Or x.producto_id > 0) Order By x.vOrdenAdic).ToList
                Dim oel As New orden_entrega_linea
                oel.cantidad = fl.cantidad
                oel.cod_bar = fl.cod_bar
                If fl.Producto.id = 0 Then
                    fl.Producto = Nothing
                End If
                oel.descripcion = fl.Producto.descripcion
                oel.producto_id = fl.producto_id
                oel.Producto = fl.Producto
                ' The product's code replaces the line's cod_bar that was assigned a few lines
                ' above.
                oel.cod_bar = fl.Producto.cod_bar
                oel.deposito_id = 0
                ' Lines whose stock was moved into reservation at invoicing, meaning serialized
                ' items or products with a deposit, point to the reserved deposit; the rest keep
                ' deposit 0.
                If fl.producto_stk_id > 0 Or (fl.producto_id > 0 AndAlso fl.deposito_id > 0) Then
                    oel.deposito_id = parametro.GetValor("DEPOSITO RESERVADOS", "51",
                                                         "Identificador del depósito donde se colocan los productos de stock reservados por una orden de entrega",
                                                         ClsVariablesSesion.Instancia.Sucursal.id)
                End If
                oel.factura_linea_id = fl.id
                oel.Factura_linea = fl
                oel.EstadoFila = "N"c
                oel.tipo_entrega = "RETIRA DE DEPOSITO"
                oel.fecha_entrega = FechaHora
                oel.orden_entrega_id = oe.id
                oel.Insert(MyBase.getConn, MyBase.gettrn)
            Next
        End With
    End Sub

#End Region
#Region "Persistencia Nota Credito Venta"

    ''' <summary>
    ''' Saves MyBase.Factura as a new document of type tipo_factura, with a clone of the header and
    ''' of every line, each linked to its original line through cred_deb. Serialized items re-enter
    ''' stock one by one; quantity products re-enter in bulk, with an exit from the reserved deposit
    ''' when delivery lines exist. Payments are saved for the new document, a fiscal batch line may
    ''' be written, and accounting runs per payment currency.
    ''' </summary>
    Public Sub PersistirNotaCredito()
        Dim proceso As New proceso(MyBase.Factura.tipo_factura, MyBase.Factura.nro_factura, MyBase.Factura.fecha, "")
        proceso.observacion = MyBase.Factura.observacion
        'Persistimos el proceso
        proceso.Insert(MyBase.getConn, MyBase.gettrn)

        'Persistimos la factura
        Dim factura As New factura
        ' The cloned header is saved and its line list emptied. It is refilled below with the
        ' saved line clones, so the later accounting sees the new lines.
        factura = MyBase.Factura.Clone
        factura.proceso_id = proceso.id

        ' si el proceso es ingreso se entrega el producto, si es un retiro no
        factura.Insert(MyBase.getConn, MyBase.gettrn)

        ' The additional field "orden_devuelta_id" holds order ids separated by "|", so "12| 15"
        ' gives 12 and 15. A non-numeric part makes CInt throw.
        Dim v_OrdenDevueltaId As String = MyBase.Factura.getAdicional("orden_devuelta_id")

        Dim lstOrdenesDevueltas As New List(Of Integer)
        If Not String.IsNullOrWhiteSpace(v_OrdenDevueltaId) Then
            lstOrdenesDevueltas = v_OrdenDevueltaId.Split("|").Select(Function(x) CInt(x.Trim())).ToList()
        End If

        Dim lstProductoCantidadIngreso As List(Of producto_cantidad) = New List(Of producto_cantidad)()
        Dim lstProductoCantidadEgreso As List(Of producto_cantidad) = New List(Of producto_cantidad)()
        factura.lst_FacturaLinea.Clear()

        For Each flx_cred As factura_linea In MyBase.Factura.lst_FacturaLinea.OrderBy(Function(x) x.vOrdenAdic).ToList
            'si es proceso de egreso tengo q comprobar q no se encuentre
            If MyBase.Factura.tipo_factura = "NOTA DE CREDITO" Then
                ' For "NOTA DE CREDITO", a line that was already returned stops the whole note,
                ' possibly after earlier lines were inserted.
                If flx_cred.vFueDevuelta Then Throw New Exception("Ya se ha devuelto un producto de esta Nota de Crédito")
            End If
            Dim c_d As cred_deb = flx_cred.CredDeb
            Dim flx As New factura_linea
            flx = flx_cred.Clone
            flx.factura_id = factura.id
            flx.moneda_id = flx_cred.moneda_id
            flx.Insert(MyBase.getConn, MyBase.gettrn)

            ' The cred_deb link is inserted only when it refers to an original line with an id
            ' above zero; cred_deb_linea_id points at the new line.
            c_d.factura_linea_id = c_d.Factura_linea.id
            c_d.cred_deb_linea_id = flx.id
            If c_d.factura_linea_id > 0 Then
                c_d.Insert(MyBase.getConn, MyBase.gettrn)
            End If

            'Actualizamos el stock 
            If flx.producto_stk_id > 0 Then
                ' Starts at 0. A path that finds no deposit leaves it at 0, and the check below
                ' then throws.
                Dim deposito_id As Integer

                Dim mov As New movimiento
                mov.fechahora = FechaHora
                mov.movimiento_estado_id = movimiento_estado.getIdEstado("NC-INGRESO", "INGRESO")
                mov.producto_stk_id = flx.Producto_stk.id

                Dim vDepositoRecep As String
                ' Deposit for a serialized item: for a returned order, the deposit of the item's
                ' latest movement tied to that order. Otherwise the note's
                ' "deposito_devolucion_id", then parameter "DEPOSITO RECEPCION PRODUCTOS" for the
                ' session branch. Only the note's value is written back onto the line.
                If flx.orden_id > 0 AndAlso lstOrdenesDevueltas.Contains(flx.orden_id) Then
                    Dim un_movimiento As IEnumerable(Of deposito) = flx.Producto_stk.lst_Movimiento.Where(Function(mov_lin) mov_lin.Orden_linea.orden_id = flx.orden_id).OrderByDescending(Function(mov_lin) mov_lin.fechahora).Select(Function(mov_lin) mov_lin.Deposito)

                    If un_movimiento IsNot Nothing AndAlso un_movimiento.Count > 0 Then
                        deposito_id = un_movimiento.First().id
                    End If
                Else
                    vDepositoRecep = MyBase.Factura.getAdicional("deposito_devolucion_id")
                    If Not String.IsNullOrWhiteSpace(vDepositoRecep) AndAlso IsNumeric(vDepositoRecep) AndAlso (flx.orden_id = 0 OrElse Not lstOrdenesDevueltas.Contains(flx.orden_id)) Then
                        deposito_id = Val(vDepositoRecep)
                        flx.deposito_id = deposito_id
                        flx.Update(MyBase.getConn, MyBase.gettrn)
                    Else
                        vDepositoRecep = parametro.GetValor("DEPOSITO RECEPCION PRODUCTOS", "",
                                                             "Depósito para ingreso de productos.",
                                                             ClsVariablesSesion.Instancia.Sucursal.id)
                        If Not String.IsNullOrWhiteSpace(vDepositoRecep) AndAlso IsNumeric(vDepositoRecep) Then
                            deposito_id = Val(vDepositoRecep)
                        End If
                    End If
                End If

                ' The id must be nonzero and present in lst_Deposito, otherwise the whole note
                ' fails.
                If IsNumeric(deposito_id) AndAlso deposito_id <> 0 AndAlso (ClsEnumerados.Instancia.lst_Deposito.Exists(Function(x) x.id = deposito_id)) Then
                    mov.deposito_id = deposito_id
                Else
                    Throw New Exception("No se encontró el depósito para reingresar el producto.")
                End If

                mov.usuario_id = CType(ClsVariablesSesion.Instancia.Usuario, entidad).id
                mov.factura_id = flx.Factura.id

                Dim hayEgresoStock As Boolean = False
                ' When isStock holds for the original invoice's branch, an EGRESO movement from
                ' the item's last deposit is inserted before the NC-INGRESO one.
                If flx.Producto_stk.isStock(MyBase.FacturaDeNota.sucursal_id) Then
                    Dim movEgresoOriginal As New movimiento
                    movEgresoOriginal.fechahora = FechaHora
                    movEgresoOriginal.movimiento_estado_id = movimiento_estado.getIdEstado("EGRESO", "EGRESO")
                    movEgresoOriginal.producto_stk_id = flx.Producto_stk.id
                    movEgresoOriginal.deposito_id = flx.Producto_stk.vUltimoMovimiento.deposito_id
                    movEgresoOriginal.usuario_id = CType(ClsVariablesSesion.Instancia.Usuario, entidad).id
                    movEgresoOriginal.factura_id = flx.Factura.id

                    movEgresoOriginal.Insert(MyBase.getConn, MyBase.gettrn)
                    hayEgresoStock = True
                End If
                mov.Insert(MyBase.getConn, MyBase.gettrn)

                ' movimiento Producto_stk (mi cantidad originaria, pero con la fecha final)
                If hayEgresoStock Then
                    ' IncrementarSegundos is called on the ingress only when that extra exit was
                    ' inserted before it.
                    mov.IncrementarSegundos(MyBase.getConn, MyBase.gettrn)
                End If

                'Actualizamos el flag de vendido en el producto_stk
                With flx.Producto_stk
                    ' The item is saved as not sold. Price and cost are negated after the Update,
                    ' so the negation is not part of that save.
                    .vendido = False
                    .Update(MyBase.getConn, MyBase.gettrn)
                    .precio *= -1
                    .costo *= -1
                End With

            ElseIf flx.servicio_id > 0 Then
                ' For a line with MyBase.ServicioSenia, the first ledger entry of the original
                ' invoice's process in that service's account is attached as v_LibroDiario.
                If flx.servicio_id = MyBase.ServicioSenia.id Then
                    Dim lstLibroDiario As IEnumerable(Of libro_diario) = c_d.Factura_linea.Factura.Proceso.lst_libro_diario.Where(Function(ld) ld.cuenta_id = flx.Servicio.cuenta_id)
                    If lstLibroDiario.Count > 0 Then
                        flx.v_LibroDiario = lstLibroDiario.First
                    End If
                End If

            ElseIf flx.producto_id > 0 AndAlso Not flx.Producto.es_producto_stk AndAlso flx.deposito_id > 0 Then
                ' Quantity products use a different priority from serialized items: first the
                ' note's "deposito_devolucion_id" unless the order is returned, then the line's
                ' own deposit for a returned order, then the reception parameter. When all fail,
                ' deposit 0 is used without a check.
                Dim deposito_id As Integer

                Dim vDepositoRecep As String
                vDepositoRecep = MyBase.Factura.getAdicional("deposito_devolucion_id")
                If Not String.IsNullOrWhiteSpace(vDepositoRecep) AndAlso IsNumeric(vDepositoRecep) AndAlso (flx.orden_id = 0 OrElse Not lstOrdenesDevueltas.Contains(flx.orden_id)) Then
                    deposito_id = Val(vDepositoRecep)
                    flx.deposito_id = deposito_id
                    flx.Update(MyBase.getConn, MyBase.gettrn)
                ElseIf flx.orden_id > 0 AndAlso lstOrdenesDevueltas.Count > 0 AndAlso lstOrdenesDevueltas.Contains(flx.orden_id) Then
                    deposito_id = flx.deposito_id
                Else
                    vDepositoRecep = parametro.GetValor("DEPOSITO RECEPCION PRODUCTOS", "",
                                                         "Depósito para ingreso de productos.",
                                                         ClsVariablesSesion.Instancia.Sucursal.id)
                    If Not String.IsNullOrWhiteSpace(vDepositoRecep) AndAlso IsNumeric(vDepositoRecep) Then
                        deposito_id = Val(vDepositoRecep)
                    End If
                End If

                ' The quantity joins the batch ingress with the chosen deposit.
                Dim ingresoProductoCantidad As New producto_cantidad
                ingresoProductoCantidad = flx.ProductoCantidad
                ingresoProductoCantidad.deposito_id = deposito_id
                lstProductoCantidadIngreso.Add(ingresoProductoCantidad)

                'Si la FacturaLinea de la NC está relacionada con una oel_cantidad "confirmada" la quitamos de la orden ya que vuelve al depósito.
                If flx_cred.lst_OrdenEntregaLinea.Count > 0 Then
                    If flx_cred.lst_OrdenEntregaLinea.FindAll(Function(x) x.producto_id = flx.producto_id).Count > 0 AndAlso flx.deposito_id > 0 Then

                        lstProductoCantidadEgreso.Add(ingresoProductoCantidad)
                    End If
                End If

            End If
            factura.lst_FacturaLinea.Add(flx)
        Next

        'actualizamos stock ingresando los productos
        If lstProductoCantidadIngreso.Any Then
            'Puse "INGRESO - NC-INGRESO"
            ClsProductoCantidad.ActualizarStock("INGRESO", "NC-INGRESO", False, lstProductoCantidadIngreso, factura, Nothing, Nothing, True)

            ' Exit entries copy product and quantity into the reserved deposit. An invalid
            ' reserved deposit always throws here; unlike PersistirFacturaVenta, there is no
            ' console fallback.
            If lstProductoCantidadEgreso.Any Then
                'Hacemos el egreso de los productos ingresados que tienen oel_cantidad con productos
                Dim idDepositoReservados As String = parametro.GetValor("DEPOSITO RESERVADOS", "51",
                                                                        "Identificador del depósito donde se colocan los productos de stock reservados por una orden de entrega",
                                                                        ClsVariablesSesion.Instancia.Sucursal.id)

                If ClsEnumerados.Instancia.lst_DepositoSucursal.Exists(Function(x) x.id = idDepositoReservados And x.Sector.tipo = "RESERVADO") = False Then
                    Throw New Exception("No es correcto el parámetro DEPOSITO RESERVADOS de la Sucursal." & vbCrLf &
                           "Debe estar correcto este parámetro para poder hacer las entregas de productos posteriores.")
                End If

                Dim lstEgresoProdCant As New List(Of producto_cantidad)
                For Each pdctCant As producto_cantidad In lstProductoCantidadEgreso
                    lstEgresoProdCant.Add(New producto_cantidad With {.producto_id = pdctCant.producto_id, .cantidad = pdctCant.cantidad, .deposito_id = idDepositoReservados})
                Next

                ClsProductoCantidad.ActualizarStock("EGRESO", "NC-EGRESO", False,
                                                    lstEgresoProdCant, factura, Nothing, Nothing, True)
            End If
        End If

        'Guardar los Pagos
        MyBase.Factura.id = factura.id
        ' MyBase.Factura takes the new document's id and process so that PersistirPagos saves the
        ' payments against it. The clone's payment list is then rebuilt from those payments.
        MyBase.Factura.proceso_id = factura.proceso_id
        factura.lst_Pago.Clear()
        MyBase.PersistirPagos()
        factura.lst_Pago.AddRange(MyBase.Factura.lst_Pago)

        If MyBase.Factura.conciliado And (MyBase.Factura.tipo = "T" OrElse MyBase.Factura.Pto_vta.vEsFiscal And Not MyBase.Factura.Pto_vta.v_FEWebService) Then
            MyBase.FiscalLoteLinea.fiscal_lote_id = MyBase.FiscalLote.id
            MyBase.FiscalLoteLinea.factura_id = MyBase.Factura.id
            MyBase.FiscalLoteLinea.Insert(MyBase.getConn, MyBase.gettrn)
        End If

        ' From here on this instance holds the saved clone, so callers reading Factura afterwards
        ' see the new document.
        MyBase.Factura = factura
        'Realiza la Contabilizacion y actualizacion de saldos cliente pesos y USD
        For Each mon In (From mo In MyBase.Factura.lst_Pago.Select(Function(p) p.Forma_pago.Moneda).ToList
                         Group By mo.id Into Group
                         Select Group.First).ToList
            ' Unlike the invoice path, currency 1 is not added. Only payment currencies are
            ' accounted, and no call runs when there are no payments.
            modVentas.ClsVentaContable.VentaContable(MyBase.Factura, mon, ClsVariablesSesion.Instancia, Nothing)

        Next

    End Sub

#End Region

    ''' <summary>
    ''' Cancels the active delivery lines of the current invoice's lines not marked "D", all at one
    ''' shared timestamp, then closes or cancels each delivery order that was touched.
    ''' </summary>
    Public Sub AnularOrdenesEntregaLineas()

        Dim fecha_anulacion As DateTime = FechaHora

        Dim lstOrden_entrega As New List(Of orden_entrega)
        For Each flx As factura_linea In MyBase.Factura.lst_FacturaLinea.FindAll(Function(x) x.EstadoFila <> "D")

            For Each oel As orden_entrega_linea In flx.lst_OrdenEntregaLinea.Where(Function(x) x.Orden_entrega.vEstaAnulada = False AndAlso x.vEstaAnulada = False).ToList

                ' Only lines for non-serialized products, or with deposit 0, are split. A delivery
                ' quantity of 5 against an invoice line of 2 inserts a copy for 3, moves its
                ' pickups to that copy, and cuts the original to 2 before cancelling it. At 5 or
                ' more, nothing is copied.
                If oel.Producto.es_producto_stk = False OrElse oel.deposito_id = 0 Then

                    Dim clone_oel As orden_entrega_linea = oel.Clone
                    clone_oel.cantidad = oel.cantidad - flx.cantidad

                    If clone_oel.cantidad > 0 Then

                        clone_oel.Insert(MyBase.getConn, MyBase.gettrn)

                        'Si existen retiros los cambiamos de ordenes de linea entrega.
                        Dim lstoerl As List(Of orden_entrega_retiro_linea)
                        lstoerl = orden_entrega_retiro_linea.FillListByOrden_entrega_linea(oel.id, MyBase.getConn)
                        ' Each pickup is deleted and reinserted as a clone that points at the new
                        ' delivery line.
                        For Each orel As orden_entrega_retiro_linea In lstoerl
                            Dim clone_orel As orden_entrega_retiro_linea = orel.Clone

                            orel.Delete(MyBase.getConn, MyBase.gettrn)
                            clone_orel.orden_entrega_linea_id = clone_oel.id
                            clone_orel.Insert(MyBase.getConn, MyBase.gettrn)
                        Next
                    End If

                    If clone_oel.cantidad > 0 Then oel.cantidad = flx.cantidad

                End If
                ' Every visited delivery line is cancelled, whether or not it was split.
                oel.anulada = fecha_anulacion

                oel.Update(MyBase.getConn, MyBase.gettrn)
                ' Each delivery order is collected once, by id.
                If Not lstOrden_entrega.Exists(Function(x) x.id = oel.orden_entrega_id) Then
                    lstOrden_entrega.Add(oel.Orden_entrega)
                End If

            Next
        Next

        ' A delivery order with no live lines left is cancelled and closed. One that still has
        ' live lines but nothing pending is only closed.
        For Each x As orden_entrega In lstOrden_entrega
            x.lstOrdenEntregaLinea = Nothing
            If Not x.lstOrdenEntregaLinea.Exists(Function(y) y.vEstaAnulada = False) Then
                x.anulada = fecha_anulacion
                x.cerrada = True
                x.estado = "CERRADA"
                x.Update(MyBase.getConn, MyBase.gettrn)
            Else
                If Not x.lstOrdenEntregaLinea.Exists(Function(y) y.v_CantidadPendienteEntrega > 0) Then
                    x.cerrada = True
                    x.estado = "CERRADA"
                    x.Update(MyBase.getConn, MyBase.gettrn)
                End If
            End If
        Next

    End Sub

#Region "CRM"

    ''' <summary>
    ''' Records on the current quote that it was invoiced, with this invoice's number and the
    ''' session user as both start and end. Nothing is written when no characteristic of type
    ''' "PRESUPUESTO.FACTURADO" is configured.
    ''' </summary>
    Public Sub UpdatePresupuestoFacturado()
        Dim c As caracteristica = ClsEnumerados.Instancia.lstCaracteristica.Find(Function(x) x.tipo = "PRESUPUESTO.FACTURADO")
        If c IsNot Nothing Then
            Dim pc As New presupuesto_caracteristica
            pc.presupuesto_id = MyBase.Presupuesto.id
            pc.observacion_inicio = "Factura Nro.: " & MyBase.Factura.nro_factura
            pc.observacion_fin = "Factura Nro.: " & MyBase.Factura.nro_factura
            pc.inicio = FechaHora
            pc.fin = FechaHora
            pc.caracteristica_id = c.id
            pc.usuario_inicio_id = CType(ClsVariablesSesion.Instancia.Usuario, entidad).id
            pc.usuario_fin_id = CType(ClsVariablesSesion.Instancia.Usuario, entidad).id
            pc.Insert(MyBase.getConn, MyBase.gettrn)
        End If

    End Sub

#End Region

End Class
