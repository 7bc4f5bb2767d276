Imports modEntities
Imports Xunit

''' <summary>
''' xUnit runs the classes of one collection one after another, never in parallel. These tests share
''' the session connection and overwrite rows of the parametro table, so they must not overlap.
''' </summary>
<Collection("db")>
Public Class VentasTests

    ''' <summary>
    ''' Each read fetches the session's connection again, so every insert and query in these tests
    ''' runs on the same connection outside any transaction.
    ''' </summary>
    Private ReadOnly Property Conn As MySql.Data.MySqlClient.MySqlConnection
        Get
            Return ClsVariablesSesion.Instancia.getConn
        End Get
    End Property

    Private Function Escalar(sql As String, ParamArray p() As Object) As Object
        Return EntidadBase.Escalar(sql, Conn, Nothing, p)
    End Function

    ''' <summary>A paid online cart of one product, paid in cash, sold from the online point of sale.</summary>
    Private Function CarritoPagado(precio As Decimal, cantidad As Decimal) As carrito
        Dim ent As New entidad With {.ApeyNom = "Cliente web", .iva = "CONSUMIDOR FINAL"}
        ent.Insert(Conn, Nothing)
        Dim pv As New pto_vta With {.nro = 7, .sucursal_id = 1, .conciliado = True}
        pv.Insert(Conn, Nothing)
        ' Deleting before inserting leaves exactly one row for this parameter. It points the
        ' online point of sale at pv, whose nro 7 is why the invoice number must start with
        ' "0007-".
        EntidadBase.Ejecutar("DELETE FROM parametro WHERE nombre = 'ID PUNTO DE VENTA ONLINE'", Conn, Nothing)
        EntidadBase.Ejecutar("INSERT INTO parametro (nombre, valor, sucursal_id) VALUES ('ID PUNTO DE VENTA ONLINE', @p0, 0)", Conn, Nothing, pv.id)
        Dim prod As New producto With {.descripcion = "Caja de bombones", .cod_bar = "BOM1", .iva = 21, .costo = 40}
        prod.Insert(Conn, Nothing)
        Dim fp As New forma_pago With {.nombre = "Efectivo web", .tipo = "EFECTIVO"}
        fp.Insert(Conn, Nothing)
        Dim c As New carrito With {.entidad_id = ent.id, .sucursal_id = 1, .fechahora = Now, .tipo = "WEB"}
        c.Insert(Conn, Nothing)
        Call New carrito_linea With {.carrito_id = c.id, .producto_id = prod.id, .precio = precio, .cantidad = cantidad}.Insert(Conn, Nothing)
        ' The cash payment equals price times quantity, so the cart is fully paid. With 121 and 2
        ' that is 242, the total the invoice test expects.
        Call New carrito_forma_pago With {.carrito_id = c.id, .forma_pago_id = fp.id, .importe = precio * cantidad}.Insert(Conn, Nothing)
        ' The PAGADO state row is looked up by its effect, not by a fixed id. The batch run later
        ' picks up only carts whose latest state has this effect.
        Call New carrito_estado With {.carrito_id = c.id, .fechahora = Now, .carrito_estado_tipo_id = carrito_estado_tipo.getIdEfecto("PAGADO")}.Insert(Conn, Nothing)
        Return c
    End Function

    <Fact>
    Public Sub ElLoteFacturaLosCarritosPagadosYLosMarcaFacturados()
        ' 121 × 2 gives the 242 expected as the invoice total and the payment sum below.
        Dim c = CarritoPagado(121, 2)
        ' The batch appends its log to the user's desktop folder, which this machine does not have yet.
        Dim escritorio = IO.Path.Combine(IO.Path.GetTempPath, "escritorio-" & Guid.NewGuid.ToString("N"))
        ' This points the desktop folder at a new empty temp directory, so the log file's path is
        ' known when it is read at the end.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", escritorio)
        Try
            Inicio.Acciones("ClsControlarEstCarrito")()
            ' The second run must not invoice the cart again: the count below expects exactly one
            ' invoice for the entity.
            Inicio.Acciones("ClsControlarEstCarrito")()
        Finally
            ' Clearing the variable in Finally keeps later tests in the collection from writing to
            ' this temp folder, even when the batch throws.
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Nothing)
        End Try
        ' The entity was created for this test alone, so its invoice count isolates what the batch
        ' produced.
        Assert.Equal(1, CInt(Escalar("SELECT COUNT(*) FROM factura WHERE entidad_id = @p0", c.entidad_id)))

        ' The cart is reloaded because the batch updated its database row, not the object held
        ' here.
        c = carrito.FillById(Conn, c.id).First
        Assert.True(c.factura_id > 0)
        Dim f = factura.FillById(c.factura_id, Conn)
        ' The cart keeps the number of the invoice made from it.
        Assert.Equal(c.nro_comprobante, f.nro_factura)
        Assert.StartsWith("0007-", f.nro_factura)
        ' The entity was saved as CONSUMIDOR FINAL, and the batch is expected to issue a type B
        ' invoice for it.
        Assert.Equal("B", f.tipo)
        Assert.Equal(242D, f.v_TotalFactura)
        Assert.Equal(242D, f.lst_Pago.Sum(Function(x) x.importe))
        ' Only the most recent state counts, picked by the highest id, and it must now have the
        ' FACTURADO effect.
        Assert.Equal("FACTURADO", CStr(Escalar("SELECT t.efecto FROM carrito_estado e JOIN carrito_estado_tipo t ON t.id = e.carrito_estado_tipo_id WHERE e.carrito_id = @p0 ORDER BY e.id DESC LIMIT 1", c.id)))
        ' The delivery order lines tied to the invoice number must carry the 2 units sold.
        Assert.Equal(2D, CDec(Escalar("SELECT SUM(l.cantidad) FROM orden_entrega o JOIN orden_entrega_linea l ON l.orden_entrega_id = o.id WHERE o.nro_factura = @p0", f.nro_factura)))
        ' The entry balances: cash against revenue and IVA.
        Assert.Equal(CDec(Escalar("SELECT SUM(debe) FROM libro_diario WHERE proceso_id = @p0", f.proceso_id)), CDec(Escalar("SELECT SUM(haber) FROM libro_diario WHERE proceso_id = @p0", f.proceso_id)))
        ' Once invoiced, the cart no longer shows in the list of paid states, which keeps a later
        ' batch run from picking it up again.
        Assert.Empty(carrito_estado.FillListByEstadoPagado(Conn).FindAll(Function(x) x.carrito_id = c.id))
        Assert.Contains("Se realizó la factura correspondiente al carrito " & c.id, IO.File.ReadAllText(IO.Path.Combine(escritorio, "log_facturacion_carritos.txt")))
    End Sub

    <Fact>
    Public Sub LaFacturaDeOrdenesSupervisadasSeGuardaYEntregaLasOrdenes()
        Dim ent = ClienteConEntidad("Taller cliente", "")
        Dim tp As New trabajo_precio With {.nro_trabajo = "T-ACE", .descripcion = "Cambio de aceite", .costo = 300, .precio_vta = 1000}
        tp.Insert(Conn, Nothing)
        ' Building the order number from the entity id keeps it unique across runs on the same
        ' database.
        Dim o As New orden With {.nro_orden = "OT-" & ent.id, .fecha_hora = Now, .sucursal_id = 1, .cliente_id = ent.id}
        o.Insert(Conn, Nothing)
        ' The agreed price of 1210 differs from the work's sale price of 1000, so the assertions
        ' can tell which one the invoice line took.
        Call New orden_trabajo With {.orden_id = o.id, .trabajo_precio_id = tp.id, .precio_pactado = 1210, .observacion = "Cambio de aceite"}.Insert(Conn, Nothing)
        ' A status line of SUPERVISADA is what the invoice is built from. After saving, the
        ' order's latest line must read ENTREGADA.
        Call New orden_linea With {.orden_id = o.id, .estado = "SUPERVISADA", .orden = 1, .fechahora = Now, .sucursal_id = 1}.Insert(Conn, Nothing)
        Dim pv As New pto_vta With {.nro = 9, .sucursal_id = 1, .conciliado = True}
        pv.Insert(Conn, Nothing)

        Dim cls As New ClsFacturaVta
        cls.lstOrden = New List(Of orden) From {o}
        ' lstOrden must be set before this call, which fills cls.Factura from those orders.
        cls.CargarFacturaOrdenesVehiculos(True)
        With cls.Factura
            .pto_vta_id = pv.id : .tipo = "B" : .usuario_id = 1 : .fecha = Today
            ' The next number is padded to eight digits after the point-of-sale prefix, so 5 gives
            ' "0009-00000005".
            .nro_factura = "0009-" & .ReturnLastNro(1, "B", True, pv.id).ToString("00000000")
        End With
        ' IniciarTrn must come before persisting, and the work only reaches the database when the
        ' transaction from gettrn is committed.
        cls.IniciarTrn()
        cls.PersistirFacturaVenta(False)
        cls.gettrn.Commit()

        Dim f = factura.FillById(cls.Factura.id, Conn)
        Assert.Contains("O.T. Nro: " & o.nro_orden, f.observacion)
        Dim fl = Assert.Single(f.lst_FacturaLinea)
        Assert.Equal(1210D, fl.precio)
        ' With the work's cost of 300 ignored, the line's cost is the 1000 sale price, not the
        ' 1210 agreed price.
        Assert.Equal(1000D, fl.costo) ' without USA COSTOS TRABAJOS a work costs its sale price
        Assert.Equal(o.id, fl.orden_id)
        ' Persisting the invoice also marks the order as invoiced.
        Assert.True(CBool(Escalar("SELECT facturada FROM orden WHERE id = @p0", o.id)))
        Assert.Equal("ENTREGADA", CStr(Escalar("SELECT estado FROM orden_linea WHERE orden_id = @p0 ORDER BY orden DESC LIMIT 1", o.id)))
    End Sub

    <Fact>
    Public Sub ElPresupuestoDeUnTramiteSeFacturaConElServicioConfigurado()
        Dim ent = ClienteConEntidad("Asegurado", "")
        Dim srv As New servicio With {.nombre = "Trámite de seguro", .iva = 10.5D}
        srv.Insert(Conn, Nothing)
        ' The parameter names the service used for every invoice line made from a claims budget.
        ' Here it points at the service just created.
        EntidadBase.Ejecutar("DELETE FROM parametro WHERE nombre = 'ID_SERVICIO_PARA_FACTURA_TRAMITE_CLIENTE'", Conn, Nothing)
        EntidadBase.Ejecutar("INSERT INTO parametro (nombre, valor, sucursal_id) VALUES ('ID_SERVICIO_PARA_FACTURA_TRAMITE_CLIENTE', @p0, 0)", Conn, Nothing, srv.id)
        ' Clearing the cached service list forces a reload, so the service inserted above is found
        ' by its id.
        ClsEnumerados.Instancia.lstServicio = Nothing
        Dim fp As New forma_pago With {.nombre = "Cuenta corriente", .tipo = "CTA CTE"}
        fp.Insert(Conn, Nothing)
        Dim p As New presupuesto With {.entidad_id = ent.id, .forma_pago_id = fp.id, .observaciones = "Siniestro 15", .fechahora = Now}
        p.Insert(Conn, Nothing)
        ' 2 × 500 = 1000, the single current-account payment the invoice is expected to carry.
        Call New presupuesto_linea With {.presupuesto_id = p.id, .cantidad = 2, .precio = 500, .descripcion = "Gestoría"}.Insert(Conn, Nothing)
        Dim pv As New pto_vta With {.nro = 11, .sucursal_id = 1, .conciliado = True}
        pv.Insert(Conn, Nothing)

        Dim cls As New ClsFacturaVta With {.Presupuesto = p}
        ' The due date is set before the conversion and must reach the current-account payment.
        cls.Factura.vencimiento = Today.AddDays(30)
        ' Builds cls.Factura from cls.Presupuesto, replacing its lines with one line of the
        ' configured service.
        cls.PresupuestoDeTramiteClienteAFactura()
        With cls.Factura
            .pto_vta_id = pv.id : .tipo = "B" : .usuario_id = 1 : .fecha = Today
            .nro_factura = "0011-" & .ReturnLastNro(1, "B", True, pv.id).ToString("00000000")
        End With
        cls.IniciarTrn()
        cls.PersistirFacturaVenta(False)
        cls.gettrn.Commit()

        Dim f = factura.FillById(cls.Factura.id, Conn)
        Assert.Equal(ent.id, f.entidad_id)
        Assert.Contains("Siniestro 15", f.observacion)
        Dim fl = Assert.Single(f.lst_FacturaLinea)
        Assert.Equal(srv.id, fl.servicio_id)
        ' The line takes the service's IVA of 10.5, since the budget line carries no rate of its
        ' own.
        Assert.Equal(10.5D, fl.iva)
        Dim pg = Assert.Single(f.lst_Pago)
        Assert.Equal(1000D, pg.importe)
        Assert.Equal(Today.AddDays(30), pg.PagoCtaCte.vencimiento)
    End Sub

    <Fact>
    Public Sub SinServicioConfiguradoElPresupuestoNoSeFactura()
        EntidadBase.Ejecutar("DELETE FROM parametro WHERE nombre = 'ID_SERVICIO_PARA_FACTURA_TRAMITE_CLIENTE'", Conn, Nothing)
        ' 999999 is an id no service in this test has, so no service can be found for the
        ' parameter.
        EntidadBase.Ejecutar("INSERT INTO parametro (nombre, valor, sucursal_id) VALUES ('ID_SERVICIO_PARA_FACTURA_TRAMITE_CLIENTE', '999999', 0)", Conn, Nothing)
        Dim cls As New ClsFacturaVta With {.Presupuesto = New presupuesto}
        ' The conversion must fail with a plain Exception before building anything, and its
        ' message must start with the text below.
        Dim ex = Assert.Throws(Of Exception)(Sub() cls.PresupuestoDeTramiteClienteAFactura())
        Assert.StartsWith("Falta configurar el servicio", ex.Message)
    End Sub

    <Fact>
    Public Sub ElMapaDePedidosCuentaPedidosYVisitasDelVendedor()
        ' The color is eight hex digits, alpha first.
        Dim z As New zona With {.codigo = "ZP", .nombre = "Zona pedidos", .color = "FF00AA00"}
        z.Insert(Conn, Nothing)
        Dim cs As New cliente_sucursal With {.nombre = "Kiosco", .zona_id = z.id, .latitud = -31.41, .longitud = -64.18}
        cs.Insert(Conn, Nothing)
        Dim vend As New usuario With {.nombre = "Vende", .apellido = "Dor" & z.id, .login = "v" & z.id}
        vend.Insert(Conn, Nothing)
        ' This order has one line, so it counts as an order with GPS. The order below, with no
        ' lines, counts as a visit with GPS.
        Dim ped As New pedido With {.cliente_sucursal_id = cs.id, .vendedor_id = vend.id, .fechahora = Today.AddHours(10), .latitud = -31.42, .longitud = -64.19}
        ped.Insert(Conn, Nothing)
        Call New pedido_linea With {.pedido_id = ped.id, .cantidad = 3, .precio = 10}.Insert(Conn, Nothing)
        Call New pedido With {.cliente_sucursal_id = cs.id, .vendedor_id = vend.id, .fechahora = Today.AddHours(11), .latitud = -31.43, .longitud = -64.2}.Insert(Conn, Nothing)
        ' The zone is the seller's, so the seller's row alone checked shows the visit info; the other seller has no zone.
        z.usuario_id = vend.id : z.Update(Conn, Nothing)
        ' The cached list of all zones is dropped so the form reads the zone's new seller.
        ClsEnumerados.Instancia.lstZonaTodas = Nothing
        Dim otro As New usuario With {.nombre = "Otro", .apellido = "Dor" & z.id, .login = "o" & z.id}
        otro.Insert(Conn, Nothing)
        ' The other seller's order has no coordinates and its seller has no zone.
        Call New pedido With {.cliente_sucursal_id = cs.id, .vendedor_id = otro.id, .fechahora = Today.AddHours(12)}.Insert(Conn, Nothing)

        Using frm As New FrmPedidosMapa
            frm.Show()
            frm.dtpDesde.Value = Today : frm.dtpHasta.Value = Today
            ' The search may show a dialog, which is answered with OK so the click returns.
            Dialogos.Responder(DialogResult.OK, Sub() frm.btnBuscar.PerformClick())
            ' The seller's last name includes the zone id, so Single finds exactly one row for
            ' each seller.
            Dim filaDe = Function(v As usuario) frm.dgvVendedorZona.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(frm.VendedorNombreCol.Index).Value) = v.AyN)
            Dim fila = filaDe(vend)
            Assert.Equal(1, CInt(fila.Cells(frm.VendedorPedidosConGPSCol.Index).Value))
            Assert.Equal(1, CInt(fila.Cells(frm.VendedorVisitasConGPSCol.Index).Value))

            ' A click on the current cell leaves it current, as the mouse does.
            Dim clic = Sub(f As DataGridViewRow, col As DataGridViewColumn)
                           ' The current cell is set only when it differs, so a repeated click on
                           ' the same cell raises no new current-cell change.
                           If f.DataGridView.CurrentCell IsNot f.Cells(col.Index) Then f.DataGridView.CurrentCell = f.Cells(col.Index)
                           ' CellClick has no public way to be raised, so the grid's protected
                           ' OnCellClick is invoked through reflection with the cell's column and
                           ' row.
                           GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.DataGridView, {New DataGridViewCellEventArgs(col.Index, f.Index)})
                       End Sub
            Dim marcado = Function(v As usuario) CBool(filaDe(v).Cells(frm.VendedorCheckCol.Index).Value)
            ' The total and quantity columns, hidden while only the visit is listed, show with the order's articles (find 19).
            clic(filaDe(otro), frm.VendedorCheckCol)
            Assert.False(frm.colTotalPedido.Visible)
            ' Ticking the seller adds an order that has a line, which brings the total and
            ' quantity columns into view.
            clic(fila, frm.VendedorCheckCol)
            Assert.True(frm.colTotalPedido.Visible)
            Assert.True(frm.colCantArticulos.Visible)
            ' Unticking the other seller leaves the seller's row the single ticked one; a new click on the same
            ' cell ticks the other seller again, not the seller (find 21).
            clic(filaDe(otro), frm.VendedorCheckCol)
            Assert.True(frm.gbxInfoVisitas.Visible)
            clic(filaDe(otro), frm.VendedorCheckCol)
            Assert.True(marcado(otro))
            Assert.True(marcado(vend))

            ' With the order's address shown, the blink of the selected order leaves the address marker on the map (find 20).
            Dim filaPed = frm.dgvPedidosZonasVarias.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, pedido).id = ped.id)
            clic(filaPed, frm.PedidoMostrarDireccionCol)
            ' Timer.OnTick is protected. Invoking it four times runs the blink cycle at once
            ' instead of waiting for the timer.
            For i = 1 To 4
                GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.Timer1, {EventArgs.Empty})
            Next
            ' Positions are gathered from the markers of every overlay, each overlay taken once.
            Dim posiciones = frm.myMap.Overlays.Distinct.SelectMany(Function(o) o.Markers).Select(Function(m) m.Position).ToList
            ' The order's own coordinates must be on the map.
            Assert.Contains(New GMap.NET.PointLatLng(-31.42, -64.19), posiciones)
            ' The branch's saved address, where the order was placed from, must stay on the map
            ' after the blink.
            Assert.Contains(New GMap.NET.PointLatLng(-31.41, -64.18), posiciones)
        End Using
    End Sub

    <Fact>
    Public Sub LosClientesAVisitarDelVendedorSonLosDeSuDiaDeVisita()
        ' The JSON marks a preventa visit on Mondays. Both the zone and the branch carry it.
        Dim lunes = "[{""tipo"":""PREVENTISTA"",""lunes"":true}]"
        ' The random suffix makes the seller's name unique, so the Single lookup below matches one
        ' row.
        Dim vend As New usuario With {.nombre = "Pre", .apellido = "Ventista " & Guid.NewGuid.ToString("N").Substring(0, 6)}
        vend.Insert(Conn, Nothing)
        Dim z As New zona With {.codigo = "ZL", .nombre = "Zona lunes", .usuario_id = vend.id, .json = lunes}
        z.Insert(Conn, Nothing)
        ' The zone cache is cleared so the form sees the zone assigned to this seller.
        ClsEnumerados.Instancia.lstZonaTodas = Nothing
        Dim cs As New cliente_sucursal With {.nombre = "Almacén", .zona_id = z.id, .json = lunes}
        cs.Insert(Conn, Nothing)
        ' A fixed Monday, so the lunes flag selects this branch for that day.
        Dim dia = #11/30/2026#
        Call New pedido With {.cliente_sucursal_id = cs.id, .vendedor_id = vend.id, .fechahora = dia.AddHours(10)}.Insert(Conn, Nothing)
        Using frm = CType(modLogistica.Inicio.Abrir("FrmPedidosMapa"), FrmPedidosMapa)
            frm.Show()
            frm.dtpDesde.Value = dia : frm.dtpHasta.Value = dia
            Dialogos.Responder(DialogResult.OK, Sub() frm.btnBuscar.PerformClick())
            Dim fila = frm.dgvVendedorZona.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(frm.VendedorNombreCol.Index).Value) = vend.AyN)
            frm.dgvVendedorZona.CurrentCell = fila.Cells(frm.VendedorCheckCol.Index)
            ' The form's own private handler is called through reflection with the check-column
            ' cell, as a click would.
            frm.GetType.GetMethod("dgvVendedores_CellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {frm.dgvVendedorZona, New DataGridViewCellEventArgs(frm.VendedorCheckCol.Index, fila.Index)})
            ' -1 stays in place if the dialog never opens, which makes the assertion fail.
            Dim clientes = -1, zonas = -1
            ' The button opens a modal dialog, so PerformClick does not return until it closes.
            ' The timer ticks inside the dialog's message loop, reads both grids' row counts and
            ' closes the dialog, which lets the click return.
            Using tm As New Timer With {.Interval = 50}
                AddHandler tm.Tick, Sub()
                                        For Each d In Application.OpenForms.OfType(Of modLogistica.DlgClienteSucursalZona).ToList
                                            clientes = d.dgvClientes.Rows.Count : zonas = d.dgvZonas.Rows.Count
                                            d.Close()
                                        Next
                                    End Sub
                tm.Start()
                frm.btnClientAVisitar.PerformClick()
            End Using
            Assert.Equal({1, 1}, {clientes, zonas})
        End Using
    End Sub

    ''' <summary>
    ''' Saves a type B invoice with one line of the given quantity at 100 into the given depot, then
    ''' reloads it so its line has an id. The invoice number uses the entity id to stay unique.
    ''' </summary>
    Private Function FacturaGuardada(cantidad As Decimal, depositoId As Integer) As factura
        Dim ent As New entidad With {.ApeyNom = "Cliente NC"}
        ent.Insert(Conn, Nothing)
        Dim prod As New producto With {.descripcion = "Maceta", .cod_bar = "MAC"}
        prod.Insert(Conn, Nothing)
        Dim f As New factura With {.entidad_id = ent.id, .sucursal_id = 1, .usuario_id = 1, .tipo = "B", .nro_factura = "0001-" & ent.id, .conciliado = True}
        f.Insert(Conn, Nothing)
        Call New factura_linea With {.factura_id = f.id, .producto_id = prod.id, .cantidad = cantidad, .precio = 100, .deposito_id = depositoId}.Insert(Conn, Nothing)
        Return factura.FillById(f.id, Conn)
    End Function

    <Fact>
    Public Sub LaNotaDeCreditoSeGuardaVinculadaYReingresaElProducto()
        Dim dep As New deposito With {.nombre = "Recepción", .sucursal_id = 1}
        dep.Insert(Conn, Nothing)
        ' The depot cache is cleared so the new depot can be found.
        ClsEnumerados.Instancia.lst_Deposito = Nothing
        EntidadBase.Ejecutar("DELETE FROM parametro WHERE nombre = 'DEPOSITO RECEPCION PRODUCTOS'", Conn, Nothing)
        ' The reception depot parameter for branch 1 points at dep, where credited goods are
        ' returned.
        EntidadBase.Ejecutar("INSERT INTO parametro (nombre, valor, sucursal_id) VALUES ('DEPOSITO RECEPCION PRODUCTOS', @p0, 1)", Conn, Nothing, dep.id)
        Dim orig = FacturaGuardada(5, dep.id)
        Dim lo = orig.lst_FacturaLinea.First

        ' The credit note starts as a copy of the original invoice and gets its own type and
        ' number.
        Dim nc = orig.Clone
        nc.tipo_factura = "NOTA DE CREDITO" : nc.nro_factura = "0001-NC" & orig.id
        Dim ncl = lo.Clone
        ' The cred_deb link ties the 2 credited units to the original line lo.
        ncl.cantidad = 2 : ncl.CredDeb = New cred_deb With {.Factura_linea = lo}
        nc.lst_FacturaLinea = New List(Of factura_linea) From {ncl}
        ' An empty payment list means the credit note persists no payment.
        nc.lst_Pago = New List(Of pago)
        Dim cls As New ClsFacturaVta With {.Factura = nc}
        cls.IniciarTrn()
        cls.PersistirNotaCredito()
        cls.gettrn.Commit()

        Dim guardada = factura.FillById(cls.Factura.id, Conn)
        Assert.Equal("NOTA DE CREDITO", guardada.tipo_factura)
        Assert.True(guardada.proceso_id > 0)
        ' Exactly one cred_deb row must point at the original line, and it must reference the
        ' credit note's saved line.
        Dim cd = Assert.Single(cred_deb.FillList(Of cred_deb)("SELECT * FROM cred_deb WHERE factura_linea_id = @p0", Conn, Nothing, lo.id))
        Assert.Equal(guardada.lst_FacturaLinea.Single.id, cd.cred_deb_linea_id)
        ' The reception depot's stock ends at 2, the quantity credited.
        Assert.Equal(2D, producto_cantidad.FillByProductoDeposito(lo.producto_id, dep.id, Conn).cantidad)
    End Sub

    <Theory>
    <InlineData(2, 3, 2)>
    <InlineData(5, 0, 5)>
    Public Sub AnularLineasDeEntregaDeLoAcreditadoDejaAbiertoElResto(acreditado As Decimal, queda As Decimal, anulado As Decimal)
        ' Depot 0 is passed because this test checks only the delivery lines.
        Dim f = FacturaGuardada(5, 0)
        Dim fl = f.lst_FacturaLinea.First
        Dim oe As New orden_entrega With {.entidad_id = f.entidad_id, .sucursal_id = 1, .nro_orden = "0001-X" & f.id, .estado = "NUEVA", .fechahora = Now}
        oe.Insert(Conn, Nothing)
        Dim oel As New orden_entrega_linea With {.orden_entrega_id = oe.id, .factura_linea_id = fl.id, .producto_id = fl.producto_id, .cantidad = 5}
        oel.Insert(Conn, Nothing)

        ' The invoice line's quantity is the amount credited, which AnularOrdenesEntregaLineas
        ' reads to decide how much of the delivery to annul.
        fl.cantidad = acreditado
        Dim cls As New ClsFacturaVta With {.Factura = f}
        cls.IniciarTrn()
        cls.AnularOrdenesEntregaLineas()
        cls.gettrn.Commit()

        Dim lineas = orden_entrega_linea.FillListByFacturaLineaIds({fl.id}, Conn)
        ' Exactly one annulled line must exist, and it must carry the credited quantity.
        Assert.Equal(anulado, lineas.Single(Function(x) x.vEstaAnulada).cantidad)
        Assert.Equal(queda, lineas.Where(Function(x) Not x.vEstaAnulada).Sum(Function(x) x.cantidad))
        ' The delivery order itself is annulled only when nothing is left open.
        Assert.Equal(queda = 0, orden_entrega.FillListByIds({oe.id}, Conn).Single.vEstaAnulada)
    End Sub

    <Fact>
    Public Sub ElPresupuestoFacturadoQuedaMarcadoConLaFactura()
        ' The PRESUPUESTO.FACTURADO characteristic is created only when missing, and the cache is
        ' cleared so the new row is found.
        If Not ClsEnumerados.Instancia.lstCaracteristica.Exists(Function(x) x.tipo = "PRESUPUESTO.FACTURADO") Then
            Call New caracteristica With {.tipo = "PRESUPUESTO.FACTURADO", .descripcion = "Facturado"}.Insert(Conn, Nothing)
            ClsEnumerados.Instancia.lstCaracteristica = Nothing
        End If
        Dim p As New presupuesto With {.fechahora = Now}
        p.Insert(Conn, Nothing)
        Dim cls As New ClsFacturaVta With {.Presupuesto = p}
        cls.Factura.nro_factura = "0001-00000077"
        cls.IniciarTrn()
        cls.UpdatePresupuestoFacturado()
        cls.gettrn.Commit()
        ' The budget's characteristic row records the invoice number after a fixed "Factura Nro.:
        ' " prefix.
        Assert.Equal("Factura Nro.: 0001-00000077", CStr(Escalar("SELECT observacion_inicio FROM presupuesto_caracteristica WHERE presupuesto_id = @p0", p.id)))
    End Sub

    <Fact>
    Public Sub ElMapaMuestraLosPedidosDelVendedorYCorrigeLaUbicacionDelCliente()
        Dim z As New zona With {.codigo = "ZU", .nombre = "Zona ubicación", .color = "FF0000AA"}
        z.Insert(Conn, Nothing)
        Dim cs As New cliente_sucursal With {.nombre = "Almacén", .zona_id = z.id}
        cs.Insert(Conn, Nothing)
        Dim vend As New usuario With {.nombre = "Ubica", .apellido = "Dor" & z.id, .login = "u" & z.id}
        vend.Insert(Conn, Nothing)
        Call New pedido With {.cliente_sucursal_id = cs.id, .vendedor_id = vend.id, .fechahora = Today.AddHours(9), .latitud = -31.5, .longitud = -64.3}.Insert(Conn, Nothing)

        Using frm As New FrmPedidosMapa
            frm.Show()
            frm.dtpDesde.Value = Today : frm.dtpHasta.Value = Today
            Dialogos.Responder(DialogResult.OK, Sub() frm.btnBuscar.PerformClick())
            Dim fila = frm.dgvVendedorZona.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(frm.VendedorNombreCol.Index).Value) = vend.AyN)
            frm.dgvVendedorZona.CurrentCell = fila.Cells(frm.VendedorCheckCol.Index)
            ' The protected OnCellClick is invoked through reflection, as in the order-map test
            ' above, to tick the seller's row.
            GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.dgvVendedorZona, {New DataGridViewCellEventArgs(frm.VendedorCheckCol.Index, fila.Index)})
            ' Ticking the seller lists the seller's single order and puts one marker on the map.
            Assert.Equal(1, frm.dgvPedidosZonasVarias.Rows.Count)
            Assert.Equal(1, frm.myMap.Overlays.Distinct.Sum(Function(o) o.Markers.Count))

            frm.dgvPedidosZonasVarias.Rows(0).Selected = True
            ' With the order row selected, answering Yes copies the order's coordinates onto the
            ' customer branch.
            Dialogos.Responder(DialogResult.Yes, Sub() frm.btnTomarUbicacionDelPedido.PerformClick())
        End Using
        ' The branch now holds the order's coordinates of -31.5 and -64.3.
        Assert.Equal(-31.5, CDbl(Escalar("SELECT latitud FROM cliente_sucursal WHERE id = @p0", cs.id)))
        Assert.Equal(-64.3, CDbl(Escalar("SELECT longitud FROM cliente_sucursal WHERE id = @p0", cs.id)))
    End Sub

End Class
