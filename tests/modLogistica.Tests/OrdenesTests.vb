Imports modEntities
Imports modLogistica
Imports Xunit

''' <summary>
''' Placing the class in the xUnit collection named "db" keeps its tests from running in parallel
''' with other test classes in that collection. Every test here writes to the database and opens
''' forms.
''' </summary>
<Collection("db")>
Public Class OrdenesTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this is read once per test. Every insert,
    ''' query and update below goes through it with Nothing as the transaction.
    ''' </summary>
    Private ReadOnly conn As MySql.Data.MySqlClient.MySqlConnection = ClsVariablesSesion.Instancia.getConn

    ''' <summary>
    ''' The six GUID characters keep client names distinct between runs on the same database. This
    ''' matters because tests pick the client by typing this name into the client search dialog.
    ''' </summary>
    Private Function NuevoCliente() As cliente
        Dim c As New cliente With {.ApeyNom = "Cliente OT " & Guid.NewGuid.ToString("N").Substring(0, 6)}
        c.Insert(conn, Nothing)
        Return c
    End Function

    ''' <summary>
    ''' Every job gets the description "Alineación", which the invoicing test expects on its invoice
    ''' lines. The price defaults to 1000, so a 100 percent guarantee gives a bonus of 1000.
    ''' </summary>
    Private Function NuevoTrabajo(Optional precio As Decimal = 1000) As trabajo_precio
        Dim t As New trabajo_precio With {.nro_trabajo = "T" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper, .descripcion = "Alineación", .precio_vta = precio}
        t.Insert(conn, Nothing)
        Return t
    End Function

    ''' <summary>
    ''' Creates the vehicle with a random uppercase plate, then links it to the client through a
    ''' cliente_vehiculo row so the order screens can offer it for that client.
    ''' </summary>
    Private Function NuevoVehiculo(cli As cliente) As vehiculo
        Dim v As New vehiculo With {.chapa = "O" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper}
        v.Insert(conn, Nothing)
        ' Call is the VB form that lets a method run on a New expression used as a statement.
        Call New cliente_vehiculo With {.cliente_id = cli.id, .vehiculo_id = v.id}.Insert(conn, Nothing)
        Return v
    End Function

    ''' <summary>An order of a vehicle with a job, saved as the order screens save it.</summary>
    Private Function NuevaOrden(Optional trabajos As Integer = 1, Optional cli As cliente = Nothing) As orden
        ' Each call without a client makes a fresh one, so queries by cliente_id find only this
        ' order.
        If cli Is Nothing Then cli = NuevoCliente()
        Dim cls As New ClsServicios
        With cls.Orden
            .Cliente = cli
            .Vehiculo = NuevoVehiculo(cli)
            .vehiculo_id = .Vehiculo.id
            ' The number is "0001-" plus ReturnLastNro for the order's branch, padded to eight
            ' digits: a value of 42 gives "0001-00000042".
            .nro_orden = "0001-" & .ReturnLastNro(.sucursal_id).ToString("00000000")
        End With
        For i = 1 To trabajos
            ' Adds one line per requested job, each with its own newly inserted job. The remaining
            ' arguments are Nothing or 0.
            cls.AgregarLinea(NuevoTrabajo(), Nothing, Nothing, 0, Nothing, Nothing, 0)
        Next
        ' The transaction must be started before PersistirOrdenBasica and committed through gettrn
        ' afterwards. Without the commit, the screens reading through conn would not see the
        ' order.
        cls.IniciarTrn()
        cls.PersistirOrdenBasica()
        cls.gettrn.Commit()
        Return cls.Orden
    End Function

    ''' <summary>The orders screen as the menu opens it with no client picked: all the orders, on the order given.</summary>
    Private Function Pantalla(o As orden) As FrmAdmOrdenesTrabajoVenta
        Dim frm As FrmAdmOrdenesTrabajoVenta = Nothing
        ' The form is opened inside Dialogos.Responder with Cancel, around the Inicio.Abrir call.
        Dialogos.Responder(DialogResult.Cancel, Sub() frm = CType(Inicio.Abrir("FrmAdmOrdenesTrabajo"), FrmAdmOrdenesTrabajoVenta))
        frm.Show()
        ' Searching from yesterday to today covers an order created moments ago.
        frm.dtpDesde.Value = Date.Today.AddDays(-1)
        frm.dtpHasta.Value = Date.Today
        frm.btnBuscar.PerformClick()
        ' First throws if the search did not bring the order, so a missing order fails the test
        ' here.
        Dim fila = frm.dgvOTrabajo.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, orden).id = o.id)
        ' Selection is cleared, the current cell is moved to the order's number column, and its
        ' row is then marked selected, so the toolbar buttons act on this order.
        frm.dgvOTrabajo.ClearSelection()
        frm.dgvOTrabajo.CurrentCell = fila.Cells(frm.colOrdNro.Index)
        fila.Selected = True
        Return frm
    End Function

    Private Function Estado(o As orden) As String
        ' Takes the newest state line: the highest orden value, with ties going to the highest id.
        Return CStr(EntidadBase.Escalar("SELECT estado FROM orden_linea WHERE orden_id = @p0 ORDER BY orden DESC, id DESC LIMIT 1", conn, Nothing, o.id))
    End Function

    <Fact>
    Public Sub Menu_con_cliente_hace_una_orden_de_vehiculo_con_sus_lineas()
        ' The client, vehicle and job exist before the menu opens, so each dialog the flow raises
        ' can find them.
        Dim cli = NuevoCliente(), v = NuevoVehiculo(cli), t = NuevoTrabajo()
        ' One handler serves every form the flow raises, chosen by type. It picks the client by
        ' name, accepts the offered vehicle, enters the job code through the key handler and
        ' accepts, and records 42000 km on the vehicle state form. Other form types are left
        ' alone.
        Dim elegir = Sub(f As Form)
                         If TypeOf f Is modEntidad.DlgCliente Then
                             CType(f, modEntidad.DlgCliente).txtBuscar.Text = cli.ApeyNom
                             CType(f, modEntidad.DlgCliente).btnAceptar.PerformClick()
                         ElseIf TypeOf f Is FrmVehiculo Then
                             CType(f, FrmVehiculo).btnAceptarSel.PerformClick()
                         ElseIf TypeOf f Is FrmOrdenVehiculo Then
                             Tecla(f, "txtTrabajo_KeyDown", CType(f, FrmOrdenVehiculo).txtTrabajo, t.nro_trabajo)
                             CType(f, FrmOrdenVehiculo).btnAceptar.PerformClick()
                         ElseIf TypeOf f Is FrmVehiculoEstado Then
                             CType(f, FrmVehiculoEstado).txtkmActual.Text = "42000"
                             CType(f, FrmVehiculoEstado).btnAceptar.PerformClick()
                         End If
                     End Sub
        Dim frm As FrmAdmOrdenesTrabajoVenta = Nothing
        ' Opening the screen already goes through elegir, since that is where the client is
        ' picked.
        Contestar(Sub() frm = CType(Inicio.Abrir("FrmAdmOrdenesTrabajo"), FrmAdmOrdenesTrabajoVenta), elegir, Nothing)
        frm.Show()
        ' The texts Contestar returns are used only in the failure message below.
        Dim vistos = Contestar(Sub() frm.btnOTNueva.PerformClick(), elegir, Nothing)
        ' Filtering by the fresh client's id finds exactly the order this flow made.
        Dim o = EntidadBase.FillOne(Of orden)("SELECT * FROM orden WHERE cliente_id = @p0", conn, Nothing, cli.id)
        Assert.True(o IsNot Nothing, String.Join(" / ", vistos))
        Assert.Equal(v.id, o.vehiculo_id)
        ' Single fails unless the order saved exactly one job line.
        Assert.Equal(t.id, o.lst_OrdenTrabajo.Single.trabajo_precio_id)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Menu_busca_las_ordenes_ingresadas_con_sus_lineas()
        Dim o = NuevaOrden()
        Dim frm = Pantalla(o)
        ' The grid row's v_Estado must show INGRESADA for an order that has just been saved.
        Assert.Equal("INGRESADA", CType(frm.dgvOTrabajo.CurrentRow.DataBoundItem, orden).v_Estado)
        ' Only the order's single job appears in the lines grid.
        Assert.Equal(1, frm.dgvOTrabLinea.Rows.Count)
        frm.Close()
    End Sub
    ''' <summary>Runs the action; the first modal form of type T that opens is handed to manejar, every other modal is answered with the answer given (their texts are returned).</summary>
    Private Shared Function ConModal(Of T As Form)(manejar As Action(Of T), respuesta As DialogResult, accion As Action) As List(Of String)
        ' Forms already open before the action are recorded so that the timer never touches them.
        Dim previos = Application.OpenForms.Cast(Of Form).ToList, vistos As New List(Of String)
        Dim hecho = False
        ' This is a Windows Forms timer, so Tick runs on the UI thread. It fires while the action
        ' is blocked inside a modal's message loop, and that is how the test reaches a dialog the
        ' action is waiting on.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' ToList copies the collection because closing a form changes
                                ' Application.OpenForms during the loop.
                                For Each f In Application.OpenForms.Cast(Of Form).ToList
                                    ' Only new forms that are both visible and modal are handled.
                                    ' Owner screens and non-modal reports pass through untouched.
                                    If previos.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                                    If TypeOf f Is T AndAlso Not hecho Then
                                        ' The flag is set before manejar runs. A tick that fires
                                        ' in a nested loop that manejar starts therefore cannot
                                        ' hand a second form to manejar.
                                        hecho = True
                                        manejar(CType(f, T))
                                    Else
                                        ' Only answered forms add text to the list. The handled
                                        ' form adds none.
                                        vistos.Add(Dialogos.Texto(f))
                                        ' Setting DialogResult before Close is what the blocked
                                        ' ShowDialog call returns.
                                        f.DialogResult = respuesta
                                        f.Close()
                                    End If
                                Next
                            End Sub
        tm.Start()
        Try
            accion()
        Finally
            tm.Stop()
            tm.Dispose()
        End Try
        Return vistos
    End Function

    <Fact>
    Public Sub Nueva_orden_de_vehiculo_con_un_trabajo_se_guarda_ingresada()
        Dim cli = NuevoCliente()
        Dim v = NuevoVehiculo(cli)
        Dim t = NuevoTrabajo(1500)
        ' The form is built with the client and vehicle already chosen, so no search dialogs
        ' appear.
        Dim frm As New FrmOrdenVehiculo(cli, v)
        frm.Show()
        frm.txtTrabajo.Text = t.nro_trabajo
        ' The handler is private, so reflection calls it with an Enter key event, as if the code
        ' had been typed and Enter pressed.
        Dim enter = GetType(FrmOrdenVehiculo).GetMethod("txtTrabajo_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        enter.Invoke(frm, {frm.txtTrabajo, New KeyEventArgs(Keys.Enter)})
        ' Exactly one grid row shows that the code resolved to the job.
        Assert.Equal(1, frm.dgvLineas.Rows.Count)
        Dim vistos = Dialogos.Responder(DialogResult.Yes, Sub() frm.btnAceptar.PerformClick())
        ' The saved order is read from frm.Tag. If it is Nothing, the failure message lists the
        ' dialog texts that were answered.
        Dim o = CType(frm.Tag, orden)
        Assert.True(o IsNot Nothing, String.Join(" / ", vistos))
        Assert.True(o.id > 0)
        Assert.Equal("INGRESADA", Estado(o))
        ' precio_pactado must equal the job's 1500 sale price.
        Assert.Equal(1500D, CDec(EntidadBase.Escalar("SELECT precio_pactado FROM orden_trabajo WHERE orden_id = @p0", conn, Nothing, o.id)))
        ' Accepting can leave report windows open. They are closed here so later lookups by form
        ' type do not find them.
        CerrarReportes()
        frm.Close()
    End Sub

    ''' <summary>The order the form is editing (its ClsServicios).</summary>
    Private Shared Function OrdenDe(frm As Form) As orden
        ' The order is read from the form's private field "Cls" by reflection. If that field is
        ' renamed, GetField yields Nothing and the call throws.
        Return CType(frm.GetType.GetField("Cls", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), ClsServicios).Orden
    End Function

    ''' <summary>Picks the client in the client search the click opens.</summary>
    Private Shared Sub ElegirCliente(boton As Button, cli As cliente)
        ' Any other modal raised by the click is answered with Cancel.
        ConModal(Of modEntidad.DlgCliente)(Sub(d)
                                               d.txtBuscar.Text = cli.ApeyNom
                                               d.btnAceptar.PerformClick()
                                           End Sub, DialogResult.Cancel, Sub() boton.PerformClick())
    End Sub

    <Fact>
    Public Sub Nueva_orden_de_vehiculo_quitar_cliente_la_deja_sin_cliente()
        Dim cli = NuevoCliente()
        Dim frm As New FrmOrdenVehiculo()
        ' Showing the blank form runs inside Dialogos.Responder with Cancel.
        Dialogos.Responder(DialogResult.Cancel, Sub() frm.Show())
        ElegirCliente(frm.btnBuscarCliente, cli)
        ' Choosing a client must set cliente_id on the form's order before the button changes
        ' role.
        Assert.Equal(cli.id, OrdenDe(frm).cliente_id)
        ' The button now reads "Quitar cliente": it takes the client off.
        Dialogos.Responder(DialogResult.Cancel, Sub() frm.btnBuscarCliente.PerformClick())
        ' After removal, cliente_id falls back to 0, not Nothing.
        Assert.Equal(0, OrdenDe(frm).cliente_id)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Iniciar_indicar_mecanico_finalizar_y_supervisar_siguen_los_estados()
        Dim o = NuevaOrden()
        Dim frm = Pantalla(o)
        ' Cancelled while the confirmation is open: the recheck refuses the order, naming it once (find 2).
        Dim vistos = ConModal(Of modFunciones.FrmConfirmar)(Sub(f)
                                                                ' The order is annulled while the confirmation is
                                                                ' still open, so only a recheck after accepting can
                                                                ' notice it.
                                                                EntidadBase.Ejecutar("UPDATE orden SET anulado = 1 WHERE id = @p0", conn, Nothing, o.id)
                                                                f.AcceptButton.PerformClick()
                                                            End Sub, DialogResult.OK, Sub() frm.btnIniciarServicio.PerformClick())
        Assert.Equal(": Orden Nro " & o.nro_orden & ": está anulada.", vistos.Single)
        ' The annulment is undone, and the screen is reopened so it reloads the order as valid.
        EntidadBase.Ejecutar("UPDATE orden SET anulado = 0 WHERE id = @p0", conn, Nothing, o.id)
        frm.Close()
        frm = Pantalla(o)
        ' Starting the service is confirmed with Yes and must write an EN CURSO state line.
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnIniciarServicio.PerformClick())
        Assert.Equal("EN CURSO", Estado(o))
        ' The row is found by id again, and the current cell is moved back to it before the next
        ' action.
        frm.dgvOTrabajo.CurrentCell = frm.dgvOTrabajo.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, orden).id = o.id).Cells(frm.colOrdNro.Index)
        ConModal(Of FrmTrabajosUsuario)(Sub(f)
                                            ' User 1 is chosen by id from the combo's items. First
                                            ' throws if that user is not listed.
                                            f.cbxUsuario.SelectedItem = f.cbxUsuario.Items.Cast(Of usuario).First(Function(u) u.id = 1)
                                            ' btnTodos comes before btnAssign, so every job line
                                            ' is assigned to the chosen user.
                                            f.btnTodos.PerformClick()
                                            f.btnAsignar.PerformClick()
                                            f.btnAceptar.PerformClick()
                                        End Sub, DialogResult.Yes, Sub() frm.btnIndicarMecanico.PerformClick())
        Assert.Equal(1, CInt(EntidadBase.Escalar("SELECT usuario_id FROM orden_trabajo WHERE orden_id = @p0", conn, Nothing, o.id)))
        ' The assertions require that assigning a mechanic to the order's jobs leaves the order
        ' FINALIZADA.
        Assert.Equal("FINALIZADA", Estado(o))
        frm.dgvOTrabajo.CurrentCell = frm.dgvOTrabajo.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, orden).id = o.id).Cells(frm.colOrdNro.Index)
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnSupervisarServicio.PerformClick())
        Assert.Equal("SUPERVISADA", Estado(o))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Deshacer_estado_vuelve_al_anterior_y_anular_marca_la_orden()
        Dim o = NuevaOrden()
        Dim frm = Pantalla(o)
        ' Each action is followed by reopening the screen, so the next button reads the state just
        ' written.
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnIniciarServicio.PerformClick())
        frm = Pantalla(o)
        ' Undoing from EN CURSO must bring back INGRESADA, the state before it.
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnDeshacerEstado.PerformClick())
        Assert.Equal("INGRESADA", Estado(o))
        frm = Pantalla(o)
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnAnular.PerformClick())
        ' Annulling sets the anulado flag on the order row rather than adding a state line.
        Assert.True(CBool(EntidadBase.Escalar("SELECT anulado FROM orden WHERE id = @p0", conn, Nothing, o.id)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Servicio_agil_lleva_la_orden_a_supervisada()
        Dim o = NuevaOrden()
        Dim frm = Pantalla(o)
        Dim lt As New orden_trabajo
        ' A responsible user is written to the database before the screen is reopened, so the
        ' agile service finds the job already assigned.
        EntidadBase.Ejecutar("UPDATE orden_trabajo SET usuario_id = 1 WHERE orden_id = @p0", conn, Nothing, o.id)
        frm = Pantalla(o)
        ' Starting from INGRESADA, one click must reach SUPERVISADA.
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnOrdServicioAgil.PerformClick())
        Assert.Equal("SUPERVISADA", Estado(o))
        frm.Close()
    End Sub
    <Fact>
    Public Sub Nueva_orden_de_equipo_con_un_trabajo_se_guarda_con_su_equipo()
        Dim cli = NuevoCliente()
        ' The brand belongs to "EQUIPO", and a model of it is given to the equipment.
        Dim ma As New marca With {.descripcion = "MARCA OT", .pertenece = "EQUIPO"}
        ma.Insert(conn, Nothing)
        Dim mo As New modelo With {.nombre = "Split", .marca_id = ma.id}
        mo.Insert(conn, Nothing)
        Dim eq As New equipo With {.codigo = "EQ" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper, .modelo_id = mo.id}
        eq.Insert(conn, Nothing)
        ' The cliente_equipo link ties the equipment to the client, which lets the order form
        ' offer it for that client.
        Call New cliente_equipo With {.cliente_id = cli.id, .equipo_id = eq.id}.Insert(conn, Nothing)
        Dim t = NuevoTrabajo(800)
        Dim frm As New FrmOrdenEquipo(cli, True)
        frm.Show()
        frm.txtEquipo.Text = eq.codigo
        Dim tipo = GetType(FrmOrdenEquipo)
        ' Entering the equipment code is wrapped in Responder with Yes because it may raise a
        ' question. The job code below is entered without one.
        Dialogos.Responder(DialogResult.Yes, Sub() tipo.GetMethod("TxtEquipo_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {frm.txtEquipo, New KeyEventArgs(Keys.Enter)}))
        frm.txtTrabajo.Text = t.nro_trabajo
        tipo.GetMethod("txtTrabajo_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {frm.txtTrabajo, New KeyEventArgs(Keys.Enter)})
        Dim vistos = Dialogos.Responder(DialogResult.Yes, Sub() frm.btnAceptar.PerformClick())
        Dim o = CType(frm.Tag, orden)
        Assert.True(o IsNot Nothing, String.Join(" / ", vistos))
        ' equipo_id is read straight from the order row to check that the chosen equipment was
        ' stored.
        Assert.Equal(eq.id, CInt(EntidadBase.Escalar("SELECT equipo_id FROM orden WHERE id = @p0", conn, Nothing, o.id)))
        Assert.Equal("INGRESADA", Estado(o))
        CerrarReportes()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Nueva_orden_de_equipo_quitar_cliente_la_deja_sin_cliente_ni_sucursal()
        Dim cli = NuevoCliente()
        ' A branch for the client makes choosing that client also fill cliente_sucursal_id, which
        ' is checked below.
        Call New cliente_sucursal With {.cliente_id = cli.id, .nombre = "Casa"}.Insert(conn, Nothing)
        Dim frm As New FrmOrdenEquipo()
        Dialogos.Responder(DialogResult.Cancel, Sub() frm.Show())
        ElegirCliente(frm.btnBuscarCliente, cli)
        Assert.Equal(cli.id, OrdenDe(frm).cliente_id)
        Assert.NotEqual(0, OrdenDe(frm).cliente_sucursal_id)
        ' The button now reads "Quitar cliente": it takes the client and its branch off.
        Dialogos.Responder(DialogResult.Cancel, Sub() frm.btnBuscarCliente.PerformClick())
        Assert.Equal(0, OrdenDe(frm).cliente_id)
        ' Removing the client must reset the branch as well, leaving both at 0.
        Assert.Equal(0, OrdenDe(frm).cliente_sucursal_id)
        frm.Dispose()
    End Sub

    Private Shared Sub CerrarReportes()
        ' ToList copies the list because Close removes each form from OpenForms while the loop
        ' runs.
        For Each r In Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).ToList
            r.Close()
        Next
    End Sub
    ''' <summary>The order taken to the state given (state lines written as the screen writes them; jobs done by user 1).</summary>
    Private Function OrdenEn(estado As String, Optional cli As cliente = Nothing) As orden
        Dim o = NuevaOrden(1, cli)
        ' User 1 is made responsible for the jobs before any state is written.
        EntidadBase.Ejecutar("UPDATE orden_trabajo SET usuario_id = 1 WHERE orden_id = @p0", conn, Nothing, o.id)
        Dim cls As New ClsServicios
        cls.Orden = o
        ' Take keeps as many states as the target's position in the full list: "FINALIZADA" is at
        ' 2, so EN CURSO and FINALIZADA are written, and "INGRESADA" at 0 writes none. A name not
        ' in the list gives -1, and Take then yields nothing.
        For Each e In {"EN CURSO", "FINALIZADA", "SUPERVISADA"}.Take(Array.IndexOf({"INGRESADA", "EN CURSO", "FINALIZADA", "SUPERVISADA"}, estado))
            cls.PersistirLineaOrden(e)
        Next
        Return o
    End Function

    Private Sub ElegirLinea(frm As FrmAdmOrdenesTrabajoVenta)
        ' Moves the current cell to the first job line, which the line actions below act on.
        frm.dgvOTrabLinea.CurrentCell = frm.dgvOTrabLinea.Rows(0).Cells(frm.colCodigo.Index)
    End Sub

    <Fact>
    Public Sub Quitar_mecanico_deja_el_trabajo_sin_responsable()
        Dim o = OrdenEn("EN CURSO")
        Dim frm = Pantalla(o)
        ElegirLinea(frm)
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnQuitarMecanico.PerformClick())
        ' Removing the mechanic leaves usuario_id at 0 on the job.
        Assert.Equal(0, CInt(EntidadBase.Escalar("SELECT usuario_id FROM orden_trabajo WHERE orden_id = @p0", conn, Nothing, o.id)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Advertencia_se_agrega_y_se_finaliza()
        ' The random suffix keeps the description distinct, so the dialog item is found by id.
        Dim c As New caracteristica With {.tipo = "ADVERTENCIA ORDEN", .descripcion = "Falta repuesto " & Guid.NewGuid.ToString("N").Substring(0, 4)}
        c.Insert(conn, Nothing)
        ' The cached list is cleared, so the new characteristic is read again and appears in the
        ' dialog.
        ClsEnumerados.Instancia.lstCaracteristica = Nothing
        Dim o = OrdenEn("EN CURSO")
        Dim frm = Pantalla(o)
        ConModal(Of modEntidad.FrmCaracteristica)(Sub(f)
                                                      ' The item is found by id and then checked at its
                                                      ' index in the checked list.
                                                      f.clbCaracteristicas.SetItemChecked(f.clbCaracteristicas.Items.IndexOf(f.clbCaracteristicas.Items.Cast(Of caracteristica).First(Function(x) x.id = c.id)), True)
                                                      f.btnAceptar.PerformClick()
                                                  End Sub, DialogResult.OK, Sub() frm.btnOrdNuevaAdvertencia.PerformClick())
        Dim oc = EntidadBase.FillOne(Of orden_caracteristica)("SELECT * FROM orden_caracteristica WHERE orden_id = @p0 AND caracteristica_id = @p1", conn, Nothing, o.id, c.id)
        ' An open warning has fin equal to dbCOLUMNS.FechaVacia.
        Assert.Equal(dbCOLUMNS.FechaVacia, oc.fin)
        frm = Pantalla(o)
        ' The handlers belong to FrmAdmOrdenesTrabajo and are private, so they are fetched by
        ' reflection and invoked on the screen.
        Dim llamar = Function(n As String) GetType(FrmAdmOrdenesTrabajo).GetMethod(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The dropdown is filled only by its Opening handler, so that handler is called before the
        ' items are read.
        llamar("btnOrdAdvertencia_DropDownOpening").Invoke(frm, {frm.btnOrdAdvertencia, EventArgs.Empty})
        ' The new warning is taken as the last item.
        Dim item = frm.btnOrdAdvertencia.DropDownItems.Cast(Of ToolStripItem).Last
        Dialogos.Responder(DialogResult.OK, Sub() item.PerformClick())
        ' Finishing the warning must give fin a real date.
        Assert.NotEqual(dbCOLUMNS.FechaVacia, CDate(EntidadBase.Escalar("SELECT fin FROM orden_caracteristica WHERE id = @p0", conn, Nothing, oc.id)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Facturar_orden_supervisada_genera_la_factura_de_sus_trabajos()
        Dim o = OrdenEn("SUPERVISADA")
        Dim frm = Pantalla(o)
        Dim vistos = Dialogos.Responder(DialogResult.Yes, Sub() frm.btnOrdFactura.PerformClick())
        ' The dialog texts appear in the message if no invoice line was written.
        Assert.True(CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM factura_linea WHERE orden_id = @p0", conn, Nothing, o.id)) > 0, String.Join(" / ", vistos))
        ' Each line carries the description the order shows for its job, in the confirmation too.
        Assert.Equal({"Alineación"}, EntidadBase.LlenarTabla("SELECT descripcion FROM factura_linea WHERE orden_id = @p0", conn, Nothing, o.id).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).Distinct)
        ' The confirmation text must include "1 x Alineación: ".
        Assert.Contains(vistos, Function(v) v.Contains("1 x Alineación: "))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Factura_de_prueba_a_otro_cliente_queda_sin_conciliar_a_nombre_del_elegido()
        Dim o = OrdenEn("SUPERVISADA"), otro = NuevoCliente()
        Dim frm = Pantalla(o)
        Contestar(Sub() frm.btnOrdFacturaOtroCli_PruebaV.PerformClick(),
                  Sub(f)
                      If TypeOf f Is modEntidad.DlgCliente Then
                          CType(f, modEntidad.DlgCliente).txtBuscar.Text = otro.ApeyNom
                          CType(f, modEntidad.DlgCliente).btnAceptar.PerformClick()
                      Else
                          f.DialogResult = DialogResult.Yes
                      End If
                  End Sub, Nothing)
        ' The invoice is found through its lines' orden_id, because the invoice row has no direct
        ' link to the order.
        Dim fac = EntidadBase.FillOne(Of factura)("SELECT f.* FROM factura f JOIN factura_linea l ON l.factura_id = f.id WHERE l.orden_id = @p0", conn, Nothing, o.id)
        ' An invoice made this way must stay unreconciled.
        Assert.False(fac.conciliado)
        ' The client is converted to an entidad to compare its id with the invoice's entidad_id.
        Assert.Equal(CType(otro, entidad).id, fac.entidad_id)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Imprimir_muestra_las_lineas_de_la_orden_y_el_historial_sus_estados()
        Dim o = OrdenEn("EN CURSO")
        Dim frm = Pantalla(o)
        frm.btnImprimirOrden.PerformClick()
        ' The newest report form is the one the print click opened.
        Dim rep = Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).Last
        ' The report's first data row must carry the order number.
        Assert.Equal(o.nro_orden, CType(rep.ReportViewer1.Report.DataSource, DataTable).Rows(0)("nro_orden"))
        CerrarReportes()
        frm.btnOrdDialogos.PerformClick()
        Dim dlg = Application.OpenForms.OfType(Of modComunicacion.FrmDialogos).Last
        ' The history must list the EN CURSO state written by OrdenEn.
        Assert.Contains("EN CURSO", dlg.rtbDialogos.Text)
        dlg.Close()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Presupuesto_desde_la_orden_copia_sus_lineas()
        Dim o = OrdenEn("EN CURSO")
        Dim frm = Pantalla(o)
        ' The stock dialog is accepted, and any other modal is answered with OK.
        ConModal(Of modVentas.FrmFacturaExistencia)(Sub(f) f.btnAceptar.PerformClick(), DialogResult.OK, Sub() frm.btnGenerarPresupuesto.PerformClick())
        ' The quote is found by its observation text, which names the order's number.
        Dim p = EntidadBase.FillOne(Of presupuesto)("SELECT * FROM presupuesto WHERE observaciones = @p0", conn, Nothing, "Generado desde OT " & o.nro_orden)
        Assert.NotNull(p)
        ' One quote line must match the order's single job.
        Assert.Equal(1, p.lstPresupuestoLinea.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Garantia_bonifica_el_trabajo()
        ' The promotion is of type GARANTIA, and its line gives a 100 percent discount.
        Dim pr As New promocion With {.descripcion = "Garantía taller", .tipo = "GARANTIA"}
        pr.Insert(conn, Nothing)
        Dim pl As New promocion_linea With {.promocion_id = pr.id, .descripcion = "Garantía total " & Guid.NewGuid.ToString("N").Substring(0, 4), .tipo = "PORCENTAJE", .descuento = 100}
        pl.Insert(conn, Nothing)
        Dim o = OrdenEn("EN CURSO")
        Dim frm = Pantalla(o)
        ElegirLinea(frm)
        ' Invoking the Opening handler fills the guarantee dropdown. Each item's Tag carries its
        ' promotion line.
        GetType(FrmAdmOrdenesTrabajo).GetMethod("btnGarantias_DropDownOpening", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {frm.btnGarantias, EventArgs.Empty})
        Dim item = frm.btnGarantias.DropDownItems.Cast(Of ToolStripItem).First(Function(i) CType(i.Tag, promocion_linea).id = pl.id)
        Dialogos.Responder(DialogResult.OK, Sub() item.PerformClick())
        Dim ot = EntidadBase.FillOne(Of orden_trabajo)("SELECT * FROM orden_trabajo WHERE orden_id = @p0", conn, Nothing, o.id)
        Assert.Equal(pl.id, ot.promocion_linea_cliente_id)
        ' A 100 percent discount on the 1000 price gives a bonus of 1000, equal to the agreed
        ' price.
        Assert.Equal(ot.precio_pactado, ot.bonificacion_cliente)
        frm.Close()
    End Sub

    Private Sub Ajustar(nombre As String, valor As String)
        ' GetValor is called first with "prueba" as the third argument. The UPDATE below then sets
        ' the value by name, and changes no row if no parameter with that name exists at that
        ' point.
        parametro.GetValor(nombre, valor, "prueba")
        EntidadBase.Ejecutar("UPDATE parametro SET valor = @p0 WHERE nombre = @p1", conn, Nothing, valor, nombre)
    End Sub

    ''' <summary>A client that is its entity (the entity takes the client's id, one no entity has), with an e-mail and a phone for messages.</summary>
    Private Function ClienteConContacto() As cliente
        ' The contact e-mail is the one the mail test expects in the To header.
        Dim c = ClienteConEntidad("Cliente OT " & Guid.NewGuid.ToString("N").Substring(0, 6), "ot@example.com")
        ' The phone number is "154" plus the id padded to six digits: id 37 gives "154000037".
        ' mensajes_default marks it for messages.
        Call New telefono With {.entidad_id = c.id, .cod_area = "0351", .numero = "154" & c.id.ToString("000000"), .mensajes_default = True}.Insert(conn, Nothing)
        Return c
    End Function

    <Fact>
    Public Sub Enviar_por_mail_deja_el_mail_con_la_orden_en_la_carpeta()
        ' A unique temporary folder guarantees the single file found below was written by this
        ' test.
        Dim carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "ot-mail-" & Guid.NewGuid.ToString("N"))
        Ajustar("MAIL CARPETA ENVIO", carpeta)
        Dim cat As New salutacion_categoria With {.descripcion = "MAIL OT"}
        ' The category's TIPO is "ORDEN DE TRABAJO", and the template is valid from yesterday to
        ' tomorrow.
        cat.setAdicional("TIPO", "ORDEN DE TRABAJO")
        cat.Insert(conn, Nothing)
        Call New salutacion With {.empresa_id = 1, .usuario_id = 1, .salutacion_categoria_id = cat.id, .fecha_desde = Date.Today.AddDays(-1), .fecha_hasta = Date.Today.AddDays(1), .asunto = "Su orden", .texto = "Hola [CLIENTE]"}.Insert(conn, Nothing)
        ' The cached active templates are cleared, so the new one is read again.
        ClsEnumerados.Instancia.lstSalutacionPlantillaActiva = Nothing
        Dim cli = ClienteConContacto()
        Dim frm = Pantalla(OrdenEn("FINALIZADA", cli))
        ' The send-mail item must be present in the order's context menu.
        Assert.True(frm.cmsOTrabajo.Items.Contains(frm.btnEnviarMailOT))
        Dim vistos = Dialogos.Responder(DialogResult.Yes, Sub() frm.btnEnviarMailOT.PerformClick())
        Assert.True(IO.Directory.Exists(carpeta), String.Join(" / ", vistos))
        ' Single fails unless exactly one mail file was written.
        Dim eml = IO.File.ReadAllText(IO.Directory.GetFiles(carpeta).Single)
        Assert.Contains("To: " & cli.Entidad.email, eml)
        Assert.Contains("application/pdf", eml)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Reenviar_SMS_de_orden_supervisada_llega_al_cliente()
        ' The parameter is set back to NO in the Finally block even if the test fails.
        Ajustar("USA_SMS_ORDEN_SUPERVISADA", "SI")
        Try
            Dim o = OrdenEn("SUPERVISADA", ClienteConContacto())
            Dim frm = Pantalla(o)
            ' Enabled is computed in the menu's Opening handler, so that handler runs before
            ' Enabled is checked.
            GetType(FrmAdmOrdenesTrabajo).GetMethod("cmsOTrabajo_Opening", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {frm.cmsOTrabajo, New ComponentModel.CancelEventArgs})
            Assert.True(frm.btnEnviarMensajeSupervisado.Enabled)
            Dim vistos = Dialogos.Responder(DialogResult.Yes, Sub() frm.btnEnviarMensajeSupervisado.PerformClick())
            ' The answered texts must report "OT " plus the order number plus ": OK".
            Assert.Contains(vistos, Function(v) v.Contains("OT " & o.nro_orden & ": OK"))
            ' Exactly one ORDEN.SMS_ENVIADO characteristic must be recorded for the order.
            Assert.Equal(1, CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM orden_caracteristica oc JOIN caracteristica c ON c.id = oc.caracteristica_id WHERE oc.orden_id = @p0 AND c.tipo = 'ORDEN.SMS_ENVIADO'", conn, Nothing, o.id)))
            frm.Close()
        Finally
            Ajustar("USA_SMS_ORDEN_SUPERVISADA", "NO")
        End Try
    End Sub

    <Fact>
    Public Sub Regenerar_PDF_lo_sube_al_servicio_de_fotos()
        ' The parameter is set back to "0" in the Finally block.
        Ajustar("USA WEBSERVICE FOTOS", "1")
        Try
            Dim o = OrdenEn("EN CURSO")
            Dim frm = Pantalla(o)
            Dialogos.Responder(DialogResult.OK, Sub() frm.btnRegenerarArchivo.PerformClick())
            Dim f = EntidadBase.FillOne(Of foto)("SELECT * FROM foto WHERE orden_id = @p0", conn, Nothing, o.id)
            ' The uploaded file is named "OT " plus the order number plus ".pdf".
            Assert.Equal($"OT {o.nro_orden}.pdf", f.vAdicNombreArchivo)
            modWebServices.ClsFoto.GetWsFotosReales(New List(Of foto) From {f}, False)
            ' The first four bytes of a PDF file are the ASCII text "%PDF".
            Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(f.fotoReal, 0, 4))
            frm.Close()
        Finally
            Ajustar("USA WEBSERVICE FOTOS", "0")
        End Try
    End Sub

    <Fact>
    Public Sub Ver_vuelta_al_auto_muestra_la_de_su_presupuesto()
        Dim o = OrdenEn("EN CURSO")
        Dim ve As New vehiculo_estado With {.vehiculo_id = o.vehiculo_id, .fechahora = Now, .km_actual = 42000}
        ve.Insert(conn, Nothing)
        ' The quote and its single line give the order's job a presupuesto_linea_id to point at.
        Dim p As New presupuesto With {.entidad_id = o.cliente_id, .vehiculo_id = o.vehiculo_id, .fechahora = Now}
        p.Insert(conn, Nothing)
        Dim pl As New presupuesto_linea With {.presupuesto_id = p.id, .cantidad = 1}
        pl.Insert(conn, Nothing)
        ' The vehicle state is linked to the quote, which is how the screen reaches 42000 km.
        Call New vehiculo_estado_presupuesto With {.vehiculo_estado_id = ve.id, .presupuesto_id = p.id}.Insert(conn, Nothing)
        EntidadBase.Ejecutar("UPDATE orden_trabajo SET presupuesto_linea_id = @p0 WHERE orden_id = @p1", conn, Nothing, pl.id, o.id)
        Dim frm = Pantalla(o)
        frm.btnVueltaAuto.PerformClick()
        Dim va = Application.OpenForms.OfType(Of FrmVehiculoEstado).Last
        ' The textbox is parsed and formatted without decimals, so the comparison does not depend
        ' on the decimal places shown.
        Assert.Equal("42000", CDec(va.txtkmActual.Text).ToString("0"))
        va.Close()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Ver_estados_del_equipo_se_abre_en_el_de_la_orden()
        Dim o = OrdenEn("EN CURSO")
        Dim eq As New equipo With {.codigo = "EQ" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper}
        eq.Insert(conn, Nothing)
        Dim est As New equipo_estado With {.equipo_id = eq.id, .fechahora = Now}
        est.Insert(conn, Nothing)
        ' The state is linked to the order through equipo_estado_operacion.
        Call New equipo_estado_operacion With {.equipo_estado_id = est.id, .orden_id = o.id}.Insert(conn, Nothing)
        ' The order's vehicle is cleared and the equipment set in its place, so the screen treats
        ' it as an equipment order.
        EntidadBase.Ejecutar("UPDATE orden SET vehiculo_id = 0, equipo_id = @p0 WHERE id = @p1", conn, Nothing, eq.id, o.id)
        Dim frm = Pantalla(o)
        frm.btnEstadosEquipo.PerformClick()
        Dim ee = Application.OpenForms.OfType(Of FrmEquipoEstado).Last
        ' The equipment state form must open with the linked state as its current row.
        Assert.Equal(est.id, CType(ee.dgvEquipoEstado.CurrentRow.DataBoundItem, equipo_estado).id)
        ee.Close()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Fotos_de_la_orden_se_agregan_y_se_ven()
        Dim o = OrdenEn("EN CURSO")
        Dim archivo = IO.Path.Combine(IO.Path.GetTempPath(), "ot-foto-" & Guid.NewGuid.ToString("N") & ".png")
        ' A 20 by 10 PNG is written to a temporary file for the images form to add.
        Using bmp As New Bitmap(20, 10) : bmp.Save(archivo, Imaging.ImageFormat.Png) : End Using
        Dim frm = Pantalla(o)
        ConModal(Of modImagenes.FrmImagenesOrden)(Sub(f)
                                                     f.AgregarArchivos({archivo})
                                                     f.Close()
                                                 End Sub, DialogResult.OK, Sub() frm.btnVerFotos.PerformClick())
        ' Adding the file must store one foto row for the order.
        Assert.Equal(1, CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM foto WHERE orden_id = @p0", conn, Nothing, o.id)))
        Dim vistas = 0
        ' The images form is opened a second time, and the count of image controls shows what it
        ' loaded.
        ConModal(Of modImagenes.FrmImagenesOrden)(Sub(f)
                                                     vistas = f.flpImagenes.Controls.Count
                                                     f.Close()
                                                 End Sub, DialogResult.OK, Sub() frm.btnVerFotos.PerformClick())
        Assert.Equal(1, vistas)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Ubicacion_del_vehiculo_centra_el_mapa_en_la_orden()
        Dim o = OrdenEn("EN CURSO")
        o.setAdicional("latitud", "-27.47")
        o.setAdicional("longitud", "-58.83")
        ' Latitude and longitude are stored as extra values on the order and saved with Update.
        o.Update(conn, Nothing)
        Dim frm = Pantalla(o)
        Dim pos As GMap.NET.PointLatLng
        ConModal(Of FrmMapaInfo)(Sub(f)
                                     pos = f.myMap.Position
                                     f.Close()
                                 End Sub, DialogResult.OK, Sub() frm.btnVerUbicacionDelVehiculo.PerformClick())
        ' xUnit compares the doubles rounded to two decimal places.
        Assert.Equal(-27.47, pos.Lat, 2)
        Assert.Equal(-58.83, pos.Lng, 2)
        frm.Close()
    End Sub

End Class
