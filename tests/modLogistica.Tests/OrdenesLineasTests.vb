Imports modEntities
Imports modLogistica
Imports Xunit

''' <summary>Order lines: their stock from the orders screen, and each line action of the order forms (helpers in OrdenesTests.vb).</summary>
Partial Public Class OrdenesTests

    ''' <summary>
    ''' Takes the first 6 hex digits of a new GUID in "N" format (32 hex digits, no hyphens) and
    ''' uppercases them. A GUID starting "3f2a9c" gives "3F2A9C". The result is appended to names,
    ''' bar codes and serials so that rows created by one test differ from those of other tests and
    ''' runs.
    ''' </summary>
    Private Shared Function Id6() As String
        Return Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
    End Function

    ''' <summary>A deposit of the branch holding one unit of a new stock product; the orders deposit is another new one (parameter DEPOSITO ORDEN TRABAJO).</summary>
    Private Function UnidadEnDeposito(ByRef dep As deposito, ByRef depOT As deposito, Optional pr As producto = Nothing) As producto_stk
        ' Both deposits belong to branch 1 and are new on every call. The unit is placed in dep by
        ' a purchase move. depOT becomes the orders deposit. Both are returned ByRef so the caller
        ' can assert where the unit ends up.
        dep = New deposito With {.nombre = "Depósito " & Id6(), .sucursal_id = 1}
        dep.Insert(conn, Nothing)
        depOT = New deposito With {.nombre = "Depósito OT " & Id6(), .sucursal_id = 1}
        depOT.Insert(conn, Nothing)
        parametro.GetValor("DEPOSITO ORDEN TRABAJO", 0, "", 1)
        ' Points branch 1's orders deposit parameter at this call's depOT, so every later
        ' assignment in the test moves units into the test's own deposit. Each call re-points it,
        ' so the latest call decides.
        EntidadBase.Ejecutar("UPDATE parametro SET valor = @p0 WHERE nombre = 'DEPOSITO ORDEN TRABAJO' AND sucursal_id = 1", conn, Nothing, depOT.id)
        ' A caller may pass a product it already inserted, as the vehicle and equipment tests do
        ' after adding the line by bar code. Only a product with id 0 is inserted here, so a
        ' passed product is never duplicated.
        If pr Is Nothing Then pr = New producto With {.descripcion = "Batería", .cod_bar = "P" & Id6(), .es_producto_stk = True, .precio = 500}
        If pr.id = 0 Then pr.Insert(conn, Nothing)
        ' Exactly one serial-numbered unit is created per call, and its row is what the tests
        ' compare against producto_stk_id.
        Dim ps As New producto_stk With {.producto_id = pr.id, .nro_serie = "S" & Id6()}
        ps.Insert(conn, Nothing)
        ' Quantity 1 enters dep as "INGRESO - COMPRA". The move is dated five minutes back, before
        ' any move the test then records at the current time.
        Call New movimiento With {.fechahora = Now.AddMinutes(-5), .movimiento_estado_id = movimiento_estado.getIdEstado("INGRESO - COMPRA", "INGRESO"), .producto_stk_id = ps.id,
                                  .producto_id = pr.id, .cantidad = 1, .deposito_id = dep.id}.Insert(conn, Nothing)
        Return ps
    End Function

    <Fact>
    Public Sub Stock_de_la_linea_se_asigna_se_quita_y_se_libera_el_bloqueado()
        ' Exercises the three stock actions on one line of a saved order (assign, remove, release
        ' a blocked unit) and checks the unit's deposit after each one.
        Dim dep As deposito = Nothing, depOT As deposito = Nothing
        Dim ps = UnidadEnDeposito(dep, depOT)
        Dim cls As New ClsServicios
        With cls.Orden
            .Cliente = NuevoCliente()
            ' The order number is "0001-" plus the returned number padded to eight digits, so 42
            ' gives "0001-00000042".
            .nro_orden = "0001-" & .ReturnLastNro(.sucursal_id).ToString("00000000")
        End With
        ' The line carries only the stock product: no job and no unit yet. The unit is attached
        ' later from the orders screen.
        cls.AgregarLinea(Nothing, ps.Producto, Nothing, 0, Nothing, Nothing, 0)
        ' The transaction is started before the basic persist and committed through gettrn, so the
        ' order and its line are in the database before the screen opens it.
        cls.IniciarTrn()
        cls.PersistirOrdenBasica()
        cls.gettrn.Commit()
        Dim o = cls.Orden
        ' Builds a new instance with only the id on every call, so each assertion asks for the
        ' unit's location at that moment rather than reusing an earlier object.
        Dim lugar = Function() New producto_stk With {.id = ps.id}.v_deposito_id
        ' Assign: the unit picked in the list moves into the orders deposit.
        Dim frm = Pantalla(o)
        ElegirLinea(frm)
        ' Accepts the pick list with OK while the assign button is being clicked, which takes the
        ' offered unit.
        ConModal(Of modFunciones.FrmGrillaConBuscador)(Sub(f) f.btnAceptar.PerformClick(), DialogResult.OK, Sub() frm.btnAsignarStock.PerformClick())
        ' The order's product line now holds the unit's id.
        Assert.Equal(ps.id, CInt(EntidadBase.Escalar("SELECT producto_stk_id FROM orden_producto_stk WHERE orden_id = @p0", conn, Nothing, o.id)))
        Assert.Equal(depOT.id, lugar())
        ' Remove: back to the deposit it came from, the line free again.
        frm = Pantalla(o)
        ElegirLinea(frm)
        ' With a unit already on the line, the same button asks a question. Answering Yes takes
        ' the unit off.
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnAsignarStock.PerformClick())
        ' CInt would fail on DBNull, so this also checks that the column holds 0 rather than NULL
        ' after removal.
        Assert.Equal(0, CInt(EntidadBase.Escalar("SELECT producto_stk_id FROM orden_producto_stk WHERE orden_id = @p0", conn, Nothing, o.id)))
        Assert.Equal(dep.id, lugar())
        ' Blocked: a voided line whose unit stayed in the orders deposit is given back by the superuser item.
        frm = Pantalla(o)
        ElegirLinea(frm)
        ' Assigns the unit again so there is something to block in the next step.
        ConModal(Of modFunciones.FrmGrillaConBuscador)(Sub(f) f.btnAceptar.PerformClick(), DialogResult.OK, Sub() frm.btnAsignarStock.PerformClick())
        ' Voids the line straight in the database, leaving the unit in the orders deposit with no
        ' live line holding it.
        EntidadBase.Ejecutar("UPDATE orden_producto_stk SET anulado = NOW() WHERE orden_id = @p0", conn, Nothing, o.id)
        frm = Pantalla(o)
        ' Responder returns the messages seen while answering Yes. One of them must report the
        ' count released.
        Dim vistos = Dialogos.Responder(DialogResult.Yes, Sub() frm.btnLiberarStockBloqueado.PerformClick())
        Assert.Equal(dep.id, lugar())
        Assert.Contains(vistos, Function(v) v.Contains("Se liberaron 1"))
        ' The eight moves (two for each step) belong to the order's current state line.
        Dim linea = CInt(EntidadBase.Escalar("SELECT MAX(id) FROM orden_linea WHERE orden_id = @p0", conn, Nothing, o.id))
        ' Four steps (assign, remove, assign again, release) at two moves each give 8 moves for
        ' this unit on that line.
        Assert.Equal(8, CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM movimiento WHERE producto_stk_id = @p0 AND orden_linea_id = @p1", conn, Nothing, ps.id, linea)))
        frm.Close()
    End Sub

    ''' <summary>
    ''' Answers each modal that opens during the action: FrmIngresar takes the next value given, DlgPromocion
    ''' the promotion given, a list its first row; any other closes with Yes. Returns the captions seen.
    ''' </summary>
    Private Shared Function Contestar(accion As Action, promo As promocion_linea, ParamArray valores As String()) As List(Of String)
        ' Same behaviour with no custom handler, so every form of the program that is not named in
        ' the chain is closed with Yes.
        Return Contestar(accion, Nothing, promo, valores)
    End Function

    ''' <summary>As above; a form of our own not listed there is handed to manejar (after the tick), which closes it.</summary>
    Private Shared Function Contestar(accion As Action, manejar As Action(Of Form), promo As promocion_linea, ParamArray valores As String()) As List(Of String)
        ' i is shared by every modal answered in this call. The first FrmIngresar gets valores(0),
        ' the next valores(1), and so on. Once the values run out, a later FrmIngresar falls
        ' through to the manejar or Yes branches.
        Dim vistos As New List(Of String), i = 0
        ' Snapshot of the forms open before the action, so only modals opened by it are answered.
        ' Each answered form is added too, so a later tick never handles it twice.
        Dim previos = Application.OpenForms.Cast(Of Form).ToList
        ' A Windows Forms timer, since it raises Tick. Its ticks are dispatched on the UI thread
        ' by the message loop of whichever modal the action is blocked in. The handler checks the
        ' open forms every 50 ms.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f In Application.OpenForms.Cast(Of Form).ToList
                                    ' Only visible modal forms are handled, so the calling screen
                                    ' and any hidden or modeless form are ignored.
                                    If previos.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                                    previos.Add(f)
                                    vistos.Add(f.Text)
                                    Dim frm = f
                                    If TypeOf f Is modFunciones.FrmIngresar AndAlso i < valores.Length Then
                                        CType(f, modFunciones.FrmIngresar).txtValor.Text = valores(i)
                                        i += 1
                                        ' The click is posted to the form with BeginInvoke, so it
                                        ' runs after this Tick handler returns.
                                        f.BeginInvoke(Sub() CType(frm, modFunciones.FrmIngresar).btnAceptar.PerformClick())
                                    ElseIf TypeOf f Is modVentas.DlgPromocion Then
                                        Dim d = CType(f, modVentas.DlgPromocion)
                                        ' promo must not be Nothing when a promotion dialog opens,
                                        ' and it must be among the listed lines, or First throws.
                                        d.lstPromociones.SelectedItem = d.lstPromociones.Items.Cast(Of promocion_linea).First(Function(x) x.id = promo.id)
                                        d.btnAceptar.PerformClick()
                                    ElseIf TypeOf f Is modFunciones.FrmGrillaConBuscador Then
                                        ' The list is accepted with its current row, which is the
                                        ' first one, as the summary states.
                                        CType(f, modFunciones.FrmGrillaConBuscador).btnAceptar.PerformClick()
                                    ElseIf TypeOf f Is modStock.DlgProductoExistencias Then
                                        f.BeginInvoke(Sub() CType(frm, modStock.DlgProductoExistencias).btnAceptar.PerformClick())
                                    ElseIf manejar IsNot Nothing AndAlso f.GetType.Namespace <> "System.Windows.Forms" Then
                                        f.BeginInvoke(Sub() manejar(frm))
                                    Else
                                        ' Any other form, such as a confirmation, is answered with
                                        ' Yes.
                                        f.DialogResult = DialogResult.Yes
                                        f.Close()
                                    End If
                                Next
                            End Sub
        ' Started before the action, because the action blocks inside ShowDialog until its modals
        ' are closed by the ticks.
        tm.Start()
        Try
            accion()
        Finally
            ' Stopped and disposed in Finally, so a failing action cannot leave the timer
            ' answering forms in a later test.
            tm.Stop()
            tm.Dispose()
        End Try
        ' Captions are collected in the order the forms were seen. The tests join them into their
        ' assertion messages.
        Return vistos
    End Function

    ''' <summary>
    ''' Creates a promotion header of the given type and one percentage line. A negative descuento
    ''' such as -10 is what the vehicle test uses as a surcharge. The line is returned because the
    ''' promotion dialog lists promocion_linea items.
    ''' </summary>
    Private Function Promo(tipo As String, descuento As Decimal) As promocion_linea
        Dim pr As New promocion With {.descripcion = "Promo " & Id6(), .tipo = tipo}
        pr.Insert(conn, Nothing)
        Dim pl As New promocion_linea With {.promocion_id = pr.id, .descripcion = pr.descripcion, .tipo = "PORCENTAJE", .descuento = descuento}
        pl.Insert(conn, Nothing)
        Return pl
    End Function

    ''' <summary>A quantity product (its flags in marca) with 5 units in the deposit.</summary>
    Private Function ProductoConCinco(dep As deposito, Optional marca As String = "") As producto
        ' es_producto_stk is left unset, so this is a quantity product priced at 100. marca
        ' carries flags such as "PRECIO MODIFICABLE" or "DESCRIPCION MODIFICABLE".
        Dim p As New producto With {.descripcion = "Aceite " & Id6(), .cod_bar = "Q" & Id6(), .precio = 100, .MarKa = marca}
        p.Insert(conn, Nothing)
        ' Five units in dep. Each test checks the remainder there after the order takes its share,
        ' for example 5 - 3 = 2.
        Call New producto_cantidad With {.producto_id = p.id, .deposito_id = dep.id, .cantidad = 5}.Insert(conn, Nothing)
        Return p
    End Function

    ''' <summary>Makes the grid row of the line (job or product) the current one.</summary>
    Private Shared Sub Fila(dgv As DataGridView, trabajoId As Integer, productoId As Integer)
        ' A job row is matched by trabajo_precio_id and a product row by its product id. Passing 0
        ' turns that test off. First throws if no row matches. The first visible cell is chosen
        ' because a grid only accepts a visible cell as CurrentCell.
        dgv.CurrentCell = dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) (trabajoId > 0 AndAlso CType(r.DataBoundItem, orden_linea_vista).OrdenTrabajo.trabajo_precio_id = trabajoId) OrElse
                                                                     (productoId > 0 AndAlso CType(r.DataBoundItem, orden_linea_vista).OrdenProducto.vProducto.id = productoId)).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
    End Sub

    ''' <summary>A client whose orders may take new lines and prices (CLIENTE.PERMITE MODIFICAR ORDEN = SI).</summary>
    Private Function ClienteModificable() As cliente
        Dim cli = NuevoCliente()
        ' Fetches the "CLIENTE.PERMITE MODIFICAR ORDEN" characteristic with value "SI", which is
        ' then linked to the new client.
        Dim car = caracteristica.getCaracteristica("CLIENTE.PERMITE MODIFICAR ORDEN", "SI", True)
        ' The link row ties the characteristic to this client only, so other clients keep their
        ' default.
        Call New entidad_caracteristica With {.entidad_id = cli.id, .caracteristica_id = car.id}.Insert(conn, Nothing)
        Return cli
    End Function

    Private Shared Sub Tecla(frm As Form, handler As String, txt As TextBox, texto As String)
        ' Sets the text first, because the handler reads the box when Enter arrives.
        txt.Text = texto
        ' Calls the form's private KeyDown handler by reflection with an Enter key, as pressing
        ' Enter in the box would. The handler must be a non-public instance method taking (sender,
        ' KeyEventArgs). A wrong name makes GetMethod return Nothing, and Invoke then fails.
        frm.GetType.GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {txt, New KeyEventArgs(Keys.Enter)})
    End Sub

    <Fact>
    Public Sub Orden_de_vehiculo_acciones_de_linea_se_guardan()
        Dim cli = ClienteModificable()
        Dim v = NuevoVehiculo(cli)
        Dim t1 = NuevoTrabajo(), t2 = NuevoTrabajo(), t3 = NuevoTrabajo()
        EntidadBase.Ejecutar("UPDATE trabajo_precio SET marca = 'PRECIO MODIFICABLE' WHERE id = @p0", conn, Nothing, t1.id)
        Dim dto = Promo("NORMAL", 10), rec = Promo("NORMAL", -10)
        Dim dep As deposito = Nothing, depOT As deposito = Nothing
        Dim pStk As New producto With {.descripcion = "Batería", .cod_bar = "P" & Id6(), .es_producto_stk = True, .precio = 500}
        pStk.Insert(conn, Nothing)
        Dim pCant As New producto With {.descripcion = "Aceite " & Id6(), .cod_bar = "Q" & Id6(), .precio = 100}
        pCant.Insert(conn, Nothing)
        Dim frm As New FrmOrdenVehiculo(cli, v)
        frm.Show()
        ' The three jobs are added by their numbers through the Enter handler, one line each.
        For Each t In {t1, t2, t3}
            Tecla(frm, "txtTrabajo_KeyDown", frm.txtTrabajo, t.nro_trabajo)
        Next
        Tecla(frm, "txtProducto_KeyDown", frm.txtProducto, pStk.cod_bar)
        Dim ps = UnidadEnDeposito(dep, depOT, pStk)
        Call New producto_cantidad With {.producto_id = pCant.id, .deposito_id = dep.id, .cantidad = 5}.Insert(conn, Nothing)
        frm.txtProducto.Text = pCant.descripcion
        ' Searching by description opens a quantity prompt, answered with 3.
        Contestar(Sub() frm.btnBuscarProductoStk.PerformClick(), Nothing, "3")
        Fila(frm.dgvLineas, t1.id, 0)
        Contestar(Sub() frm.btnModificarPrecio.PerformClick(), Nothing, "1200")
        Fila(frm.dgvLineas, t2.id, 0)
        Contestar(Sub() frm.btnDescuento.PerformClick(), dto)
        Fila(frm.dgvLineas, t3.id, 0)
        ' Voids t3, answering the reason prompt with "No lo quiso", which is read back from the
        ' job's extra data.
        Contestar(Sub() frm.btnAnularTrabajo.PerformClick(), Nothing, "No lo quiso")
        Fila(frm.dgvLineas, 0, pStk.id)
        Contestar(Sub() frm.btnProductoStk.PerformClick(), Nothing)
        Fila(frm.dgvLineas, 0, pCant.id)
        ' Changing the quantity with "1" leaves 2 on the line (3 - 1), matching the asserted
        ' cantidad.
        Contestar(Sub() frm.btnModificarCantidad.PerformClick(), Nothing, "1")
        Fila(frm.dgvLineas, 0, pCant.id)
        ' The -10% line applied to the 2 units at 100 gives 2 × 100 × -10% = -20, the asserted
        ' bonificacion. Because "2" covers the whole line, it stays a single row.
        Contestar(Sub() frm.btnRecargo.PerformClick(), rec, "2")
        Dim vistos = Contestar(Sub() frm.btnAceptar.PerformClick(), Nothing)
        ' After Aceptar the form's Tag holds the saved order. If Tag is Nothing, the captions seen
        ' explain why.
        Dim o = CType(frm.Tag, orden)
        Assert.True(o IsNot Nothing, String.Join(" / ", vistos))
        Dim ots = EntidadBase.FillList(Of orden_trabajo)("SELECT * FROM orden_trabajo WHERE orden_id = @p0", conn, Nothing, o.id)
        Assert.Equal(1200D, ots.Single(Function(x) x.trabajo_precio_id = t1.id).precio_pactado)
        Assert.Equal(100D, ots.Single(Function(x) x.trabajo_precio_id = t2.id).bonificacion_cliente)
        Assert.True(ots.Single(Function(x) x.trabajo_precio_id = t3.id).vAnulado)
        Assert.Equal("No lo quiso", ots.Single(Function(x) x.trabajo_precio_id = t3.id).getAdicional("anulado_motivo"))
        Dim ops = EntidadBase.FillList(Of orden_producto_stk)("SELECT * FROM orden_producto_stk WHERE orden_id = @p0", conn, Nothing, o.id)
        Assert.Equal(ps.id, ops.Single(Function(x) x.producto_id = pStk.id).producto_stk_id)
        ' Assigning the unit moved it into the orders deposit.
        Assert.Equal(depOT.id, New producto_stk With {.id = ps.id}.v_deposito_id)
        Dim q = ops.Single(Function(x) x.producto_id = pCant.id)
        Assert.Equal(2D, q.cantidad)
        Assert.Equal(-20D, q.bonificacion)
        ' The order took 2 of the 5 units, so 3 remain in dep.
        Assert.Equal(3D, producto_cantidad.FillByProductoDeposito(pCant.id, dep.id, conn).cantidad)
        CerrarReportes()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Orden_de_vehiculo_anular_parte_de_la_linea_sin_motivo_la_deja_como_estaba()
        Dim cli = ClienteModificable()
        Dim dep As deposito = Nothing, depOT As deposito = Nothing
        UnidadEnDeposito(dep, depOT)
        Dim pCant = ProductoConCinco(dep)
        Dim frm As New FrmOrdenVehiculo(cli, NuevoVehiculo(cli))
        frm.Show()
        frm.txtProducto.Text = pCant.descripcion
        ' The line starts with 3 units, leaving 5 - 3 = 2 in the deposit.
        Contestar(Sub() frm.btnBuscarProductoStk.PerformClick(), Nothing, "3")
        Fila(frm.dgvLineas, 0, pCant.id)
        ' 1 of the 3 is to be voided, and the reason prompt is cancelled.
        Contestar(Sub() frm.btnAnularTrabajo.PerformClick(), Sub(f) f.Close(), Nothing, "1")
        Dim vistos = Contestar(Sub() frm.btnAceptar.PerformClick(), Nothing)
        Assert.True(frm.Tag IsNot Nothing, String.Join(" / ", vistos))
        Dim ops = EntidadBase.FillList(Of orden_producto_stk)("SELECT * FROM orden_producto_stk WHERE orden_id = @p0", conn, Nothing, CType(frm.Tag, orden).id)
        ' A single row of 3, not voided, shows the line was neither split nor voided.
        Assert.Equal({"3:False"}, ops.Select(Function(x) CInt(x.cantidad) & ":" & x.vAnulado))
        Assert.Equal(2D, producto_cantidad.FillByProductoDeposito(pCant.id, dep.id, conn).cantidad)
        CerrarReportes()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Orden_de_vehiculo_descuento_en_parte_de_la_linea_toma_del_deposito_solo_lo_que_lleva()
        Dim cli = ClienteModificable()
        Dim dep As deposito = Nothing, depOT As deposito = Nothing
        UnidadEnDeposito(dep, depOT)
        Dim pCant = ProductoConCinco(dep)
        Dim frm As New FrmOrdenVehiculo(cli, NuevoVehiculo(cli))
        frm.Show()
        frm.txtProducto.Text = pCant.descripcion
        Contestar(Sub() frm.btnBuscarProductoStk.PerformClick(), Nothing, "3")
        Fila(frm.dgvLineas, 0, pCant.id)
        ' The discount covers only 1 of the 3 units, so the line is split.
        Contestar(Sub() frm.btnDescuento.PerformClick(), Promo("NORMAL", 10), "1")
        Dim vistos = Contestar(Sub() frm.btnAceptar.PerformClick(), Nothing)
        Assert.True(frm.Tag IsNot Nothing, String.Join(" / ", vistos))
        Dim ops = EntidadBase.FillList(Of orden_producto_stk)("SELECT * FROM orden_producto_stk WHERE orden_id = @p0 ORDER BY cantidad", conn, Nothing, CType(frm.Tag, orden).id)
        ' Rows ordered by cantidad: 1 unit with 10% of 100 = 10, and 2 units with none. The
        ' deposit still gives only the 3 units the order carries.
        Assert.Equal({"1:10", "2:0"}, ops.Select(Function(x) CInt(x.cantidad) & ":" & CInt(x.bonificacion)))
        Assert.Equal(2D, producto_cantidad.FillByProductoDeposito(pCant.id, dep.id, conn).cantidad)
        CerrarReportes()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Orden_de_vehiculo_descripcion_en_parte_de_la_linea_de_un_producto_modificable()
        Dim cli = ClienteModificable()
        Dim dep As deposito = Nothing, depOT As deposito = Nothing
        UnidadEnDeposito(dep, depOT)
        ' "DESCRIPCION MODIFICABLE" lets part of the line take its own description.
        Dim pCant = ProductoConCinco(dep, "DESCRIPCION MODIFICABLE")
        Dim frm As New FrmOrdenVehiculo(cli, NuevoVehiculo(cli))
        frm.Show()
        frm.txtProducto.Text = pCant.descripcion
        Contestar(Sub() frm.btnBuscarProductoStk.PerformClick(), Nothing, "3")
        Fila(frm.dgvLineas, 0, pCant.id)
        ' The price prompt offers the product and its price; accepting it as offered keeps the price.
        Dim ofrecido As String = Nothing, precio As Decimal = -1
        ' No values are given, so the price prompt reaches this handler. It records the offered
        ' text and value, then accepts them unchanged.
        Contestar(Sub() frm.btnModificarPrecio.PerformClick(), Sub(f)
                                                                     ofrecido = CType(f, modFunciones.FrmIngresar).lblMensaje.Text
                                                                     precio = CDec(CType(f, modFunciones.FrmIngresar).txtValor.Text)
                                                                     CType(f, modFunciones.FrmIngresar).btnAceptar.PerformClick()
                                                                 End Sub, Nothing)
        Assert.Equal(pCant.descripcion, ofrecido)
        Assert.Equal(100D, precio)
        Fila(frm.dgvLineas, 0, pCant.id)
        ' "Aceite sintético" answers the description prompt and "1" the quantity it applies to.
        Contestar(Sub() frm.btnModificarDescripcion.PerformClick(), Nothing, "Aceite sintético", "1")
        Dim vistos = Contestar(Sub() frm.btnAceptar.PerformClick(), Nothing)
        Assert.True(frm.Tag IsNot Nothing, String.Join(" / ", vistos))
        Dim ops = EntidadBase.FillList(Of orden_producto_stk)("SELECT * FROM orden_producto_stk WHERE orden_id = @p0 ORDER BY cantidad", conn, Nothing, CType(frm.Tag, orden).id)
        ' Rows by cantidad: the single unit carries the new description, and the other 2 keep an
        ' empty one.
        Assert.Equal({"1:Aceite sintético", "2:"}, ops.Select(Function(x) CInt(x.cantidad) & ":" & x.descripcion))
        ' Both parts keep the price of 100 accepted earlier.
        Assert.Equal({100D, 100D}, ops.Select(Function(x) x.precio_pactado))
        Assert.Equal(2D, producto_cantidad.FillByProductoDeposito(pCant.id, dep.id, conn).cantidad)
        CerrarReportes()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Modificar_orden_de_vehiculo_con_vuelta_al_auto_e_imagen_guarda_e_imprime()
        Dim o = NuevaOrden()
        ' A 4×4 PNG in the temp folder, with a unique name, is what the image form imports.
        Dim png = IO.Path.Combine(IO.Path.GetTempPath(), "ot_" & Id6() & ".png")
        Using b As New Bitmap(4, 4)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        Dim frm = Pantalla(o)
        ' The modify button opens the vehicle form as a modal, which reaches this handler. Its
        ' buttons open the vehicle state and image forms, which the same timer also hands here, so
        ' each branch handles one of them.
        Dim manejar As Action(Of Form) = Sub(f)
                                             If TypeOf f Is FrmOrdenVehiculo Then
                                                 Dim fo = CType(f, FrmOrdenVehiculo)
                                                 fo.txtObservaciones.Text = "Cambio de aceite"
                                                 fo.btnVueltaAuto.PerformClick()
                                                 fo.btnImportarFoto.PerformClick()
                                                 fo.btnAceptar.PerformClick()
                                             ElseIf TypeOf f Is FrmVehiculoEstado Then
                                                 ' The kilometre value typed here is read back as
                                                 ' MAX(km_actual) for the vehicle.
                                                 CType(f, FrmVehiculoEstado).txtkmActual.Text = "42000"
                                                 CType(f, FrmVehiculoEstado).btnAceptar.PerformClick()
                                             ElseIf TypeOf f Is modImagenes.FrmImagenesOrden Then
                                                 CType(f, modImagenes.FrmImagenesOrden).AgregarArchivos({png})
                                                 f.Close()
                                             Else
                                                 f.DialogResult = DialogResult.Yes
                                                 f.Close()
                                             End If
                                         End Sub
        ' No values are needed, because every prompt of this flow is answered by manejar or closed
        ' with Yes.
        Contestar(Sub() frm.btnModificar.PerformClick(), manejar, Nothing)
        Assert.Equal("Cambio de aceite", CStr(EntidadBase.Escalar("SELECT observaciones FROM orden WHERE id = @p0", conn, Nothing, o.id)))
        Assert.Equal(1, CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM foto WHERE orden_id = @p0", conn, Nothing, o.id)))
        Assert.Equal(42000D, CDec(EntidadBase.Escalar("SELECT MAX(km_actual) FROM vehiculo_estado WHERE vehiculo_id = @p0", conn, Nothing, o.vehiculo_id)))
        ' The last report window opened must show the order's number in the first row of its data.
        Dim rep = Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).Last
        Assert.Equal(o.nro_orden, CType(rep.ReportViewer1.Report.DataSource, DataTable).Rows(0)("nro_orden"))
        CerrarReportes()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Modificar_orden_de_equipo_orden_de_lineas_promociones_anular_e_imagen()
        Dim t1 = NuevoTrabajo(), t2 = NuevoTrabajo(), t3 = NuevoTrabajo()
        EntidadBase.Ejecutar("UPDATE trabajo_precio SET marca = 'PRECIO MODIFICABLE' WHERE id = @p0", conn, Nothing, t1.id)
        Dim o = OrdenDeEquipo(ClienteModificable(), t1, t2, t3)
        Dim dto = Promo("NORMAL", 10), global5 = Promo("NORMAL", 5)
        Dim png = IO.Path.Combine(IO.Path.GetTempPath(), "ot_" & Id6() & ".png")
        Using b As New Bitmap(4, 4)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        ' The form edits a clone of the order read back from the database.
        Dim frm As New FrmOrdenEquipo(o.Clone, True)
        frm.Show()
        Fila(frm.dgvLineas, t2.id, 0)
        frm.btnArriba.PerformClick()
        Fila(frm.dgvLineas, t1.id, 0)
        Contestar(Sub() frm.btnModificarPrecio.PerformClick(), Nothing, "900")
        Fila(frm.dgvLineas, t2.id, 0)
        Contestar(Sub() frm.btnDescuento.PerformClick(), dto)
        Fila(frm.dgvLineas, t3.id, 0)
        Contestar(Sub() frm.btnAnularTrabajo.PerformClick(), Nothing, "Repetido")
        ' The order-wide 5% discount is saved as a line with trabajo_precio_id 0.
        Contestar(Sub() frm.btnAgregarDescuentos.PerformClick(), global5)
        Contestar(Sub() frm.btnImportarFoto.PerformClick(), Sub(f)
                                                                  CType(f, modImagenes.FrmImagenesOrden).AgregarArchivos({png})
                                                                  f.Close()
                                                              End Sub, Nothing)
        Dim vistos = Contestar(Sub() frm.btnAceptar.PerformClick(), Nothing)
        Assert.True(frm.Tag IsNot Nothing, String.Join(" / ", vistos))
        Dim ots = EntidadBase.FillList(Of orden_trabajo)("SELECT * FROM orden_trabajo WHERE orden_id = @p0", conn, Nothing, o.id)
        Dim uno = Function(t As trabajo_precio) ots.Single(Function(x) x.trabajo_precio_id = t.id)
        Assert.True(uno(t2).vOrdenAdic < uno(t1).vOrdenAdic)
        Assert.Equal(900D, uno(t1).precio_pactado)
        Assert.Equal(100D, uno(t2).bonificacion_cliente)
        Assert.Equal("Repetido", uno(t3).getAdicional("anulado_motivo"))
        ' Round((900 + 900) × 5 / 100, 2) = 90 is the expected bonificacion of that line.
        Assert.Equal(Math.Round((900D + 900D) * 5 / 100, 2), ots.Single(Function(x) x.trabajo_precio_id = 0).bonificacion_cliente)
        Assert.Equal(1, CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM foto WHERE orden_id = @p0", conn, Nothing, o.id)))
        Dim rep = Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).Last
        Assert.Equal(o.nro_orden, CType(rep.ReportViewer1.Report.DataSource, DataTable).Rows(0)("nro_orden"))
        CerrarReportes()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Orden_de_equipo_anular_parte_de_la_linea_sin_motivo_la_deja_como_estaba()
        ' Same partial-void case as the vehicle form, on an equipment order that already has one
        ' job line.
        Dim o = OrdenDeEquipo(ClienteModificable(), NuevoTrabajo())
        Dim dep As deposito = Nothing, depOT As deposito = Nothing
        UnidadEnDeposito(dep, depOT)
        Dim pCant = ProductoConCinco(dep)
        Dim frm As New FrmOrdenEquipo(o.Clone, True)
        frm.Show()
        frm.txtProducto.Text = pCant.descripcion
        Contestar(Sub() frm.btnBuscarProductoStk.PerformClick(), Nothing, "3")
        Fila(frm.dgvLineas, 0, pCant.id)
        ' 1 of the 3 is to be voided, and the reason prompt is cancelled.
        Contestar(Sub() frm.btnAnularTrabajo.PerformClick(), Sub(f) f.Close(), Nothing, "1")
        Dim vistos = Contestar(Sub() frm.btnAceptar.PerformClick(), Nothing)
        Assert.True(frm.Tag IsNot Nothing, String.Join(" / ", vistos))
        ' Filtered by product because the order also holds the job line.
        Dim ops = EntidadBase.FillList(Of orden_producto_stk)("SELECT * FROM orden_producto_stk WHERE orden_id = @p0 AND producto_id = @p1", conn, Nothing, o.id, pCant.id)
        Assert.Equal({"3:False"}, ops.Select(Function(x) CInt(x.cantidad) & ":" & x.vAnulado))
        Assert.Equal(2D, producto_cantidad.FillByProductoDeposito(pCant.id, dep.id, conn).cantidad)
        CerrarReportes()
        frm.Close()
    End Sub

    ''' <summary>An equipment order of the client with the jobs, saved, read back as the orders screen reads it.</summary>
    Private Function OrdenDeEquipo(cli As cliente, ParamArray trabajos As trabajo_precio()) As orden
        ' The equipment is linked to the client through cliente_equipo before the order uses it.
        Dim eq As New equipo With {.codigo = "EQ" & Id6()}
        eq.Insert(conn, Nothing)
        Call New cliente_equipo With {.cliente_id = cli.id, .equipo_id = eq.id}.Insert(conn, Nothing)
        Dim cls As New ClsServicios
        With cls.Orden
            .Cliente = cli
            .Equipo = eq
            .equipo_id = eq.id
            .nro_orden = "0001-" & .ReturnLastNro(.sucursal_id).ToString("00000000")
        End With
        For Each t In trabajos
            cls.AgregarLinea(t, Nothing, Nothing, 0, Nothing, Nothing, 0)
        Next
        cls.IniciarTrn()
        cls.PersistirOrdenBasica()
        cls.gettrn.Commit()
        Dim o As New orden
        ' The order is reloaded by id so the form gets what the orders screen would read, not the
        ' in-memory ClsServicios object.
        o.FillByorden(cls.Orden.id, conn)
        Return o
    End Function

    <Fact>
    Public Sub Orden_de_equipo_productos_cantidad_descuento_y_stock()
        Dim o = OrdenDeEquipo(ClienteModificable(), NuevoTrabajo())
        Dim dto = Promo("NORMAL", 10)
        Dim dep As deposito = Nothing, depOT As deposito = Nothing
        Dim pStk As New producto With {.descripcion = "Compresor", .cod_bar = "P" & Id6(), .es_producto_stk = True, .precio = 500}
        pStk.Insert(conn, Nothing)
        Dim pCant As New producto With {.descripcion = "Gas " & Id6(), .cod_bar = "Q" & Id6(), .precio = 100}
        pCant.Insert(conn, Nothing)
        Dim frm As New FrmOrdenEquipo(o.Clone, True)
        frm.Show()
        ' The stock product is added by bar code before its unit exists. UnidadEnDeposito then
        ' receives that already-inserted product.
        Tecla(frm, "txtProducto_KeyDown", frm.txtProducto, pStk.cod_bar)
        Dim ps = UnidadEnDeposito(dep, depOT, pStk)
        Call New producto_cantidad With {.producto_id = pCant.id, .deposito_id = dep.id, .cantidad = 5}.Insert(conn, Nothing)
        frm.txtProducto.Text = pCant.descripcion
        Contestar(Sub() frm.btnBuscarProductoStk.PerformClick(), Nothing, "3")
        Fila(frm.dgvLineas, 0, pStk.id)
        Contestar(Sub() frm.btnProductoStk.PerformClick(), Nothing)
        ' With decimal quantities, Quitar takes 0,5 of the 3 (find 15) and Modificar cantidad another 0,5.
        Ajustar("PRODUCTO CANTIDAD CON DECIMALES", "SI")
        Try
            Fila(frm.dgvLineas, 0, pCant.id)
            Contestar(Sub() frm.btnQuitar.PerformClick(), Nothing, "0,5")
            Fila(frm.dgvLineas, 0, pCant.id)
            ' 3 - 0,5 leaves 2,5 on the grid row.
            Assert.Equal(2.5D, CDec(frm.dgvLineas.CurrentRow.Cells(frm.colCantidad.Index).Value))
            ' Another 0,5 off leaves 2.
            Contestar(Sub() frm.btnModificarCantidad.PerformClick(), Nothing, "0,5")
        Finally
            Ajustar("PRODUCTO CANTIDAD CON DECIMALES", "NO")
        End Try
        Fila(frm.dgvLineas, 0, pCant.id)
        ' No quantity is given, and the discount ends up on the whole line: 10% of 2 × 100 = 20,
        ' the asserted bonificacion.
        Contestar(Sub() frm.btnDescuento.PerformClick(), dto)
        Dim vistos = Contestar(Sub() frm.btnAceptar.PerformClick(), Nothing)
        Assert.True(frm.Tag IsNot Nothing, String.Join(" / ", vistos))
        Dim ops = EntidadBase.FillList(Of orden_producto_stk)("SELECT * FROM orden_producto_stk WHERE orden_id = @p0", conn, Nothing, o.id)
        Assert.Equal(ps.id, ops.Single(Function(x) x.producto_id = pStk.id).producto_stk_id)
        Assert.Equal(depOT.id, New producto_stk With {.id = ps.id}.v_deposito_id)
        Dim q = ops.Single(Function(x) x.producto_id = pCant.id)
        Assert.Equal(2D, q.cantidad)
        Assert.Equal(20D, q.bonificacion)
        ' The order took 2 of the 5 units, leaving 3.
        Assert.Equal(3D, producto_cantidad.FillByProductoDeposito(pCant.id, dep.id, conn).cantidad)
        CerrarReportes()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Orden_de_equipo_precio_en_parte_de_la_linea_de_un_producto_modificable()
        Dim o = OrdenDeEquipo(ClienteModificable(), NuevoTrabajo())
        Dim dep As deposito = Nothing, depOT As deposito = Nothing
        UnidadEnDeposito(dep, depOT)
        ' "PRECIO MODIFICABLE" lets part of the line take its own price.
        Dim pCant = ProductoConCinco(dep, "PRECIO MODIFICABLE")
        Dim frm As New FrmOrdenEquipo(o.Clone, True)
        frm.Show()
        frm.txtProducto.Text = pCant.descripcion
        Contestar(Sub() frm.btnBuscarProductoStk.PerformClick(), Nothing, "3")
        Fila(frm.dgvLineas, 0, pCant.id)
        ' The price prompt offers the product and its price; accepting it (and the 3 units) as offered keeps the price.
        Dim ofrecido As String = Nothing, precio As Decimal = -1
        ' No values are given, so every FrmIngresar of this action reaches the handler. Only the
        ' "Precio Unitario" prompt is recorded, and each prompt, including the 3-unit quantity, is
        ' accepted as offered, so the line keeps one price.
        Contestar(Sub() frm.btnModificarPrecio.PerformClick(), Sub(f)
                                                                     If f.Text = "Precio Unitario" Then
                                                                         ofrecido = CType(f, modFunciones.FrmIngresar).lblMensaje.Text
                                                                         precio = CDec(CType(f, modFunciones.FrmIngresar).txtValor.Text)
                                                                     End If
                                                                     CType(f, modFunciones.FrmIngresar).btnAceptar.PerformClick()
                                                                 End Sub, Nothing)
        Assert.Equal(pCant.descripcion, ofrecido)
        Assert.Equal(100D, precio)
        Fila(frm.dgvLineas, 0, pCant.id)
        ' "150" answers the price and "1" the units it applies to, splitting the line.
        Contestar(Sub() frm.btnModificarPrecio.PerformClick(), Nothing, "150", "1")
        Dim vistos = Contestar(Sub() frm.btnAceptar.PerformClick(), Nothing)
        Assert.True(frm.Tag IsNot Nothing, String.Join(" / ", vistos))
        Dim ops = EntidadBase.FillList(Of orden_producto_stk)("SELECT * FROM orden_producto_stk WHERE orden_id = @p0 AND producto_id = @p1 ORDER BY cantidad", conn, Nothing, o.id, pCant.id)
        ' Rows by cantidad: 1 unit at 150 and 2 units at the original 100.
        Assert.Equal({"1:150", "2:100"}, ops.Select(Function(x) CInt(x.cantidad) & ":" & CInt(x.precio_pactado)))
        Assert.Equal(2D, producto_cantidad.FillByProductoDeposito(pCant.id, dep.id, conn).cantidad)
        CerrarReportes()
        frm.Close()
    End Sub

End Class
