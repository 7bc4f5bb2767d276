' Invoices online shopping carts that are in the paid state. It loads every paid-state row and, in
' one query, the lines of all those carts. For each cart it builds a sale invoice from the cart's
' lines and payment forms, saves it inside the invoicing object's own transaction, and prints the
' voucher. It then records a new state row and writes the invoice number and id back onto the
' cart. Each outcome is counted and appended to the running Log text, and a summary is written at
' the end.
Imports modEntities
Imports modFunciones
Imports modStock
Imports modServicios

Public Class ClsControlarEstCarrito
    Inherits ClsMain
    Protected Cls As New ClsFacturaVta
    Protected ClsPs As New ClsProductoStkExt
    Protected blacklist As New List(Of producto_stk)
    ''' <summary>
    ''' Holds the paid-state rows that drive the loop; ln_carrito holds the lines of all those
    ''' carts, filtered per cart before invoicing.
    ''' </summary>
    Protected lst_EstPagado As New List(Of carrito_estado)
    Protected ln_carrito As New List(Of carrito_linea)
    Protected carritos As New List(Of carrito)

    Protected sinStock As Boolean = False
    Protected exito As Boolean = False
    Protected flag As Boolean = True
    Protected Log As String = ""

    Public Sub controlar()
        Me.lst_EstPagado = carrito_estado.FillListByEstadoPagado(ClsVariablesSesion.Instancia.getConn)
        ' Distinct keeps a cart that has several paid-state rows from being passed twice in the id
        ' list. The lines are fetched in one call and split per cart at the Cargarfacturas call.
        Me.ln_carrito = carrito_linea.FillListByCarritoIds(ClsVariablesSesion.Instancia.getConn, Me.lst_EstPagado.Select(Function(x) x.carrito_id).Distinct.ToList)

        If (lst_EstPagado.Count > 0) Then

            Dim facturasMessage As String = ""
            Dim facturasMessage2 As String = ""

            Dim facturadosok As Integer
            Dim facturadosnok As Integer

            For Each estado As carrito_estado In lst_EstPagado
                Log &= $"Se encontro el carrito {estado.carrito_id} {vbNewLine}"
                Console.WriteLine("Se encontró " & lst_EstPagado.Count & " carritos para facturar " & vbNewLine)
                ' Refilled on every pass. First throws when no cart matches the id, and because
                ' this is outside the Try, that exception leaves the loop.
                Me.carritos = carrito.FillById(ClsVariablesSesion.Instancia.getConn, estado.carrito_id)
                Dim carro = Me.carritos.First

                ' Fills Cls.Factura before the transaction opens, so building the invoice is not
                ' part of the rollback.
                Cargarfacturas(estado, ln_carrito.FindAll(Function(x) x.carrito_id = estado.carrito_id))

                If Me.sinStock Then
                    estado.fechahora = CDate(FechaHora.ToString("yyyy/MM/dd HH:mm:ss"))
                    estado.estado_datos = estado.estado_datos
                    estado.carrito_id = estado.carrito_id
                    estado.carrito_estado_tipo_id = carrito_estado_tipo.getIdTipo("Sin Stock")
                    estado.ml_pago_id = estado.ml_pago_id
                    estado.Insert(Me.getConn, Me.gettrn)
                    facturasMessage = "Error: No existe suficiente stock."
                    GuardarLog($"No se facturó el carrito {estado.carrito_id} {facturasMessage}")
                    facturadosnok += 1
                Else
                    ' Each cart gets its own transaction, so a failure rolls back only that cart's
                    ' invoice. exito is reset so the previous cart's success does not carry over.
                    Me.Cls.IniciarTrn()
                    Me.exito = False
                    facturasMessage = ""

                    Try
                        Console.WriteLine("Procesando factura..." & vbNewLine)
                        'depende de lo anterior (el carrito debe existir para poder facturarlo)
                        Me.Cls.Carrito = estado.Carrito

                        Me.Cls.PersistirFacturaVenta(True, flag)
                        ' Commit runs only when persisting raised nothing. Any exception goes to
                        ' the Catch, which keeps the message and rolls back if a transaction
                        ' exists.
                        Me.Cls.gettrn.Commit()
                        exito = True

                    Catch ex As Exception
                        facturasMessage = $"Error {ex.Message}"
                        If Me.Cls.gettrn IsNot Nothing Then Me.Cls.gettrn.Rollback()
                    End Try

                    ' Printing happens only after a successful commit and sits outside the Try, so
                    ' an exception while printing is not caught here.
                    If Me.exito Then Me.Cls.ImprimirReporteComprobanteVenta(True, False, False, True, flag, True, "", True, "")

                    If Me.exito Then
                        GuardarLog($"Se realizó la factura correspondiente al carrito {estado.carrito_id}{vbNewLine}")
                        facturadosok += 1
                        estado.fechahora = CDate(FechaHora.ToString("yyyy/MM/dd HH:mm:ss"))
                        estado.estado_datos = estado.estado_datos
                        estado.carrito_id = estado.carrito_id
                        estado.carrito_estado_tipo_id = carrito_estado_tipo.getIdEfecto("FACTURADO")
                        estado.ml_pago_id = estado.ml_pago_id
                        ' This state row goes through this class's connection and transaction from
                        ' ClsMain, not through the invoicing transaction that was just committed.
                        estado.Insert(Me.getConn, Me.gettrn)

                        ' Only the id, invoice number and invoice id change. The other fields are
                        ' assigned to themselves and stay as loaded before InsertUpdate writes the
                        ' cart.
                        carro.id = estado.carrito_id
                        carro.nro_comprobante = Cls.Factura.nro_factura
                        carro.fechahora = carro.fechahora
                        carro.tipo = carro.tipo
                        carro.adicionales = carro.adicionales
                        carro.entidad_id = carro.entidad_id
                        carro.factura_id = Cls.Factura.id
                        carro.InsertUpdate(Me.getConn, Me.gettrn)

                    Else
                        GuardarLog($"No se facturó el carrito {estado.carrito_id} {facturasMessage}")
                        facturadosnok += 1
                    End If
                    Log &= facturasMessage
                    ' Cleared after every cart that reaches the invoicing branch.
                    Me.Cls.Factura = Nothing
                End If
            Next

            ' For example, 3 paid carts with 2 successes give "2 Facturados" and "1 No
            ' Facturados".
            Dim finMessage As String = $"Fin facturación {vbNewLine}{facturadosok} Facturados {vbNewLine}{facturadosnok} No Facturados {vbNewLine} {facturasMessage2}"

            Log &= finMessage
            GuardarLog(finMessage)

            ' flag starts True. The log record is inserted with no transaction, apart from the
            ' per-cart ones.
            If Me.flag Then
                Dim Mlog As New modEntities.log
                Mlog.log_categoria_id = log_categoria.getLogCategoriaId("FACTURACION CARRITOS")
                Mlog.log = Me.Log
                Mlog.tabla = "carritos"
                Mlog.usuario_id = ClsVariablesSesion.Instancia.Usuario.id
                Mlog.Insert(getConn, Nothing)
            End If
        Else
            GuardarLog($"No se encontraron carritos pendientes para facturar {Date.Now.ToLongDateString}")
        End If

    End Sub

    ''' <summary>
    ''' Builds the invoice header, one invoice line per cart line and one payment per cart payment
    ''' form on the shared Cls.Factura.
    ''' </summary>
    Private Sub Cargarfacturas(carrito As carrito_estado, ln_carr As List(Of carrito_linea))
        With Me.Cls.Factura
            .EstadoFila = "N"c
            .tipo_factura = "VENTA"
            .Entidad = carrito.Carrito.Entidad
            .entidad_id = carrito.Carrito.entidad_id
            .Usuario = ClsVariablesSesion.Instancia.Usuario
            .usuario_id = ClsVariablesSesion.Instancia.Usuario.id
            .fecha = ClsVariablesSesion.Instancia.FechaHoy
            .observacion = "Factura Carrito Online"
            ' Takes the first invoice type returned for the company and customer tax conditions;
            ' an empty result makes First throw.
            .tipo = factura.getTipoDeFactura(ClsVariablesSesion.Instancia.Empresa.condicion_iva, Cls.Factura.Entidad.iva, False, False, True, True).First

            .vencimiento = .fecha
            ' The point of sale comes from a system parameter converted with CInt, so a
            ' non-numeric value throws.
            .pto_vta_id = CInt(parametro.GetValor("ID PUNTO DE VENTA ONLINE", "241", "Identificador del punto de venta con el que se va a hacer las ventas online", ClsEnumerados.Acceso.Sistema))
            .Pto_vta = Nothing
            .sucursal_id = .Pto_vta.sucursal_id
            .conciliado = .Pto_vta.conciliado
            Dim lastNro As Integer = Me.Cls.Factura.ReturnLastNro(Me.Cls.Factura.sucursal_id, .tipo, Me.Cls.Factura.conciliado, .pto_vta_id)
            ' Each part is zero-filled to the widths passed, 4 and 8. For example, point number 3
            ' and last number 152 give 0003-00000152.
            .nro_factura = FuncUtiles.CerosAIzq(CStr(.Pto_vta.nro), 4, "0", True) & "-" & FuncUtiles.CerosAIzq(CStr(lastNro), 8, "0", True)


            ' Cleared first so that no lines from the previous cart remain.
            .lst_FacturaLinea.Clear()

            For Each ln As carrito_linea In ln_carr
                Dim fa_ln As New factura_linea 'columnas importantes
                With fa_ln
                    .EstadoFila = "N"c
                    .descripcion = ln.v_ProdDesc

                    .precio = ln.precio
                    .bonificacion = 0
                    ' Product lines take the tax rate from the product's calculation and its
                    ' barcode. Job-price lines use 21 and the job number. A line with neither id
                    ' keeps the defaults.
                    If ln.producto_id > 0 Then
                        .iva = ln.Producto.ObtenerIVA(ln.Producto.lstProductoCalculo, True, 0, Date.MinValue, 0, 0)
                        .cod_bar = ln.Producto.v_CodigoBarra

                    ElseIf ln.trabajo_precio_id > 0 Then
                        .iva = 21
                        .cod_bar = ln.TrabajoPrecio.nro_trabajo


                    End If

                    .suntuario = 0
                    .interes = 0
                    .moneda_id = 1
                    .cantidad = ln.cantidad
                    .producto_id = ln.producto_id
                    .trabajo_precio_id = ln.trabajo_precio_id

                    ' Both financing extras are set to zero, so no interest is added to the line.
                    .setAdicional(factura_linea.vNombreAdicPorcInteres, 0)
                    .setAdicional(factura_linea.vNombreAdicImporteFinanciado, 0)

                    Me.Cls.Factura.lst_FacturaLinea.Add(fa_ln)

                End With
            Next

            ' Cleared first, then one payment is added per cart payment form with its amount and
            ' form id.
            .lst_Pago.Clear()

            For Each Fpago As carrito_forma_pago In carrito.Carrito.lstCarritoFormaPago

                Dim pgo As New pago
                pgo.importe = Fpago.importe
                pgo.forma_pago_id = Fpago.forma_pago_id
                .lst_Pago.Add(pgo)
            Next
        End With


    End Sub

    Private Sub GuardarLog(mensaje As String)
        Console.WriteLine(mensaje)
        ' Each message pauses the run for 2 seconds, so a run takes at least about 2 seconds per
        ' cart plus 2 for the summary.
        Threading.Thread.Sleep(2000)
        ' Appends, so earlier runs stay in the file on the current user's desktop (made first if
        ' the machine has none).
        My.Computer.FileSystem.CreateDirectory(My.Computer.FileSystem.SpecialDirectories.Desktop)
        My.Computer.FileSystem.WriteAllText($"{My.Computer.FileSystem.SpecialDirectories.Desktop}\log_facturacion_carritos.txt", $"{mensaje} {vbNewLine}", True)
    End Sub


End Class
