Imports modEntities
Imports Xunit

<Collection("db")>
Partial Public Class HojaRutaTests

    ''' <summary>
    ''' Exercises the route-sheet code against the shared database: the route-sheet class, the
    ''' screens that build, edit, load, dispatch and print sheets, and the reports they open. Shared
    ''' helpers insert the rows each test needs, each with a fresh Guid-based number: sheets,
    ''' invoices with their client chain, branches to visit and sheets with bagged delivery notes.
    ''' The screens are shown for real and driven by clicks or by reflection on their private
    ''' handlers. Modal dialogs are answered either by `Dialogos.Responder`, whose returned texts
    ''' the asserts search, or by timers that poll `Application.OpenForms`. The `db` collection
    ''' keeps these tests from running in parallel with the others that share the database and
    ''' session.
    ''' </summary>
    Private Shared ReadOnly Conn As Func(Of MySql.Data.MySqlClient.MySqlConnection) = Function() ClsVariablesSesion.Instancia.getConn

    ''' <summary>A sheet of the day given, in the state given ("N" new, "D" dispatched, "L" settled).</summary>
    Friend Shared Function NuevaHoja(fecha As Date, Optional estado As Char = "N"c) As hoja_ruta
        ' Eight hex characters of a new Guid keep `nro` unique across runs, and the time is fixed
        ' at 10:00 of the given day.
        Dim hr As New hoja_ruta With {.nro = "0001-" & Guid.NewGuid.ToString("N").Substring(0, 8), .fechahora = fecha.Date.AddHours(10), .sucursal_id = 1}
        ' The states build on each other: "D" sets only `despachada`, while "L" sets both
        ' `despachada` and `liquidada`. For example, `NuevaHoja(d, "L"c)` gives a sheet that is
        ' both dispatched and settled. Any other character leaves the sheet new.
        If estado = "D"c OrElse estado = "L"c Then hr.despachada = fecha
        If estado = "L"c Then hr.liquidada = fecha
        hr.Insert(Conn(), Nothing)
        Return hr
    End Function

    <Fact>
    Public Sub Buscar_hojas_filtra_por_estado_en_ambas_formas_de_nombrarlo()
        ' A far-off day of its own keeps sheets made by other tests out of the counts below.
        Dim dia = New Date(2031, 3, 4)
        Dim nueva = NuevaHoja(dia), despachada = NuevaHoja(dia, "D"c), liquidada = NuevaHoja(dia, "L"c)
        Dim cls As New ClsHojaRuta
        ' Lower-case "nuevas" must select only the sheet with neither date set.
        cls.CargarHojas(dia, dia, New List(Of String) From {"nuevas"})
        Assert.Equal({nueva.id}, cls.lstHojaRuta.Select(Function(h) h.id).ToArray)
        ' Upper-case state names are accepted as well, and a list of two states returns the union.
        ' The ids are compared sorted, because the load order is not part of the rule.
        cls.CargarHojas(dia, dia, New List(Of String) From {"DESPACHADA", "LIQUIDADA"}, False)
        Assert.Equal({despachada.id, liquidada.id}.OrderBy(Function(x) x), cls.lstHojaRuta.Select(Function(h) h.id).OrderBy(Function(x) x))
        cls.CargarHojas(dia, dia, New List(Of String) From {"todas"})
        ' "todas" returns every state, so it returns exactly the three sheets inserted for this
        ' day.
        Assert.Equal(3, cls.lstHojaRuta.Count)
    End Sub

    <Fact>
    Public Sub Retornar_una_hoja_despachada_sin_permiso_no_la_cambia()
        Dim hr = NuevaHoja(New Date(2031, 3, 5))
        Dim cls As New ClsHojaRuta
        ' As superuser the change succeeds, leaving the sheet dispatched, which is the state the
        ' rest of the test relies on.
        Assert.True(cls.ActualizarHojaRuta(hr, True))
        Dim u = ClsVariablesSesion.Instancia.Usuario
        ' The session user is shared by every test, so the flag is restored in `Finally` even if
        ' the assert inside fails.
        u.superusuario = False
        Dim vistos As List(Of String)
        Try
            ' Without the permission the call must return False and show a message about returning
            ' the sheet.
            vistos = Dialogos.Responder(DialogResult.OK, Sub() Assert.False(cls.ActualizarHojaRuta(hr, False)))
        Finally
            u.superusuario = True
        End Try
        Assert.Contains(vistos, Function(v) v.Contains("RETORNAR HOJA DE RUTA"))
        ' The sheet is still found among the dispatched ones, so the refused return changed
        ' nothing in the database.
        Assert.True(hoja_ruta.FillListByFilters(hr.fechahora, hr.fechahora, New List(Of String) From {"despachadas"}, Conn()).Exists(Function(h) h.id = hr.id))
    End Sub


    ''' <summary>An invoice of today for a new client branch of the zone, with one line of the quantity given.</summary>
    Friend Shared Function NuevaFactura(Optional zonaId As Integer = 0, Optional cantidad As Decimal = 2) As factura
        ' The rows are inserted in chain order: each Insert fills the `id` that the next row
        ' refers to, from entity to client to branch to invoice to line.
        Dim ent As New entidad With {.ApeyNom = "Cliente " & Guid.NewGuid.ToString("N").Substring(0, 6), .direccion = "Calle 1"}
        ent.Insert(Conn(), Nothing)
        Dim cli As New cliente With {.entidad_id = ent.id, .ApeyNom = ent.ApeyNom}
        cli.Insert(Conn(), Nothing)
        ' `zonaId` defaults to 0, which the zone filter test uses as the "outside zone A" case.
        Dim cs As New cliente_sucursal With {.cliente_id = cli.id, .zona_id = zonaId, .nombre = "Casa", .direccion = "Calle 1 nro 10"}
        cs.Insert(Conn(), Nothing)
        Dim f As New factura With {.entidad_id = ent.id, .cliente_sucursal_id = cs.id, .sucursal_id = 1, .usuario_id = 1, .tipo = "B", .fecha = Date.Today,
                                   .nro_factura = "0001-" & Guid.NewGuid.ToString("N").Substring(0, 8)}
        f.Insert(Conn(), Nothing)
        ' One line with `cantidad` at the given quantity and a price of 100.
        Call New factura_linea With {.factura_id = f.id, .descripcion = "Producto", .cantidad = cantidad, .precio = 100}.Insert(Conn(), Nothing)
        Return f
    End Function

    ''' <summary>Runs a handler of the form (handlers are private), as the control would.</summary>
    Friend Shared Sub Llamar(frm As Form, handler As String, sender As Object, e As EventArgs)
        ' Reflection reaches private instance handlers that no public member raises. A misspelled
        ' handler name makes `GetMethod` return Nothing, and the call then fails with a
        ' NullReferenceException.
        frm.GetType.GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {sender, e})
    End Sub

    ''' <summary>A client branch visited on the day's weekday, with an order line of 3 still to deliver.</summary>
    Private Shared Function SucursalAVisitar(dia As Date) As cliente_sucursal
        Dim f = NuevaFactura()
        Dim cs = f.ClienteSucursal
        Dim fr As New npJsonFrecuenciaVisita.FrecuenciaVisitas With {.tipo = "REPARTO"}
        ' The array maps `DayOfWeek` to the property of the same weekday. For example, 3 June 2031
        ' is a Tuesday, so `DayOfWeek` is 2 and `martes` is set to True.
        fr.GetType.GetProperty({"", "lunes", "martes", "miercoles", "jueves", "viernes", "sabado"}(CInt(dia.DayOfWeek))).SetValue(fr, True)
        Dim lista As New npJsonFrecuenciaVisita.ListaFrecuenciaVisitas("")
        lista.lstFrecuenciaVisitas.Add(fr)
        ' The frequency list is stored as the branch's JSON, and the branch is updated so the
        ' screen reads it from the database.
        cs.json = lista.getJson
        cs.Update(Conn(), Nothing)
        Dim p As New pedido With {.cliente_sucursal_id = cs.id}
        p.Insert(Conn(), Nothing)
        ' The order line has `cantidad` 3 and nothing delivered, so it is still owed when the
        ' delivery note is generated.
        Call New pedido_linea With {.pedido_id = p.id, .cantidad = 3}.Insert(Conn(), Nothing)
        Return cs
    End Function

    <Fact>
    Public Sub Hojas_de_una_orden_de_produccion_visitas_y_remitos()
        Dim dia = New Date(2031, 6, 3)
        ' Both branches are due on this day, but only `enHoja` keeps a visit on the sheet once the
        ' second visit is deleted.
        Dim enHoja = SucursalAVisitar(dia), sinHoja = SucursalAVisitar(dia)
        Dim hr = NuevaHoja(dia)
        Dim visita As New hoja_ruta_comprobante With {.hoja_ruta_id = hr.id, .cliente_sucursal_id = enHoja.id}
        visita.Insert(Conn(), Nothing)
        Dim otra As New hoja_ruta_comprobante With {.hoja_ruta_id = hr.id, .cliente_sucursal_id = sinHoja.id}
        otra.Insert(Conn(), Nothing)
        Dim frm As New FrmHojaRuta(ClsVariablesSesion.Instancia, New orden_produccion With {.fecha = dia})
        frm.Show()
        ' Rows are found by the bound sheet's `id`, not by position, so rows left in the database
        ' by other tests do not matter.
        frm.dgvhojaRuta.CurrentCell = frm.dgvhojaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, hoja_ruta).id = hr.id).Cells(0)
        Assert.Equal(2, frm.dgvHojaRutaLinea.RowCount)
        ' deleting the second visit leaves its branch without a route
        frm.dgvHojaRutaLinea.CurrentCell = frm.dgvHojaRutaLinea.Rows(1).Cells(0)
        ' Deleting the visit must remove its row from the database, leaving only `visita` on the
        ' sheet.
        frm.btnEliminarVisita.PerformClick()
        Assert.Equal({visita.id}, hoja_ruta_comprobante.FillListByHRIds(New List(Of Integer) From {hr.id}, Conn()).Select(Function(x) x.id).ToArray)
        Llamar(frm, "btnArmarReparto_Click", Nothing, Nothing)
        ' Once its visit is gone, the freed branch must appear among the branches listed as having
        ' no route.
        Assert.Contains(frm.dgvClienteSCircuito.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells(frm.colDestino.Index).Value) = sinHoja.direccion)
        Dim carpeta = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        ' An empty Documents path falls back to the temp folder, and the file is searched for in
        ' that same folder.
        If carpeta = "" Then carpeta = IO.Path.GetTempPath
        ' One second earlier than now, so that a file written at once still counts even with
        ' coarse file timestamps.
        Dim antes = Now.AddSeconds(-1)
        frm.ExportarToolStripMenuItem.PerformClick()
        ' The newest matching CSV is taken by last write time, and the next assert makes sure it
        ' was written by this export.
        Dim ruta = IO.Directory.GetFiles(carpeta, "dgvClienteSCircuito_*.csv").OrderBy(Function(x) IO.File.GetLastWriteTime(x)).Last
        Assert.True(IO.File.GetLastWriteTime(ruta) >= antes)
        Assert.Contains(sinHoja.direccion, IO.File.ReadAllText(ruta))
        ' the visit's delivery note takes what the branch's order owes
        frm.dgvhojaRuta.CurrentCell = frm.dgvhojaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, hoja_ruta).id = hr.id).Cells(0)
        ' Answering Yes lets generation go ahead. The single remaining visit then gets a delivery
        ' note.
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnGenerar.PerformClick())
        Dim hrc = hoja_ruta_comprobante.FillListByHRIds(New List(Of Integer) From {hr.id}, Conn()).Single
        Assert.NotEqual(0, hrc.remito_id)
        ' The note must carry the whole 3 units the branch's order owed.
        Assert.Equal(3D, hrc.Remito.lst_RemitoLinea.Sum(Function(l) l.cantidad))
        ' No order line of that branch may remain with `cantidad` above `entregado`, so generating
        ' the note marked the owed units as delivered.
        Assert.Equal(0, EntidadBase.FillList(Of pedido_linea)("SELECT pl.* FROM pedido_linea pl JOIN pedido p ON p.id = pl.pedido_id WHERE p.cliente_sucursal_id = @p0 AND pl.cantidad > pl.entregado", Conn(), Nothing, enHoja.id).Count)
        frm.Close()
    End Sub

    ''' <summary>Runs the action; when a modal T opens during it, hands it to manejar (which must close it).</summary>
    Friend Shared Sub ConDialogo(Of T As Form)(manejar As Action(Of T), accion As Action)
        ' This is a Forms timer, so it ticks on the UI thread. A modal dialog's message loop keeps
        ' those ticks running while the action is blocked in ShowDialog.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim d = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso f.Modal)
                                ' The timer is stopped before the handler runs, so the same dialog
                                ' is not handed over twice while the handler closes it.
                                If d IsNot Nothing Then tm.Stop() : manejar(d)
                            End Sub
        tm.Start()
        Try
            ' If no dialog of type T opens, `manejar` is never called, and the timer is still
            ' stopped and disposed in `Finally`.
            accion()
        Finally
            tm.Stop()
            tm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Agregar_una_visita_a_la_hoja_con_el_dialogo_de_sucursales()
        Dim cs = NuevaFactura().ClienteSucursal
        ' A unique address lets the dialog's search return only this branch before OK is clicked.
        cs.direccion = "Visita " & Guid.NewGuid.ToString("N").Substring(0, 8)
        cs.Update(Conn(), Nothing)
        Dim hr = NuevaHoja(Date.Today)
        Dim frm = CType(Inicio.Abrir("FrmHojaRuta"), FrmHojaRuta)
        frm.Show()
        frm.dgvhojaRuta.CurrentCell = frm.dgvhojaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, hoja_ruta).id = hr.id).Cells(0)
        ConDialogo(Of DlgClienteSucursal)(Sub(d)
                                               d.txtStrBusqueda.Text = cs.direccion
                                               d.btnBuscar.PerformClick()
                                               d.OK_Button.PerformClick()
                                           End Sub, Sub() frm.btnAgregarComprobante.PerformClick())
        ' The sheet starts empty, so after adding through the dialog it must hold exactly this one
        ' branch.
        Assert.Equal({cs.id}, hoja_ruta_comprobante.FillListByHRIds(New List(Of Integer) From {hr.id}, Conn()).Select(Function(x) x.cliente_sucursal_id).ToArray)
        Assert.Equal(1, frm.dgvHojaRutaLinea.RowCount)
        frm.Close()
    End Sub



    <Fact>
    Public Sub Nueva_hoja_de_ruta_con_una_factura_pendiente_se_guarda()
        Dim f = NuevaFactura()
        Dim frm As New FrmHojaDeRuta()
        frm.Show()
        ' A new invoice not yet on any sheet must appear among the unassigned ones.
        Dim fila = frm.dgvFactNoAsignados.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, factura).id = f.id)
        frm.dgvFactNoAsignados.CurrentCell = fila.Cells(0)
        frm.btnAsignar.PerformClick()
        Assert.Equal(1, frm.dgvFactAsignados.RowCount)
        ' The number is read from the screen before saving, because the saved sheet is looked up
        ' by it afterwards.
        Dim nro = frm.lblSucNro.Text & "-" & frm.txtNumero.Text
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
        Assert.Contains(vistos, Function(v) v.Contains("se guardó correctamente"))
        Dim hr = EntidadBase.FillOne(Of hoja_ruta)("SELECT * FROM hoja_ruta WHERE nro = @p0", Conn(), Nothing, nro)
        Dim hrc = hr.lstHojaRutaComprobante.Single
        Assert.Equal(f.id, hrc.factura_id)
        ' The only stop of a new sheet starts as "PENDIENTE" with visit order 1.
        Assert.Equal("PENDIENTE", hrc.estado)
        Assert.Equal(1, hrc.vOrdenAdic)
        frm.Close()
    End Sub


    <Fact>
    Public Sub Modificar_hoja_cambia_sus_comprobantes_y_conserva_chofer_y_horario()
        Dim chofer As New usuario With {.nombre = "Chofer", .apellido = Guid.NewGuid.ToString("N").Substring(0, 6), .login = "ch", .roles = "CHOFER", .sucursal_id = 1}
        chofer.Insert(Conn(), Nothing)
        ' The cached user list is emptied after the new driver is inserted.
        ClsEnumerados.Instancia.lst_Usuario = Nothing
        Dim f1 = NuevaFactura(), f2 = NuevaFactura()
        Dim hr = NuevaHoja(Date.Today)
        hr.chofer_id = chofer.id
        hr.fechahora = Date.Today.AddHours(14)
        ' The end hour is kept as an extra value, while the start hour lives in `fechahora`. The
        ' test later checks that both hours survive the save.
        hr.setAdicional("hora_hasta", Date.Today.AddHours(18))
        hr.Update(Conn(), Nothing)
        Dim f3 = NuevaFactura()
        ' The stops are `f1` with order 1 and `f3` with order 2, while `f2` stays unassigned so it
        ' can be added on the screen.
        For Each par In {Tuple.Create(f1, 1), Tuple.Create(f3, 2)}
            Dim hrc As New hoja_ruta_comprobante With {.hoja_ruta_id = hr.id, .factura_id = par.Item1.id}
            hrc.setAdicional("nro_orden", par.Item2)
            hrc.Insert(Conn(), Nothing)
        Next
        ' Opened in modify mode, vehicle and driver can't be changed.
        Dim frm As New FrmHojaDeRuta(hoja_ruta.FillListByFecha(Date.Today, Conn()).Single(Function(h) h.id = hr.id), True)
        frm.Show()
        Assert.False(frm.cbxVehiculo.Enabled)
        Assert.False(frm.cbxChofer.Enabled)
        ' Row 0 holds the stop with order 1, which is `f1`.
        frm.dgvFactAsignados.CurrentCell = frm.dgvFactAsignados.Rows(0).Cells(0)
        frm.btnEliminar.PerformClick()
        frm.dgvFactNoAsignados.CurrentCell = frm.dgvFactNoAsignados.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, factura).id = f2.id).Cells(0)
        frm.btnAsignar.PerformClick()
        Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
        Dim guardada = hoja_ruta.FillListByFecha(Date.Today, Conn()).Single(Function(h) h.id = hr.id)
        ' The order is renumbered on save: `f3` moves up to 1 and `f2` is added after it as 2. So
        ' the final order is `f3` then `f2`, with no gap left by `f1`.
        Assert.Equal({f3.id, f2.id}, guardada.lstHojaRutaComprobante.OrderBy(Function(x) x.vOrdenAdic).Select(Function(x) x.factura_id).ToArray)
        Assert.Equal({1, 2}, guardada.lstHojaRutaComprobante.Select(Function(x) x.vOrdenAdic).OrderBy(Function(x) x).ToArray)
        Assert.Equal(chofer.id, guardada.chofer_id)
        Assert.Equal(14, guardada.fechahora.Hour)
        Assert.Equal(18, guardada.vFechaHoraHRHastaAdic.Hour)
        frm.Close()
    End Sub


    ''' <summary>A new sheet of today whose one stop is an invoice with a delivery note of three lines: two in bag B1, one in B2.</summary>
    Friend Shared Function HojaConBolsas() As hoja_ruta
        Dim f = NuevaFactura()
        Dim r As New remito With {.num_remito = "0001-" & Guid.NewGuid.ToString("N").Substring(0, 8), .entidad_destino_id = f.entidad_id, .cliente_sucursal_id = f.cliente_sucursal_id, .sucursal_id = 1}
        r.Insert(Conn(), Nothing)
        ' Three lines of one unit each, two in bag B1 and one in B2. The bag tests count on this
        ' split.
        For Each b In {"B1", "B1", "B2"}
            Call New remito_linea With {.remito_id = r.id, .cantidad = 1, .bolsa = b, .descripcion = "Producto"}.Insert(Conn(), Nothing)
        Next
        Dim hr = NuevaHoja(Date.Today)
        Dim hrc As New hoja_ruta_comprobante With {.hoja_ruta_id = hr.id, .factura_id = f.id, .remito_id = r.id, .cliente_sucursal_id = f.cliente_sucursal_id}
        ' The single stop gets order 1 and links the invoice, the delivery note and the branch.
        hrc.setAdicional("nro_orden", 1)
        hrc.Insert(Conn(), Nothing)
        Return hr
    End Function


    ''' <summary>Opens the admin screen (or takes the one given, whose grid a closed dialog reloaded) on the sheet.</summary>
    Private Shared Function AbrirAdm(hr As hoja_ruta, Optional frm As FrmAdmHojaDeRuta = Nothing) As FrmAdmHojaDeRuta
        ' Passing the same form reuses it, for when a dialog it opened has reloaded its grid and
        ' the row must be chosen again.
        If frm Is Nothing Then frm = CType(Inicio.Abrir("FrmAdmHojaDeRuta"), FrmAdmHojaDeRuta)
        frm.Show()
        Dim fila = frm.dgvHojaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, hoja_ruta).id = hr.id)
        frm.dgvHojaRuta.CurrentCell = fila.Cells(0)
        Return frm
    End Function

    <Fact>
    Public Sub Administrar_hojas_filtra_despachadas_y_muestra_comprobantes_y_bolsas()
        Dim nueva = HojaConBolsas(), despachada = NuevaHoja(Date.Today, "D"c)
        Dim frm = AbrirAdm(nueva)
        Assert.Equal(1, frm.dgvComprobantesHoja.RowCount)
        ' Three lines show as two rows, one for each bag, in the order B1 then B2.
        Assert.Equal({"B1", "B2"}, frm.dgvDetalle.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(frm.colNroCodBolsa.Index).Value)).ToArray)
        ' The dispatched-sheets link must list the dispatched sheet and drop the new one.
        Llamar(frm, "lklDespachadas_LinkClicked", Nothing, Nothing)
        Dim ids = frm.dgvHojaRuta.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, hoja_ruta).id).ToList
        Assert.Contains(despachada.id, ids)
        Assert.DoesNotContain(nueva.id, ids)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Cargar_camion_por_bolsas_guarda_entregas_y_responsable_y_despacha()
        Dim hr = HojaConBolsas()
        Dim frm = AbrirAdm(hr)
        frm.btnIniciarCarga.PerformClick()
        ' The responsible user is set before scanning, and the save later stores it on the sheet.
        frm.cbxUsuarioResp.SelectedValue = 1
        Dim escanear = Sub(codigo As String)
                           frm.txtBuscarBolsa.Text = codigo
                           ' The handler runs with Enter as the key, just as a scanner ending its
                           ' code would send it.
                           Llamar(frm, "txtBuscarBolsa_KeyPress", frm.txtBuscarBolsa, New KeyPressEventArgs(ChrW(Keys.Enter)))
                       End Sub
        ' Scanning in lower case loads B1, and scanning B1 again is refused with the "already
        ' loaded" text.
        escanear("b1")
        escanear("B1")
        Assert.Equal("* La bolsa ya se encuentra cargada.", frm.lblProdNoEncontrado.Text)
        Dim vistos = Dialogos.Responder(DialogResult.No, Sub() frm.btnGuardarCarga.PerformClick())
        ' With B2 still unloaded, saving must raise no dialog at all: no dispatch question
        ' appears.
        Assert.Empty(vistos)
        Dim lineas = remito_linea.FillListByRemitoIds(New List(Of Integer) From {hr.lstHojaRutaComprobante(0).remito_id}, Conn())
        ' Both lines of bag B1 are loaded, but the B2 line is not.
        Assert.Equal(2, lineas.Where(Function(l) l.vCargada).Count)
        Assert.Equal(1, hoja_ruta.FillListByFecha(Date.Today, Conn()).Single(Function(h) h.id = hr.id).usuario_responsable_id)
        frm.Close()
        frm = AbrirAdm(hr)
        frm.btnIniciarCarga.PerformClick()
        ' Reopening shows the earlier loads. Scanning B2 completes the truck, so saving asks
        ' whether to dispatch, and the answer Yes dispatches the sheet.
        escanear("B2")
        vistos = Dialogos.Responder(DialogResult.Yes, Sub() frm.btnGuardarCarga.PerformClick())
        Assert.Contains(vistos, Function(v) v.Contains("¿Desea despachar la Hoja de Ruta?"))
        Assert.True(hoja_ruta.FillListByFecha(Date.Today, Conn()).Single(Function(h) h.id = hr.id).v_despachada)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Despachar_desde_el_menu_y_hoja_de_carga()
        Dim hr = HojaConBolsas()
        ' Setting `fecha_entrega` on every line marks the whole sheet as loaded, which the menu
        ' needs before it offers dispatch.
        For Each l In remito_linea.FillListByRemitoIds(New List(Of Integer) From {hr.lstHojaRutaComprobante(0).remito_id}, Conn())
            l.fecha_entrega = Now : l.Update(Conn(), Nothing)
        Next
        Dim frm = AbrirAdm(hr)
        ' The menu enables its items in its Opening handler, so the handler is called before the
        ' button state is read.
        Llamar(frm, "cmsHojaRuta_Opening", Nothing, New ComponentModel.CancelEventArgs)
        Assert.True(frm.btnDespacharHR.Enabled)
        frm.btnDespacharHR.PerformClick()
        Assert.True(hoja_ruta.FillListByFecha(Date.Today, Conn()).Single(Function(h) h.id = hr.id).v_despachada)
        ' The report forms open before the click are listed first, so the one opened by the click
        ' can be picked out.
        Dim abiertos = Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).ToList
        frm.dgvHojaRuta.CurrentCell = frm.dgvHojaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, hoja_ruta).id = hr.id).Cells(0)
        frm.btnHojaCarga.PerformClick()
        Dim rep = Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).Single(Function(f) Not abiertos.Contains(f))
        Dim dt = CType(rep.ReportViewer1.Report.DataSource, DataTable)
        Assert.Equal(1, dt.Rows.Count)
        ' The load sheet must come out as one row with a quantity of 2.
        Assert.Equal(2D, CDec(dt.Rows(0)("cantidad")))
        rep.Close()
        frm.Close()
    End Sub





    ''' <summary>
    ''' Sets `fecha_entrega` on every line of the first stop's delivery note. The tests below then
    ''' treat all its bags as loaded.
    ''' </summary>
    Private Shared Sub CargarTodo(hr As hoja_ruta)
        For Each l In remito_linea.FillListByRemitoIds(New List(Of Integer) From {hr.lstHojaRutaComprobante(0).remito_id}, Conn())
            l.fecha_entrega = Now : l.Update(Conn(), Nothing)
        Next
    End Sub

    <Fact>
    Public Sub Sacar_una_bolsa_del_camion()
        Dim hr = HojaConBolsas()
        CargarTodo(hr)
        Dim frm = AbrirAdm(hr)
        frm.btnIniciarCarga.PerformClick()
        frm.cbxUsuarioResp.SelectedValue = 1
        Dim fila = frm.dgvDetalle.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(frm.colNroCodBolsa.Index).Value) = "B1")
        frm.dgvDetalle.CurrentCell = fila.Cells(frm.colNroCodBolsa.Index)
        ' Unloading works on the selected row, so the B1 row is both made current and selected.
        fila.Selected = True
        frm.btnDescargarBolsa.PerformClick()
        Dialogos.Responder(DialogResult.No, Sub() frm.btnGuardarCarga.PerformClick())
        Dim lineas = remito_linea.FillListByRemitoIds(New List(Of Integer) From {hr.lstHojaRutaComprobante(0).remito_id}, Conn())
        ' Only B2 stays loaded, so both B1 lines were unloaded together.
        Assert.Equal({"B2"}, lineas.Where(Function(l) l.vCargada).Select(Function(l) l.bolsa).ToArray)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Retornar_hoja_despachada_y_subirla_al_ALRERO_a_mano()
        Dim hr = HojaConBolsas()
        CargarTodo(hr)
        ' The sheet is dispatched directly, so the menu offers the return action.
        hr.UpdateDespachada(True)
        Dim frm = AbrirAdm(hr)
        Llamar(frm, "cmsHojaRuta_Opening", Nothing, New ComponentModel.CancelEventArgs)
        ' On a dispatched sheet the dispatch button turns into "Retornar HR", and clicking it
        ' clears the dispatch.
        Assert.Equal("Retornar HR", frm.btnDespacharHR.Text)
        frm.btnDespacharHR.PerformClick()
        Assert.False(hoja_ruta.FillListByFecha(Date.Today, Conn()).Single(Function(h) h.id = hr.id).v_despachada)
        frm.dgvHojaRuta.CurrentCell = frm.dgvHojaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, hoja_ruta).id = hr.id).Cells(0)
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() frm.SubirHojaDeRutaToolStripMenuItem.PerformClick())
        Assert.Contains(vistos, Function(v) v.Contains("se subió al ALRERO"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Reportes_de_comprobantes_devoluciones_y_liquidacion()
        Dim hr = HojaConBolsas()
        Dim hrc = hr.lstHojaRutaComprobante(0)
        ' A credit note of one unit at 100, attached to the stop, feeds the returns and settlement
        ' reports.
        Dim nc As New factura With {.entidad_id = hrc.Factura.entidad_id, .tipo_factura = "NOTA DE CREDITO", .sucursal_id = 1, .nro_factura = "0001-NC" & hr.id}
        nc.Insert(Conn(), Nothing)
        Call New factura_linea With {.factura_id = nc.id, .descripcion = "Producto", .cantidad = 1, .precio = 100}.Insert(Conn(), Nothing)
        hrc.nota_credito_id = nc.id
        hrc.Update(Conn(), Nothing)
        Dim frm = AbrirAdm(hr)
        ' Clicks a report button and takes the newest report form. The form is closed before its
        ' DataSource table is returned, so no report window stays open.
        Dim filas = Function(boton As ToolStripItem) As DataTable
                        boton.PerformClick()
                        Dim rep = Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).Last
                        rep.Close()
                        Return CType(rep.ReportViewer1.Report.DataSource, DataTable)
                    End Function
        Assert.Equal(hrc.Factura.vNroComprobante, filas(frm.btnHojaComprobantes).Rows(0)("comprobante"))
        Assert.Equal(1D, CDec(filas(frm.btnProductosDevueltos).Rows(0)("cantidad")))
        ' Commas are turned into dots so the assert holds under either decimal separator.
        Assert.Equal("100.00", CStr(filas(frm.btnComprobanteLiquidacionHR).Rows(0)("devuelto")).Replace(",", "."))
        frm.Close()
    End Sub


    <Fact>
    Public Sub Nueva_y_modificar_abren_el_armado_de_la_hoja()
        Dim hr = HojaConBolsas()
        Dim frm = AbrirAdm(hr)
        Dim vistos = Dialogos.Responder(DialogResult.Cancel, Sub() frm.btnNuevaHR.PerformClick())
        ' The texts seen include the title of the dialog that opened. Cancel closes it without
        ' building a sheet.
        Assert.Contains(vistos, Function(v) v.StartsWith(New FrmHojaDeRuta().Text))
        ' The cancelled dialog reloaded the grid, so the sheet row is chosen again on the same
        ' form.
        frm = AbrirAdm(hr, frm)
        vistos = Dialogos.Responder(DialogResult.Cancel, Sub() frm.btnModificarHoja.PerformClick())
        Assert.Contains(vistos, Function(v) v.StartsWith(New FrmHojaDeRuta().Text))
        frm.Close()
    End Sub


    <Fact>
    Public Sub Despachar_con_avisos_activados_los_ofrece_todos()
        Dim nombres = {"USA ALRERO", "USA_SMS_HOJA_RUTA", "USA MAIL PEDIDO EN CAMINO"}
        Dim hr = HojaConBolsas()
        CargarTodo(hr)
        Dim frm = AbrirAdm(hr)
        Dim vistos As List(Of String)
        Try
            For Each n In nombres
                ' The UPDATE below only changes an existing row, so each parameter is read first
                ' with its "0" default.
                parametro.GetValor(n, "0", "")
                EntidadBase.Ejecutar("UPDATE parametro SET valor = '1' WHERE nombre = @p0", Conn(), Nothing, n)
            Next
            Llamar(frm, "cmsHojaRuta_Opening", Nothing, New ComponentModel.CancelEventArgs)
            vistos = Dialogos.Responder(DialogResult.Yes, Sub() frm.btnDespacharHR.PerformClick())
        Finally
            For Each n In nombres
                ' The notices are switched back off in `Finally`, so later dispatches in other
                ' tests raise no extra questions.
                EntidadBase.Ejecutar("UPDATE parametro SET valor = '0' WHERE nombre = @p0", Conn(), Nothing, n)
            Next
        End Try
        ' With all three notices on, dispatch must offer the upload, the text message and the
        ' mail, and still dispatch the sheet.
        Assert.Contains(vistos, Function(v) v.Contains("subir la hoja de ruta al ALRERO"))
        Assert.Contains(vistos, Function(v) v.Contains("mensaje de aviso"))
        Assert.Contains(vistos, Function(v) v.Contains("mail de aviso"))
        Assert.True(hoja_ruta.FillListByFecha(Date.Today, Conn()).Single(Function(h) h.id = hr.id).v_despachada)
        frm.Close()
    End Sub




    <Fact>
    Public Sub Imprimir_factura_y_remito_de_cada_comprobante()
        Dim hr = HojaConBolsas()
        Dim frm = AbrirAdm(hr)
        ' A stop and a bag are made current, because printing works from the current rows.
        frm.dgvComprobantesHoja.CurrentCell = frm.dgvComprobantesHoja.Rows(0).Cells(frm.DataGridViewTextBoxColumn7.Index)
        frm.dgvDetalle.CurrentCell = frm.dgvDetalle.Rows(0).Cells(frm.colNroCodBolsa.Index)
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() frm.btnImprimirComprobantes.PerformClick())
        ' Printing must raise exactly one dialog.
        Assert.Single(vistos)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Descargar_y_liquidar_abren_sus_pantallas()
        Dim hr = HojaConBolsas()
        CargarTodo(hr)
        hr.UpdateDespachada(True)
        Dim frm = AbrirAdm(hr)
        Llamar(frm, "cmsHojaRuta_Opening", Nothing, New ComponentModel.CancelEventArgs)
        ' A dispatched sheet enables unloading. Unloading and settling each open a screen whose
        ' title matches that screen built for this sheet.
        Assert.True(frm.btnDescargarHR.Enabled)
        Dim vistos = Dialogos.Responder(DialogResult.Cancel, Sub() frm.btnDescargarHR.PerformClick())
        Assert.Contains(vistos, Function(v) v.StartsWith(New FrmAdmLiqHojaRuta(hr, ClsVariablesSesion.Instancia).Text))
        frm.dgvHojaRuta.CurrentCell = frm.dgvHojaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, hoja_ruta).id = hr.id).Cells(0)
        vistos = Dialogos.Responder(DialogResult.Cancel, Sub() frm.btnLiquidarHR.PerformClick())
        Assert.Contains(vistos, Function(v) v.StartsWith(New FrmHojaRutaLiquidar(hr, ClsVariablesSesion.Instancia).Text))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Cambiar_responsable_de_la_carga_con_el_elegido()
        Dim resp As New usuario With {.nombre = "Resp", .apellido = Guid.NewGuid.ToString("N").Substring(0, 6), .login = "resp", .sucursal_id = 1}
        resp.Insert(Conn(), Nothing)
        ClsEnumerados.Instancia.lst_Usuario = Nothing
        Dim hr = HojaConBolsas()
        Dim frm = AbrirAdm(hr)
        Llamar(frm, "cmsHojaRuta_Opening", Nothing, New ComponentModel.CancelEventArgs)
        Assert.True(frm.btnModifUsuarioResp.Enabled)
        Dim mensajes = 0
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' `ToList` takes a copy first, because closing a form changes
                                ' `OpenForms` while it is being walked.
                                For Each d In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.Modal).ToList
                                    Dim ing = TryCast(d, modFunciones.FrmIngresar)
                                    If ing IsNot Nothing Then
                                        ' The input dialog is answered with the new user, and
                                        ' every other modal is counted and closed with OK.
                                        ing.cbxValor.SelectedValue = resp.id
                                        ing.btnAceptar.PerformClick()
                                    Else
                                        mensajes += 1
                                        d.DialogResult = DialogResult.OK : d.Close()
                                    End If
                                Next
                            End Sub
        tm.Start()
        Try
            frm.btnModifUsuarioResp.PerformClick()
        Finally
            tm.Stop() : tm.Dispose()
        End Try
        ' Exactly one message follows the choice, and the new user is stored as responsible.
        Assert.Equal(1, mensajes)
        Assert.Equal(resp.id, hoja_ruta.FillListByFecha(Date.Today, Conn()).Single(Function(h) h.id = hr.id).usuario_responsable_id)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Armar_hoja_filtra_las_facturas_por_zona()
        Dim zA As New zona With {.codigo = "ZA", .nombre = "Zona A " & Guid.NewGuid.ToString("N").Substring(0, 4), .descripcion = "Zona A"}
        zA.Insert(Conn(), Nothing)
        ' The cached zone list is emptied after the new zone is inserted.
        ClsEnumerados.Instancia.lstZona = Nothing
        Dim enA = NuevaFactura(zA.id), fuera = NuevaFactura()
        Dim frm As New FrmHojaDeRuta()
        frm.Show()
        Dim ids = Function() frm.dgvFactNoAsignados.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, factura).id).ToList
        ' With no zone chosen, the invoice outside the zone is listed. Choosing zone A keeps `enA`
        ' and drops `fuera`.
        Assert.Contains(fuera.id, ids())
        frm.cbxZona.SelectedItem = CType(frm.cbxZona.DataSource, List(Of zona)).First(Function(z) z.id = zA.id)
        Assert.Contains(enA.id, ids())
        Assert.DoesNotContain(fuera.id, ids())
        frm.Close()
    End Sub

    <Fact>
    Public Sub Basica_busca_despacha_y_elimina_hojas()
        Dim hr = HojaConBolsas(), otra = HojaConBolsas()
        Dim frm = CType(Inicio.Abrir("FrmAdmHojaRutaBasica"), FrmAdmHojaRutaBasica)
        frm.Show()
        ' Lists the new sheets, where both sheets made here appear.
        Llamar(frm, "lklNuevas_LinkClicked", Nothing, Nothing)
        Dim elegir = Sub(h As hoja_ruta)
                         frm.dgvHojaRuta.CurrentCell = frm.dgvHojaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, hoja_ruta).id = h.id).Cells(0)
                         ' Each pick runs the menu's Opening handler, so the buttons match the
                         ' chosen sheet.
                         Llamar(frm, "cmsHojaRuta_Opening", Nothing, New ComponentModel.CancelEventArgs)
                     End Sub

        elegir(hr)
        Assert.Equal(1, frm.dgvComprobantesHoja.RowCount)
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() frm.btnDespacharHR.PerformClick())
        Assert.Contains(vistos, Function(v) v.Contains("fue despachada correctamente"))
        Assert.True(hoja_ruta.FillListByFecha(Date.Today, Conn()).Single(Function(h) h.id = hr.id).v_despachada)
        ' Its invoice carries the visit order the route planner gives the stops it saves.
        Dim fac = otra.lstHojaRutaComprobante.Single.Factura
        ' An order set on the invoice, which deleting the sheet must clear.
        fac.vAdicOrdenVisita = 1
        fac.Update(Conn(), Nothing)
        elegir(otra)
        vistos = Dialogos.Responder(DialogResult.Yes, Sub() frm.btnEliminar.PerformClick())
        Assert.Contains(vistos, Function(v) v.Contains("Se ha eliminado la Hoja de Ruta"))
        Assert.False(hoja_ruta.FillListByFecha(Date.Today, Conn()).Exists(Function(h) h.id = otra.id))
        ' Deleting the sheet also removes its stops.
        Assert.Empty(hoja_ruta_comprobante.FillListByHRIds(New List(Of Integer) From {otra.id}, Conn()))
        frm.Close()
        ' The planner shows the freed invoice with no visit order.
        Using plan As New FrmHojaRutaGeolocalizacion("FACTURA")
            ' The planner lists the freed invoice, and its order column now shows 0.
            modPermisos.ClsPermisos.loadForm(plan, True).Show()
            Dim fila = plan.dgvComprobantes.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, factura).id = fac.id)
            Assert.Equal("0", CStr(fila.Cells(plan.colOrden.Index).FormattedValue))
        End Using
    End Sub

    <Fact>
    Public Sub Basica_agregar_y_modificar_abren_ambos_armados()
        Dim hr = HojaConBolsas()
        Dim frm = CType(Inicio.Abrir("FrmAdmHojaRutaBasica"), FrmAdmHojaRutaBasica)
        frm.Show()
        Dim titulos = {New FrmHojaDeRuta().Text, New FrmHojaRutaGeolocalizacion("FACTURA").Text}
        Dim vistos = Dialogos.Responder(DialogResult.Cancel, Sub() frm.btnAgregarNuevaHR.PerformClick())
        ' Both the new-sheet and the modify buttons must open the builder and the planner. Each
        ' title must appear among the texts seen.
        Assert.All(titulos, Sub(t) Assert.Contains(vistos, Function(v) v.StartsWith(t)))
        frm.dgvHojaRuta.CurrentCell = frm.dgvHojaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, hoja_ruta).id = hr.id).Cells(0)
        vistos = Dialogos.Responder(DialogResult.Cancel, Sub() frm.btnModificarHoja.PerformClick())
        Assert.All(titulos, Sub(t) Assert.Contains(vistos, Function(v) v.StartsWith(t)))
        frm.Close()
    End Sub

End Class
