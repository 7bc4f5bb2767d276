Imports modEntities
Imports modLogistica
Imports Xunit

<Collection("db")>
Public Class PresupuestosTests

    ''' <summary>
    ''' All helpers go through the session's shared connection; the db collection keeps these tests
    ''' from running alongside others that use it.
    ''' </summary>
    Private ReadOnly conn As MySql.Data.MySqlClient.MySqlConnection = ClsVariablesSesion.Instancia.getConn

    ''' <summary>
    ''' The filling action is optional; the object is inserted with no transaction and returned, and
    ''' callers use its id to link further rows.
    ''' </summary>
    Private Function Nuevo(Of T As {EntidadBase, New})(Optional armar As Action(Of T) = Nothing) As T
        Dim o As New T
        If armar IsNot Nothing Then armar(o)
        o.Insert(conn, Nothing)
        Return o
    End Function

    ''' <summary>
    ''' "P" plus seven upper-case hex digits of a new GUID, such as "P3F9C0B1", so codes differ from
    ''' the admin tests' "A" codes and from rows of earlier runs.
    ''' </summary>
    Private Function Codigo() As String
        Return "P" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper
    End Function

    ''' <summary>A client (with its entity when conEntidad).</summary>
    Private Function NuevoCliente(nombre As String, Optional conEntidad As Boolean = False) As cliente
        ' Without conEntidad the client takes the id of a new, unsaved entidad; tests that later
        ' look up phones or invoices by entidad_id pass True.
        Dim ent = If(conEntidad, Nuevo(Of entidad)(Sub(x) x.ApeyNom = nombre), New entidad)
        ' The given prefix gets a fresh code, so clients built with the same prefix differ and one
        ' can be searched by its full name.
        Return Nuevo(Of cliente)(Sub(x)
                                     x.entidad_id = ent.id
                                     x.ApeyNom = nombre & Codigo()
                                 End Sub)
    End Function

    Private Function NuevoModelo() As modelo
        Dim ma = Nuevo(Of marca)(Sub(m)
                                     m.descripcion = "MARCA " & Codigo()
                                     ' The brand belongs to both vehicles and equipment, so one
                                     ' model helper serves both, and the cached brand list is
                                     ' cleared right after so a list loaded earlier doesn't miss
                                     ' it.
                                     m.pertenece = "VEHICULO,EQUIPO"
                                 End Sub)
        ClsEnumerados.Instancia.lstMarca = Nothing
        Return Nuevo(Of modelo)(Sub(m)
                                    m.nombre = "Modelo"
                                    m.marca_id = ma.id
                                End Sub)
    End Function

    ''' <summary>Runs the action answering each modal form that opens: its btnAceptar is clicked (the answer when it has none).</summary>
    Public Shared Function Aceptar(accion As Action, Optional respuesta As DialogResult = DialogResult.Yes) As List(Of String)
        Dim vistos As New List(Of String)
        ' previos holds the forms already open, so the forms the test keeps open itself, such as
        ' the quote screens, are never answered.
        Dim previos = Application.OpenForms.Cast(Of Form).ToList
        ' A Windows Forms timer ticks on the UI thread inside any message loop, including a modal
        ' dialog's, so it answers dialogs the action opened and is blocked on.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' A copy of OpenForms is walked because answering a form closes it.
                               For Each f In Application.OpenForms.Cast(Of Form).ToList
                                   If previos.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                                   ' The message is read from a non-public msgbox_text field when
                                   ' the form's type has one; each form is recorded as "title:
                                   ' text", or "title: " when there is none.
                                   Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   vistos.Add(f.Text & ": " & If(msg IsNot Nothing, CStr(msg.GetValue(f)), ""))
                                   ' btnAceptar is looked up as a property, which is how Visual
                                   ' Basic exposes WithEvents controls, and is used only when it
                                   ' is a Button.
                                   Dim b = TryCast(f.GetType.GetProperty("btnAceptar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)?.GetValue(f), Button)
                                   Dim txt = TryCast(f.GetType.GetField("txtValor", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)?.GetValue(f), TextBox)
                                   ' An empty visible txtValor is filled with "detalle de prueba"
                                   ' before accepting; the situation test finds this text saved as
                                   ' the observation.
                                   If txt IsNot Nothing AndAlso txt.Visible AndAlso txt.Text = "" Then txt.Text = "detalle de prueba"
                                   If b IsNot Nothing Then
                                       b.PerformClick()
                                   Else
                                       ' Without a Button to click, a form titled "Éxito" that has
                                       ' msgbox_text is closed with OK and any other with
                                       ' respuesta, Yes unless the caller passed another answer
                                       ' such as Cancel.
                                       f.DialogResult = If(msg IsNot Nothing AndAlso f.Text = "Éxito", DialogResult.OK, respuesta)
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            accion()
        Finally
            ' Stopped and disposed in Finally, so the answering ends even when the action throws.
            t.Stop()
            t.Dispose()
        End Try
        Return vistos
    End Function

    Private Shared Sub Tecla(c As Control, k As Keys)
        ' OnKeyDown is protected, so it is called by reflection to raise KeyDown as a pressed key
        ' would; KeyPress and KeyUp are not raised.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New KeyEventArgs(k)})
    End Sub

    Private Function NuevoVehiculo(cli As cliente) As vehiculo
        Dim v = Nuevo(Of vehiculo)(Sub(x)
                                       x.chapa = Codigo()
                                       x.modelo_id = NuevoModelo.id
                                   End Sub)
        ' After the plate is typed, the menu test expects the quote to take the client linked here
        ' through cliente_vehiculo.
        Nuevo(Of cliente_vehiculo)(Sub(x)
                                       x.cliente_id = cli.id
                                       x.vehiculo_id = v.id
                                   End Sub)
        Return v
    End Function

    Private Function NuevoTrabajo(precio As Decimal) As trabajo_precio
        Return Nuevo(Of trabajo_precio)(Sub(t)
                                            t.nro_trabajo = Codigo()
                                            t.descripcion = "Alineación"
                                            t.precio_vta = precio
                                        End Sub)
    End Function

    <Fact>
    Public Sub Menu_presupuesto_de_vehiculo_se_guarda_con_cliente_trabajo_y_vuelta_al_auto()
        Dim cli = NuevoCliente("Cliente ")
        Dim v = NuevoVehiculo(cli)
        ' A check-in at 15000 km that exists before the quote; the saved quote must link to it.
        Dim ve = Nuevo(Of vehiculo_estado)(Sub(x)
                                               x.vehiculo_id = v.id
                                               x.km_actual = 15000
                                               x.fechahora = Now
                                           End Sub)
        Dim tp = NuevoTrabajo(1000)
        Dim frm = CType(Inicio.Abrir("FrmPresupuestoVehiculo"), FrmPresupuestoVehiculo)
        frm.Show()
        ' The number shown before saving is the key used to find the saved quote.
        Dim nro = frm.lblNroPresup.Text
        frm.txtPatente.Text = v.chapa
        ' Enter on the plate can open dialogs, so it runs under Aceptar.
        Aceptar(Sub() Tecla(frm.txtPatente, Keys.Enter))
        frm.txtTrabajo.Text = tp.nro_trabajo
        Tecla(frm.txtTrabajo, Keys.Enter)
        ' The label must show the 1000 job as currency in the current culture, the same format the
        ' expected string uses.
        Assert.Equal(String.Format("{0:c}", 1000D), frm.lblTotal.Text)
        ' PerformButtonClick runs the button part of a ToolStripSplitButton, not its drop-down.
        Dim vistos = Aceptar(Sub() frm.btnAceptar.PerformButtonClick())
        Dim p = EntidadBase.FillOne(Of presupuesto)("SELECT * FROM presupuesto WHERE nro_presupuesto = @p0", conn, Nothing, nro)
        Assert.True(p IsNot Nothing, String.Join(" | ", vistos))
        Assert.Equal(cli.id, p.entidad_id)
        Assert.Equal(v.id, p.vehiculo_id)
        Dim l = p.lstPresupuestoLinea.Single
        Assert.Equal(tp.id, l.trabajo_precio_id)
        Assert.Equal(1000D, l.vTotalLinea)
        Assert.Equal(ve.id, p.VehiculoEstadoPresupuesto.vehiculo_estado_id)
        Assert.Contains(vistos, Function(x) x.Contains(nro))
        ' After saving, the screen shows a new number ready for the next quote, and one dialog
        ' seen must name the saved one.
        Assert.NotEqual(nro, frm.lblNroPresup.Text)
        For Each f In Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).ToList : f.Close() : Next
        frm.Close()
    End Sub

    Private Function NuevoEquipo(cli As cliente) As equipo
        Dim eq = Nuevo(Of equipo)(Sub(e)
                                      e.codigo = Codigo()
                                      e.modelo_id = NuevoModelo.id
                                  End Sub)
        Nuevo(Of cliente_equipo)(Sub(x)
                                     x.cliente_id = cli.id
                                     x.equipo_id = eq.id
                                 End Sub)
        Return eq
    End Function

    <Fact>
    Public Sub Menu_presupuesto_de_equipo_se_guarda_con_cliente_trabajo_y_vencimiento()
        Dim cli = NuevoCliente("Cliente ")
        Dim eq = NuevoEquipo(cli)
        Dim tp = NuevoTrabajo(250)
        Dim frm = CType(Inicio.Abrir("FrmPresupuestoEquipo"), FrmPresupuestoEquipo)
        frm.Show()
        Dim nro = frm.lblNroPresup.Text
        frm.txtEquipo.Text = eq.codigo
        Aceptar(Sub() Tecla(frm.txtEquipo, Keys.Enter))
        frm.txtTrabajo.Text = tp.nro_trabajo
        Tecla(frm.txtTrabajo, Keys.Enter)
        ' Enter is pressed twice on the same code; the 500 total below expects the 250 job to be
        ' added twice.
        Tecla(frm.txtTrabajo, Keys.Enter)
        Dim vistos = Aceptar(Sub() frm.btnAceptar.PerformButtonClick())
        Dim p = EntidadBase.FillOne(Of presupuesto)("SELECT * FROM presupuesto WHERE nro_presupuesto = @p0", conn, Nothing, nro)
        Assert.True(p IsNot Nothing, String.Join(" | ", vistos))
        Assert.Equal(cli.id, p.entidad_id)
        Assert.Equal(eq.id, p.equipo_id)
        Assert.Equal(500D, p.vPrecioTotal)
        ' The stored vencimiento is one week from today as dd/MM/yyyy text.
        Assert.Equal(Date.Today.AddDays(7).ToString("dd/MM/yyyy"), p.getAdicional("vencimiento"))
        For Each f In Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).ToList : f.Close() : Next
        frm.Close()
    End Sub

    Private Function NuevoPresupuesto(cli As cliente, precio As Decimal) As presupuesto
        Dim c As New ClsPresupuesto
        c.Presupuesto.Cliente = cli
        c.Presupuesto.Vehiculo = NuevoVehiculo(cli)
        ' One job line with order 0, saved in a transaction committed here so the admin screens
        ' can find it.
        c.AgregarLinea(NuevoTrabajo(precio), Nothing, 0)
        c.IniciarTrn()
        c.PersistirPresupuestoVehiculo()
        c.gettrn.Commit()
        Return c.Presupuesto
    End Function

    Private Function AbrirAdmVehiculos(p As presupuesto) As FrmAdmPresupuestosVehiculos
        Dim frm = CType(Inicio.Abrir("FrmAdmPresupuestosVehiculos"), FrmAdmPresupuestosVehiculos)
        frm.Show()
        frm.btnBuscar.PerformClick()
        Seleccionar(frm.dgvPresupuestos, p)
        Return frm
    End Function

    Private Shared Sub Seleccionar(dgv As DataGridView, p As presupuesto)
        ' Single fails when the quote is missing from the grid or listed twice; clearing first
        ' leaves this row as the only selected and current one.
        Dim fila = dgv.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, presupuesto).id = p.id)
        dgv.ClearSelection()
        dgv.CurrentCell = fila.Cells(1)
        fila.Selected = True
    End Sub

    <Fact>
    Public Sub Administrar_presupuestos_busca_registra_situacion_y_finaliza_advertencia()
        Dim cli = NuevoCliente("Cliente ")
        Dim p = NuevoPresupuesto(cli, 300)
        ' Two unique characteristics: a situation to register and a GENERADO MECANICO warning
        ' linked at once with no end, which the screen is expected to offer to finish.
        Dim sit = caracteristica.getCaracteristica("PRESUPUESTO.SITUACION", "EN ESPERA " & Codigo(), True, False)
        Dim adv = caracteristica.getCaracteristica("PRESUPUESTO.GENERADO MECANICO", "REVISAR " & Codigo(), True, False)
        Nuevo(Of presupuesto_caracteristica)(Sub(x)
                                                 x.presupuesto_id = p.id
                                                 x.caracteristica_id = adv.id
                                                 x.inicio = Now
                                             End Sub)
        ' Cleared after the inserts so the menus list the new values.
        ClsEnumerados.Instancia.lstCaracteristica = Nothing
        Dim frm = AbrirAdmVehiculos(p)

        ' The drop-down is shown before its items are read, and the item is matched by the end of
        ' its text.
        frm.btnPresupuestoSituacion.ShowDropDown()
        Dim item = frm.btnPresupuestoSituacion.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text.EndsWith(sit.descripcion))
        ' Aceptar fills the observation with "detalle de prueba", which the saved characteristic
        ' must carry as observacion_inicio.
        Aceptar(Sub() item.PerformClick())
        Dim pcs = presupuesto.FillById(p.id, conn).lst_PresupuestoCaracteristica
        Assert.Contains(pcs, Function(x) x.caracteristica_id = sit.id AndAlso x.observacion_inicio = "detalle de prueba")

        Seleccionar(frm.dgvPresupuestos, p)
        frm.btnPrespuestoAdvertencia.ShowDropDown()
        ' The finish item reads "Finalizar: " followed by the warning's description.
        Dim fin = frm.btnPrespuestoAdvertencia.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Finalizar: " & adv.descripcion)
        Aceptar(Sub() fin.PerformClick())
        Dim cerrada = presupuesto.FillById(p.id, conn).lst_PresupuestoCaracteristica.Single(Function(x) x.caracteristica_id = adv.id)
        ' Finishing must set fin to a value other than FIN_ABIERTA and record the session user as
        ' usuario_fin_id.
        Assert.NotEqual(presupuesto_caracteristica.FIN_ABIERTA, cerrada.fin)
        Assert.Equal(ClsVariablesSesion.Instancia.Usuario.id, cerrada.usuario_fin_id)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Administrar_presupuestos_modifica_duplica_y_factura()
        Dim cli = NuevoCliente("Cliente ")
        Dim p = NuevoPresupuesto(cli, 300)
        ' User 1 gets MODIFICAR PRESUPUESTO straight in the table before the screen opens.
        EntidadBase.Ejecutar("INSERT INTO usuario_permiso (usuario_id, permiso) VALUES (1, 'MODIFICAR PRESUPUESTO')", conn, Nothing)
        Dim frm = AbrirAdmVehiculos(p)

        Aceptar(Sub() frm.btnModificar.PerformClick())
        Seleccionar(frm.dgvPresupuestos, p)
        Dim vistos = Aceptar(Sub() frm.btnDuplicar.PerformClick())
        ' The duplicate's dialog has the title "Nuevo presupuesto (copia de N)" and an empty or
        ' missing message, so Aceptar recorded, for quote 123, "Nuevo presupuesto (copia de 123):
        ' ".
        Assert.Contains("Nuevo presupuesto (copia de " & p.nro_presupuesto & "): ", vistos)
        ' Ordered by id, the original comes first and the copy second; the copy has its own number
        ' but the same 300 total.
        Dim copias = EntidadBase.FillList(Of presupuesto)("SELECT * FROM presupuesto WHERE entidad_id = @p0 ORDER BY id", conn, Nothing, cli.id)
        Assert.Equal(2, copias.Count)
        Assert.NotEqual(p.nro_presupuesto, copias(1).nro_presupuesto)
        Assert.Equal(300D, copias(1).vPrecioTotal)

        frm = AbrirAdmVehiculos(p)
        Aceptar(Sub() frm.btnCargarFactura.PerformClick())
        Dim f = EntidadBase.FillOne(Of factura)("SELECT * FROM factura WHERE entidad_id = @p0", conn, Nothing, cli.id)
        Assert.True(f IsNot Nothing)
        ' This invoice must be conciliado, and the quote must no longer count as not invoiced.
        Assert.True(f.conciliado)
        Assert.False(presupuesto.FillById(p.id, conn).v_NoFacturado)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Presupuesto_nuevo_desde_la_administracion_se_suma_a_lo_buscado()
        Dim cli = NuevoCliente("Cliente ")
        ' A second quote of the client, so the grid holds rows besides the selected one.
        Dim p = NuevoPresupuesto(cli, 300), otro = NuevoPresupuesto(cli, 400)
        Dim v = NuevoVehiculo(cli), tp = NuevoTrabajo(500)
        Nuevo(Of vehiculo_estado)(Sub(x)
                                      x.vehiculo_id = v.id
                                      x.fechahora = Now
                                  End Sub)
        Dim frm = AbrirAdmVehiculos(p)
        ' The row count before the new quote; the grid must grow by exactly one for it.
        Dim antes = frm.dgvPresupuestos.Rows.Count
        Dim hecho = False
        ' The quote form opens modally; hecho lets the step run only once, since the timer keeps
        ' ticking while the step's nested dialogs are open and the form is still there.
        Aceptando(Of FrmPresupuestoVehiculo)(Sub(f)
                                                 If hecho Then Return
                                                 hecho = True
                                                 f.txtPatente.Text = v.chapa
                                                 Aceptar(Sub() Tecla(f.txtPatente, Keys.Enter))
                                                 f.txtTrabajo.Text = tp.nro_trabajo
                                                 Tecla(f.txtTrabajo, Keys.Enter)
                                                 Aceptar(Sub() f.btnAceptar.PerformButtonClick())
                                             End Sub, Sub() frm.btnPresupNuevo.PerformClick())
        ' The client's newest quote is the one just made from the menu.
        Dim creado = EntidadBase.FillOne(Of presupuesto)("SELECT * FROM presupuesto WHERE entidad_id = @p0 ORDER BY id DESC LIMIT 1", conn, Nothing, cli.id)
        Dim ids = frm.dgvPresupuestos.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, presupuesto).id).ToList
        Assert.Equal(antes + 1, ids.Count)
        Assert.Contains(otro.id, ids)
        Assert.Contains(creado.id, ids)
        ' Ubicar uno fuera de las fechas con una fila elegida lo suma a lo buscado, no a lo elegido.
        Dim viejo = NuevoPresupuesto(cli, 600)
        ' Dated a year back, viejo falls outside the search's dates; RefrescarPresupuestos then
        ' gets it while p is the selected row.
        EntidadBase.Ejecutar("UPDATE presupuesto SET fechahora = @p0 WHERE id = @p1", conn, Nothing, Date.Today.AddYears(-1), viejo.id)
        Seleccionar(frm.dgvPresupuestos, p)
        frm.RefrescarPresupuestos(presupuesto.FillById(viejo.id, conn))
        ids = frm.dgvPresupuestos.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, presupuesto).id).ToList
        ' antes + 2 counts the quote made from the menu and viejo.
        Assert.Equal(antes + 2, ids.Count)
        Assert.Contains(otro.id, ids)
        Assert.Contains(viejo.id, ids)
        CerrarReportes()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Presupuesto_nuevo_desde_la_administracion_va_a_las_ordenes_del_cliente()
        Dim cli = NuevoCliente("Cliente ")
        Dim p = NuevoPresupuesto(cli, 300), v = NuevoVehiculo(cli)
        Dim o = Nuevo(Of orden)(Sub(x)
                                    x.nro_orden = Codigo()
                                    x.vehiculo_id = v.id
                                    x.cliente_id = cli.id
                                    x.fecha_hora = Now
                                End Sub)
        Dim frm = AbrirAdmVehiculos(p)
        ' The order screens already open, so the one the button opens can be told apart.
        Dim abiertas = Application.OpenForms.OfType(Of FrmAdmOrdenesTrabajoVenta).ToList
        Aceptando(Of FrmPresupuestoVehiculo)(Sub(f)
                                                 ' Finally closes the quote form even when a step
                                                 ' fails, so its modal loop ends and the action
                                                 ' returns.
                                                 Try
                                                     f.txtPatente.Text = v.chapa
                                                     Aceptar(Sub() Tecla(f.txtPatente, Keys.Enter))
                                                     f.dgvOrdenesTrabajo.CurrentCell = f.dgvOrdenesTrabajo.Rows(0).Cells(0)
                                                     f.btnGestionClienteOT.PerformClick()
                                                 Finally
                                                     f.Close()
                                                 End Try
                                             End Sub, Sub() frm.btnPresupNuevo.PerformClick())
        ' Single fails unless exactly one new order screen opened; its selected row must be order
        ' o.
        Dim adm = Application.OpenForms.OfType(Of FrmAdmOrdenesTrabajoVenta).Single(Function(f) Not abiertas.Contains(f))
        Assert.Equal(o.id, CType(adm.dgvOTrabajo.SelectedRows.Cast(Of DataGridViewRow).Single.DataBoundItem, orden).id)
        adm.Close()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Administrar_presupuestos_de_equipos_busca_imprime_muestra_historial_exporta_y_abre_uno_nuevo()
        Dim cli = NuevoCliente("Cliente ")
        Dim c As New ClsPresupuesto
        c.Presupuesto.Cliente = cli
        c.Presupuesto.Equipo = NuevoEquipo(cli)
        ' Jobs of 120 and 80 with orders 1 and 2 give a two-line quote totalling 200.
        c.AgregarLinea(NuevoTrabajo(120), Nothing, 1)
        c.AgregarLinea(NuevoTrabajo(80), Nothing, 2)
        c.IniciarTrn()
        c.PersistirPresupuestoEquipo()
        c.gettrn.Commit()
        Dim p = c.Presupuesto
        Dim sit = caracteristica.getCaracteristica("PRESUPUESTO.SITUACION", "LLAMAR " & Codigo(), True, False)
        Nuevo(Of presupuesto_caracteristica)(Sub(x)
                                                 x.presupuesto_id = p.id
                                                 x.caracteristica_id = sit.id
                                                 x.inicio = Now
                                                 x.observacion_inicio = "llamar el lunes"
                                             End Sub)
        Dim frm = CType(Inicio.Abrir("FrmAdmPresupuestosEquipos"), FrmAdmPresupuestosEquipos)
        frm.Show()
        frm.btnBuscar.PerformClick()
        Seleccionar(frm.dgvPresupuestos, p)

        frm.btnReimprimirPresupuesto.PerformClick()
        Dim rpt = Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).Last
        ' The reprint's data is a DataTable with one row per line, whose Subtotal column must add
        ' up to 120 + 80 = 200.
        Assert.Equal(2, CType(rpt.ReportViewer1.Report.DataSource, DataTable).Rows.Count)
        Assert.Equal(200D, CType(rpt.ReportViewer1.Report.DataSource, DataTable).Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("Subtotal"))))
        rpt.Close()

        Seleccionar(frm.dgvPresupuestos, p)
        frm.btnPresupuestoDialogos.PerformClick()
        Dim dlg = Application.OpenForms.OfType(Of modComunicacion.FrmDialogos).Single
        ' The dialogs form must hold one RichTextBox whose text includes the situation's
        ' observation.
        Dim hist = dlg.Controls.OfType(Of RichTextBox).Single.Text
        Assert.True(hist.Contains("llamar el lunes"), hist)
        dlg.Close()

        frm.btnExportarExcel.PerformClick()
        ' Forms without a Button named btnAceptar are closed here with Cancel; one form seen must
        ' have a title starting with "Presupuesto".
        Dim vistos = Aceptar(Sub() frm.btnPresupNuevo.PerformClick(), DialogResult.Cancel)
        Assert.Contains(vistos, Function(x) x.StartsWith("Presupuesto"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Facturar_tramite_factura_el_presupuesto_confirmado_al_cliente_del_tramite()
        ' Made with its entity, since the invoice is looked up below by the entity's id.
        Dim cli = NuevoCliente("Asegurado ", True)
        Dim srv = Nuevo(Of servicio)(Sub(x) x.nombre = "Trámite de seguro")
        ' Deleting and inserting again with sucursal_id 0 leaves one row holding this test's
        ' service, and lstServicio is cleared so it is read anew.
        EntidadBase.Ejecutar("DELETE FROM parametro WHERE nombre = 'ID_SERVICIO_PARA_FACTURA_TRAMITE_CLIENTE'", conn, Nothing)
        EntidadBase.Ejecutar("INSERT INTO parametro (nombre, valor, sucursal_id) VALUES ('ID_SERVICIO_PARA_FACTURA_TRAMITE_CLIENTE', @p0, 0)", conn, Nothing, srv.id)
        ClsEnumerados.Instancia.lstServicio = Nothing
        ' A conciliado point of sale for branch 1 is added only when none exists.
        If EntidadBase.FillOne(Of pto_vta)("SELECT * FROM pto_vta WHERE sucursal_id = 1 AND conciliado = 1", conn, Nothing) Is Nothing Then
            Nuevo(Of pto_vta)(Sub(x)
                                  x.nro = 7
                                  x.sucursal_id = 1
                                  x.conciliado = True
                              End Sub)
        End If
        Dim p = NuevoPresupuesto(cli, 400)
        Dim t = Nuevo(Of tramite)(Sub(x) x.cliente_id = cli.id)
        Nuevo(Of tramite_linea)(Sub(x)
                                    x.tramite_id = t.id
                                    x.presupuesto_id = p.id
                                End Sub)
        ' Both characteristics are ensured; the TRAMITE one is linked to the quote already closed,
        ' its fin being the current time as "yyyy-MM-dd HH:mm:ss".
        Dim car = caracteristica.getCaracteristica("PRESUPUESTO.TRAMITE", "TRAMITE", True, False)
        caracteristica.getCaracteristica("PRESUPUESTO.FACTURADO", "FACTURADO", True, False)
        ClsEnumerados.Instancia.lstCaracteristica = Nothing
        Nuevo(Of presupuesto_caracteristica)(Sub(x)
                                                 x.presupuesto_id = p.id
                                                 x.caracteristica_id = car.id
                                                 x.inicio = Now
                                                 x.fin = Now.ToString("yyyy-MM-dd HH:mm:ss")
                                             End Sub)
        Dim frm = AbrirAdmVehiculos(p)
        Dim vistos = Aceptar(Sub() frm.btnFacturarTramite.PerformClick())
        ' Searched by cli.entidad_id, not cli.id as elsewhere; the lines must total the quote's
        ' 400.
        Dim f = EntidadBase.FillOne(Of factura)("SELECT * FROM factura WHERE entidad_id = @p0", conn, Nothing, cli.entidad_id)
        Assert.True(f IsNot Nothing, String.Join(" | ", vistos))
        Assert.Equal(400D, f.lst_FacturaLinea.Sum(Function(x) x.cantidad * x.precio))
        Assert.False(presupuesto.FillById(p.id, conn).v_NoFacturado)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Equipo_de_varios_clientes_toma_el_elegido_y_su_unica_sucursal()
        ' The prefixes "A" and "B" put cli ahead of otro by name; the equipment is linked to both,
        ' and only cli has a branch.
        Dim cli = NuevoCliente("A Cliente ")
        Dim otro = NuevoCliente("B Cliente ")
        Dim suc = Nuevo(Of cliente_sucursal)(Sub(s)
                                                 s.cliente_id = cli.id
                                                 s.nombre = "Planta"
                                             End Sub)
        Dim mo = NuevoModelo()
        Dim eq = Nuevo(Of equipo)(Sub(e)
                                      e.codigo = Codigo()
                                      e.modelo_id = mo.id
                                  End Sub)
        For Each c In {cli, otro}
            Nuevo(Of cliente_equipo)(Sub(x)
                                         x.cliente_id = c.id
                                         x.equipo_id = eq.id
                                     End Sub)
        Next
        Dim p As New ClsPresupuesto
        ' The code goes in lower case, so the lookup must match regardless of case; any dialog it
        ' opens is accepted.
        Aceptar(Sub() p.getEquipo(eq.codigo.ToLower, False))
        Assert.Equal(cli.id, p.Presupuesto.Cliente.id)
        ' The quote must take cli and its single branch.
        Assert.Equal(suc.id, p.Presupuesto.cliente_sucursal_id)
        Assert.Equal(cli.id, p.Presupuesto.Cliente.id)
        Assert.Equal(suc.id, p.Presupuesto.cliente_sucursal_id)
    End Sub

    <Fact>
    Public Sub Equipo_de_otro_cliente_si_no_se_acepta_la_advertencia_queda_sin_cliente_ni_sucursal()
        Dim cli = NuevoCliente("Cliente ", True)
        Dim otro = NuevoCliente("Otro Cliente ", True)
        ' otro has two branches, so no single branch follows from choosing it.
        For Each n In {"Planta", "Depósito"}
            Nuevo(Of cliente_sucursal)(Sub(s)
                                           s.cliente_id = otro.id
                                           s.nombre = n
                                       End Sub)
        Next
        Dim frm = FormEquipo(NuevoEquipo(cli), 100)
        frm.btnBuscarCliente.PerformClick()
        Dim vistos As New List(Of String)
        ' In the client search otro's full name is typed and accepted, the grid chooser is
        ' accepted, and any other form, the warning included, is answered No and its title kept.
        Aceptando(Of Form)(Sub(f)
                               If TypeOf f Is modEntidad.DlgCliente Then
                                   CType(f, modEntidad.DlgCliente).txtBuscar.Text = otro.ApeyNom
                                   CType(f, modEntidad.DlgCliente).btnAceptar.PerformClick()
                               ElseIf TypeOf f Is modFunciones.FrmGrillaConBuscador Then
                                   CType(f, modFunciones.FrmGrillaConBuscador).btnAceptar.PerformClick()
                               Else
                                   vistos.Add(f.Text)
                                   f.DialogResult = DialogResult.No
                                   f.Close()
                               End If
                           End Sub, Sub() frm.btnBuscarCliente.PerformClick())
        Assert.Contains("Advertencia", vistos)
        ' Refusing the warning leaves the quote with client id 0 and branch 0.
        Assert.Equal(0, frm.Cls.Presupuesto.Cliente.id)
        Assert.Equal(0, frm.Cls.Presupuesto.cliente_sucursal_id)
        frm.Close()
    End Sub

    ''' <summary>The vehicle quote form as the menu opens it, with the client's vehicle (and a recent check-in) and one job loaded.</summary>
    Private Function FormVehiculo(cli As cliente, precio As Decimal, Optional conVueltaAuto As Boolean = True) As FrmPresupuestoVehiculo
        ' A new vehicle linked to the client; with conVueltaAuto a check-in dated now and without
        ' km is added for the quote to take.
        Dim v = NuevoVehiculo(cli)
        If conVueltaAuto Then Nuevo(Of vehiculo_estado)(Sub(x)
                                                            x.vehiculo_id = v.id
                                                            x.fechahora = Now
                                                        End Sub)
        Dim frm = CType(Inicio.Abrir("FrmPresupuestoVehiculo"), FrmPresupuestoVehiculo)
        frm.Show()
        frm.txtPatente.Text = v.chapa
        Aceptar(Sub() Tecla(frm.txtPatente, Keys.Enter))
        frm.txtTrabajo.Text = NuevoTrabajo(precio).nro_trabajo
        Tecla(frm.txtTrabajo, Keys.Enter)
        Return frm
    End Function

    Private Shared Sub CerrarReportes()
        For Each f In Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).ToList : f.Close() : Next
    End Sub

    <Fact>
    Public Sub Presupuesto_de_vehiculo_guarda_y_genera_la_orden_de_trabajo()
        Dim cli = NuevoCliente("Cliente ")
        Dim frm = FormVehiculo(cli, 700)
        ' A product line besides the job: the order's product and job lines both pass the quote's check-in link.
        Dim pr = Nuevo(Of producto)(Sub(x)
                                        x.descripcion = "Aceite " & Codigo()
                                        x.cod_bar = Codigo()
                                        x.precio = 50
                                    End Sub)
        ' The product goes in by barcode, 50 on top of the 700 job.
        frm.txtProducto.Text = pr.cod_bar
        Tecla(frm.txtProducto, Keys.Enter)
        Dim nro = frm.lblNroPresup.Text
        Dim vistos = Aceptar(Sub() frm.btnGenerarOrden.PerformClick())
        Dim p = EntidadBase.FillOne(Of presupuesto)("SELECT * FROM presupuesto WHERE nro_presupuesto = @p0", conn, Nothing, nro)
        Assert.True(p IsNot Nothing, String.Join(" | ", vistos))
        Dim o = EntidadBase.FillOne(Of orden)("SELECT * FROM orden WHERE cliente_id = @p0", conn, Nothing, cli.id)
        Assert.True(o IsNot Nothing, String.Join(" | ", vistos))
        Assert.Equal(p.vehiculo_id, o.vehiculo_id)
        ' 700 + 50 = 750, so both lines reached the order.
        Assert.Equal(750D, o.v_precioTotal)
        ' The recent check-in picked for the quote (no km loaded) is linked to the quote itself.
        Assert.Equal(p.vehiculo_id, p.VehiculoEstadoPresupuesto.Vehiculo_estado.vehiculo_id)
        CerrarReportes()
        frm.Close()
    End Sub

    ''' <summary>Runs the action doing the step on each modal T that opens meanwhile.</summary>
    Private Shared Sub Aceptando(Of T As Form)(paso As Action(Of T), accion As Action)
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' Only visible modal forms of type T get the step, on every tick
                                ' while they stay open, so the step must close the form or guard
                                ' itself.
                                For Each f In Application.OpenForms.OfType(Of T).Where(Function(x) x.Visible AndAlso x.Modal).ToList
                                    paso(f)
                                Next
                            End Sub
        tm.Start()
        Try
            accion()
        Finally
            ' Disposing ends the ticks once the action returns or throws.
            tm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Vuelta_al_auto_nueva_se_carga_en_su_editor_y_se_guarda_con_el_presupuesto()
        Dim cli = NuevoCliente("Cliente ")
        ' No check-in is made beforehand, so the check-in editor is filled here with 42000 km.
        Dim frm = FormVehiculo(cli, 500, False)
        Dim nro = frm.lblNroPresup.Text
        Aceptando(Of FrmVehiculoEstado)(Sub(f)
                                            f.txtkmActual.Text = "42000"
                                            f.btnAceptar.PerformClick()
                                        End Sub, Sub() frm.btnVueltaAuto.PerformClick())
        Aceptar(Sub() frm.btnAceptar.PerformButtonClick())
        Dim p = EntidadBase.FillOne(Of presupuesto)("SELECT * FROM presupuesto WHERE nro_presupuesto = @p0", conn, Nothing, nro)
        Dim ve = p.VehiculoEstadoPresupuesto.Vehiculo_estado
        Assert.Equal(42000D, ve.km_actual)
        Assert.Equal(p.vehiculo_id, ve.vehiculo_id)
        CerrarReportes()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Orden_agil_desde_presupuesto_de_vehiculo_y_de_equipo_queda_supervisada_y_avisa_por_SMS()
        Dim cli = NuevoCliente("Cliente ", True)
        Dim tel = Nuevo(Of telefono)(Sub(x)
                                         x.entidad_id = cli.entidad_id
                                         ' The SMS is expected with the area code's leading zero
                                         ' dropped: "0351" and "151234567" give
                                         ' "telefono=351151234567".
                                         x.cod_area = "0351"
                                         x.numero = "15" & New Random().Next(1000000, 9999999)
                                     End Sub)
        ' GetValor runs first so the UPDATE has a row; Finally sets the value back to NO.
        parametro.GetValor("USA_SMS_ORDEN_SUPERVISADA", "NO", "prueba")
        EntidadBase.Ejecutar("UPDATE parametro SET valor = 'SI' WHERE nombre = 'USA_SMS_ORDEN_SUPERVISADA'", conn, Nothing)
        ' One second back, so SMS files written by this test are picked by their last write time.
        Dim desde = Date.Now.AddSeconds(-1)
        Dim frm = FormVehiculo(cli, 900)
        Dim frmEq = FormEquipo(NuevoEquipo(cli), 400)
        Try
            Aceptar(Sub() frm.btnGenerarOrdenAgil.PerformClick())
            ' The equipment's fast order opens the state form, where the next service date is
            ' checked and accepted while Aceptar answers the other dialogs.
            Aceptando(Of FrmEquipoEstado)(Sub(f)
                                              f.dtpProximoServicio.Checked = True
                                              f.btnAceptar.PerformClick()
                                          End Sub, Sub() Aceptar(Sub() frmEq.btnGenerarOrdenAgil.PerformClick()))
        Finally
            EntidadBase.Ejecutar("UPDATE parametro SET valor = 'NO' WHERE nombre = 'USA_SMS_ORDEN_SUPERVISADA'", conn, Nothing)
        End Try
        Dim ordenes = EntidadBase.FillList(Of orden)("SELECT * FROM orden WHERE cliente_id = @p0", conn, Nothing, cli.id)
        Assert.Equal(2, ordenes.Count)
        Dim sms = IO.Directory.GetFiles(SmsGateway.Registro.Carpeta).Where(Function(f) IO.File.GetLastWriteTime(f) >= desde).Select(Function(f) IO.File.ReadAllText(f))
        For Each o In ordenes
            Assert.Equal("SUPERVISADA", o.v_Estado)
            ' Each order must be SUPERVISADA and have an SMS carrying the phone and its order
            ' number.
            Assert.Contains(sms, Function(x) x.Contains("telefono=351" & tel.numero) AndAlso x.Contains(o.nro_orden))
        Next
        CerrarReportes()
        frm.Close()
        frmEq.Close()
    End Sub

    ''' <summary>The equipment quote form as the menu opens it, with the equipment (and so its client) and one job loaded.</summary>
    Private Function FormEquipo(eq As equipo, precio As Decimal) As FrmPresupuestoEquipo
        Dim frm = CType(Inicio.Abrir("FrmPresupuestoEquipo"), FrmPresupuestoEquipo)
        frm.Show()
        frm.txtEquipo.Text = eq.codigo
        Aceptar(Sub() Tecla(frm.txtEquipo, Keys.Enter))
        frm.txtTrabajo.Text = NuevoTrabajo(precio).nro_trabajo
        Tecla(frm.txtTrabajo, Keys.Enter)
        Return frm
    End Function

    <Fact>
    Public Sub Presupuesto_de_equipo_pide_su_estado_guarda_y_genera_la_orden()
        Dim cli = NuevoCliente("Cliente ")
        Dim eq = NuevoEquipo(cli)
        Dim frm = FormEquipo(eq, 350)
        Dim nro = frm.lblNroPresup.Text
        Dim servicio = Date.Today.AddMonths(6)
        Dim vistos As New List(Of String)
        Aceptando(Of FrmEquipoEstado)(Sub(f)
                                          f.dtpProximoServicio.Checked = True
                                          f.dtpProximoServicio.Value = servicio
                                          f.btnAceptar.PerformClick()
                                      End Sub, Sub() vistos = Aceptar(Sub() frm.btnGenerarOrden.PerformClick()))
        Dim p = EntidadBase.FillOne(Of presupuesto)("SELECT * FROM presupuesto WHERE nro_presupuesto = @p0", conn, Nothing, nro)
        Assert.True(p IsNot Nothing, String.Join(" | ", vistos))
        ' The saved state carries the date set in the form and belongs to the quote's equipment.
        Assert.Equal(servicio, p.EquipoEstadoPresupuesto.Equipo_estado.proximo_servicio)
        Assert.Equal(eq.id, p.EquipoEstadoPresupuesto.Equipo_estado.equipo_id)
        Dim o = EntidadBase.FillOne(Of orden)("SELECT * FROM orden WHERE cliente_id = @p0", conn, Nothing, cli.id)
        Assert.Equal(eq.id, o.equipo_id)
        Assert.Equal(350D, o.v_precioTotal)
        CerrarReportes()
        frm.Close()
    End Sub

    ''' <summary>Runs the action doing the step on each modal T that opens meanwhile, and answering Yes to any other.</summary>
    Private Shared Sub Respondiendo(Of T As Form)(paso As Action(Of T), accion As Action)
        ' Taking every Form means each visible modal form is handled: those of type T get the
        ' step, the rest are closed with Yes.
        Aceptando(Of Form)(Sub(f)
                               If TypeOf f Is T Then
                                   paso(CType(f, T))
                               Else
                                   f.DialogResult = DialogResult.Yes
                                   f.Close()
                               End If
                           End Sub, accion)
    End Sub

    <Fact>
    Public Sub Presupuesto_de_vehiculo_modifica_el_vehiculo_y_lo_guarda()
        Dim cli = NuevoCliente("Cliente ")
        Dim frm = FormVehiculo(cli, 100)
        Dim nro = frm.lblNroPresup.Text
        Respondiendo(Of FrmVehiculo)(Sub(f)
                                         f.txtDescripcion.Text = "GRIS PLATA"
                                         f.btnAceptarSel.PerformClick()
                                     End Sub, Sub() frm.btnModificarVehiculo.PerformClick())
        Aceptar(Sub() frm.btnAceptar.PerformButtonClick())
        Dim p = EntidadBase.FillOne(Of presupuesto)("SELECT * FROM presupuesto WHERE nro_presupuesto = @p0", conn, Nothing, nro)
        Dim v = EntidadBase.FillOne(Of vehiculo)("SELECT * FROM vehiculo WHERE id = @p0", conn, Nothing, p.vehiculo_id)
        Assert.Equal("GRIS PLATA", v.descripcion)
        ' The description change must not lose the vehicle's model.
        Assert.True(v.modelo_id > 0)
        CerrarReportes()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Presupuesto_de_vehiculo_modifica_el_cliente_y_sus_telefonos()
        Dim cli = NuevoCliente("Cliente ", True)
        Dim tel = Nuevo(Of telefono)(Sub(x)
                                         x.entidad_id = cli.entidad_id
                                         x.cod_area = "0351"
                                         x.numero = "4111111"
                                     End Sub)
        Dim frm = FormVehiculo(cli, 100)
        ' The new name includes the client's id, so it is unique; the quote's label and the saved
        ' client must both show it.
        Respondiendo(Of modEntidad.FrmAsociado)(Sub(f)
                                                    f.txtApeyNom.Text = "Gomez Ana " & cli.id
                                                    f.btnAceptar.PerformClick()
                                                End Sub, Sub() frm.btnModificarCliente.PerformClick())
        Assert.Equal("Gomez Ana " & cli.id, frm.lblCliente.Text)
        Assert.Equal("Gomez Ana " & cli.id, EntidadBase.FillOne(Of cliente)("SELECT * FROM cliente WHERE id = @p0", conn, Nothing, cli.id).ApeyNom)

        Respondiendo(Of modWebServices.FrmTelefonoSeleccion)(Sub(f)
                                                                 f.dgvTelefonos.Rows(0).Cells("colNumero").Value = "4222222"
                                                                 f.Close()
                                                             End Sub, Sub() GetType(FrmPresupuestoVehiculo).GetMethod("LinkLblTelefono_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {frm.LinkLblTelefono, Nothing}))
        Assert.Equal("4222222", EntidadBase.FillOne(Of telefono)("SELECT * FROM telefono WHERE id = @p0", conn, Nothing, tel.id).numero)
        Assert.Contains("4222222", frm.LinkLblTelefono.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Presupuesto_de_vehiculo_muestra_las_ordenes_recientes_del_vehiculo_y_va_a_las_del_cliente()
        Dim cli = NuevoCliente("Cliente ")
        Dim v = NuevoVehiculo(cli)
        ' The client's first order of the day, of no vehicle, comes before the one gone to.
        Nuevo(Of orden)(Sub(x)
                            x.nro_orden = Codigo()
                            x.cliente_id = cli.id
                            x.fecha_hora = Date.Today
                        End Sub)
        Dim o = Nuevo(Of orden)(Sub(x)
                                    x.nro_orden = Codigo()
                                    x.vehiculo_id = v.id
                                    x.cliente_id = cli.id
                                    x.fecha_hora = Now
                                End Sub)
        Dim tp = NuevoTrabajo(100)
        Nuevo(Of orden_trabajo)(Sub(x)
                                    x.orden_id = o.id
                                    x.trabajo_precio_id = tp.id
                                End Sub)
        Dim frm = CType(Inicio.Abrir("FrmPresupuestoVehiculo"), FrmPresupuestoVehiculo)
        frm.Show()
        ' The recent orders grid stays hidden until a vehicle is loaded.
        Assert.False(frm.dgvOrdenesTrabajo.Visible)
        frm.txtPatente.Text = v.chapa
        Aceptar(Sub() Tecla(frm.txtPatente, Keys.Enter))
        Assert.True(frm.dgvOrdenesTrabajo.Visible)
        ' Only the order of this vehicle is listed; the client's other order of today has none.
        Assert.Equal(o.id, CType(frm.dgvOrdenesTrabajo.Rows.Cast(Of DataGridViewRow).Single.DataBoundItem, orden).id)
        ' "Ir a Gestion Cliente": the client's orders (client mode, where new ones are made) on the order.
        frm.dgvOrdenesTrabajo.CurrentCell = frm.dgvOrdenesTrabajo.Rows(0).Cells(0)
        Dim abiertas = Application.OpenForms.OfType(Of FrmAdmOrdenesTrabajoVenta).ToList
        frm.btnGestionClienteOT.PerformClick()
        Dim adm = Application.OpenForms.OfType(Of FrmAdmOrdenesTrabajoVenta).Single(Function(f) Not abiertas.Contains(f))
        ' btnAgregar on the toolbar marks the client mode, and order o must be both the selected
        ' and the current row.
        Assert.Contains(adm.btnAgregar, adm.tsOTrabajo.Items.Cast(Of ToolStripItem))
        Assert.Equal(o.id, CType(adm.dgvOTrabajo.SelectedRows.Cast(Of DataGridViewRow).Single.DataBoundItem, orden).id)
        Assert.Equal(o.id, CType(adm.dgvOTrabajo.CurrentRow.DataBoundItem, orden).id)
        ' The order's lines grid must show only the one job code.
        Assert.Equal({tp.nro_trabajo}, adm.dgvOTrabLinea.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(adm.colCodigo.Index).FormattedValue)))
        adm.Close()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Presupuesto_de_equipo_sube_una_linea_cargada_con_Enter_y_la_guarda_en_su_lugar()
        Dim frm = FormEquipo(NuevoEquipo(NuevoCliente("Cliente ")), 100)
        Dim nro = frm.lblNroPresup.Text
        ' The form already holds one job, a; b and c are added after it, so the rows are a, b, c.
        Dim b = NuevoTrabajo(200), c = NuevoTrabajo(300)
        For Each t In {b, c}
            frm.txtTrabajo.Text = t.nro_trabajo
            Tecla(frm.txtTrabajo, Keys.Enter)
        Next
        Dim a = CStr(frm.dgvPresupuestoLinea.Rows(0).Cells(frm.colCodigo.Index).FormattedValue)
        ' Moving row 2 (c) up gives a, c, b.
        frm.dgvPresupuestoLinea.CurrentCell = frm.dgvPresupuestoLinea.Rows(2).Cells(frm.colCodigo.Index)
        frm.btnArriba.PerformClick()
        Assert.Equal({a, c.nro_trabajo, b.nro_trabajo}, frm.dgvPresupuestoLinea.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(frm.colCodigo.Index).FormattedValue)))
        Aceptar(Sub() frm.btnAceptar.PerformButtonClick())
        Dim p = EntidadBase.FillOne(Of presupuesto)("SELECT * FROM presupuesto WHERE nro_presupuesto = @p0", conn, Nothing, nro)
        ' The saved lines, ordered by vOrdenAdic, must keep the grid's order.
        Assert.Equal({a, c.nro_trabajo, b.nro_trabajo}, p.lstPresupuestoLinea.OrderBy(Function(l) l.vOrdenAdic).Select(Function(l) l.v_Codigo))
        CerrarReportes()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Presupuesto_de_equipo_quita_una_linea_y_mueve_las_otras_con_su_orden()
        Dim frm = FormEquipo(NuevoEquipo(NuevoCliente("Cliente ")), 100)
        Dim nro = frm.lblNroPresup.Text
        For Each precio In {200D, 300D, 400D}
            frm.txtTrabajo.Text = NuevoTrabajo(precio).nro_trabajo
            Tecla(frm.txtTrabajo, Keys.Enter)
        Next
        Dim filas = Function() frm.dgvPresupuestoLinea.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(frm.colCodigo.Index).FormattedValue)).ToArray
        ' Four codes: the form's first job, then the 200, 300 and 400 ones.
        Dim t = filas()
        frm.dgvPresupuestoLinea.CurrentCell = frm.dgvPresupuestoLinea.Rows(1).Cells(frm.colCodigo.Index)
        ' Removing row 1 leaves t(0), t(2), t(3); moving row 0 down then gives t(2), t(0), t(3).
        frm.btnQuitarLinea.PerformClick()
        frm.dgvPresupuestoLinea.CurrentCell = frm.dgvPresupuestoLinea.Rows(0).Cells(frm.colCodigo.Index)
        frm.btnAbajo.PerformClick()
        Assert.Equal({t(2), t(0), t(3)}, filas())
        frm.dgvPresupuestoLinea.CurrentCell = frm.dgvPresupuestoLinea.Rows(2).Cells(frm.colCodigo.Index)
        ' Moving row 2 up then gives t(2), t(3), t(0).
        frm.btnArriba.PerformClick()
        Assert.Equal({t(2), t(3), t(0)}, filas())
        Aceptar(Sub() frm.btnAceptar.PerformButtonClick())
        Dim p = EntidadBase.FillOne(Of presupuesto)("SELECT * FROM presupuesto WHERE nro_presupuesto = @p0", conn, Nothing, nro)
        ' Each line is checked as its code followed by vOrdenAdic, so the saved orders must run 0,
        ' 1, 2 with no gap left by the removed line.
        Assert.Equal({t(2) & 0, t(3) & 1, t(0) & 2}, p.lstPresupuestoLinea.OrderBy(Function(l) l.vOrdenAdic).Select(Function(l) l.v_Codigo & l.vOrdenAdic))
        CerrarReportes()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Presupuesto_de_equipo_modifica_el_equipo_y_lo_guarda()
        Dim cli = NuevoCliente("Cliente ")
        Dim eq = NuevoEquipo(cli)
        Dim frm = FormEquipo(eq, 100)
        Dim nro = frm.lblNroPresup.Text
        Respondiendo(Of FrmEquipo)(Sub(f)
                                       f.txtDescripcion.Text = "SPLIT 3000 FRIGORIAS"
                                       f.btnAceptarSel.PerformClick()
                                   End Sub, Sub() frm.btnModificarEquipo.PerformClick())
        Aceptar(Sub() frm.btnAceptar.PerformButtonClick())
        Dim p = EntidadBase.FillOne(Of presupuesto)("SELECT * FROM presupuesto WHERE nro_presupuesto = @p0", conn, Nothing, nro)
        Assert.Equal(eq.id, p.equipo_id)
        Assert.Equal("SPLIT 3000 FRIGORIAS", EntidadBase.FillOne(Of equipo)("SELECT * FROM equipo WHERE id = @p0", conn, Nothing, eq.id).descripcion)
        CerrarReportes()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Presupuesto_de_vehiculo_muestra_las_fotos_del_modelo()
        ' Turned on here and set back to '0' in Finally, where both forms are closed even when an
        ' assertion fails.
        parametro.GetValor("USA WEBSERVICE FOTOS", "0", "prueba")
        EntidadBase.Ejecutar("UPDATE parametro SET valor = '1' WHERE nombre = 'USA WEBSERVICE FOTOS'", conn, Nothing)
        Dim frm As FrmPresupuestoVehiculo = Nothing
        Try
            frm = FormVehiculo(NuevoCliente("Cliente "), 100)
            Dim v = EntidadBase.FillOne(Of vehiculo)("SELECT * FROM vehiculo WHERE chapa = @p0", conn, Nothing, frm.txtPatente.Text)
            Dim f As New foto With {.modelo_id = v.modelo_id}
            f.setAdicional("PATH", "modelos/" & v.modelo_id)
            f.setAdicional("NOMBRE", "frente.png")
            ' A blank 40 by 30 PNG is uploaded under the model's path; the upload must succeed
            ' before the foto row is saved for the model.
            Using bmp As New Bitmap(40, 30), ms As New IO.MemoryStream
                bmp.Save(ms, Imaging.ImageFormat.Png)
                f.fotoReal = ms.ToArray
            End Using
            Assert.True(modWebServices.ClsFoto.SubirWsFoto(f))
            f.Insert(conn, Nothing)
            frm.btnImagenes.PerformClick()
            Assert.True(frm.frmImg.Visible)
            ' The images window must show exactly one picture.
            Assert.Single(frm.frmImg.flpImagenes.Controls.OfType(Of PictureBox))
        Finally
            EntidadBase.Ejecutar("UPDATE parametro SET valor = '0' WHERE nombre = 'USA WEBSERVICE FOTOS'", conn, Nothing)
            frm?.frmImg?.Close()
            frm?.Close()
        End Try
    End Sub

    ''' <summary>A client with an invoice of 1000, a credit note of 200 and a receipt of 500, on three days in that order.</summary>
    Private Function ClienteConCuenta() As cliente
        ' Each loop entry is a type, a day offset and a line price: the invoice 10 days ago at
        ' 1000 and the credit note 5 days ago at -200; the receipt of 500 is two days ago.
        Dim cli = NuevoCliente("Cliente ")
        ' The credit note's line is negative, as the unloading of a route sheet writes it.
        For Each d In {({"VENTA", -10, 1000D}), ({"NOTA DE CREDITO", -5, -200D})}
            Dim f = Nuevo(Of factura)(Sub(x)
                                          x.entidad_id = cli.id
                                          x.tipo_factura = CStr(d(0))
                                          x.tipo = "B"
                                          x.nro_factura = "0001-" & Codigo()
                                          x.fecha = Date.Today.AddDays(CInt(d(1)))
                                      End Sub)
            Nuevo(Of factura_linea)(Sub(x)
                                        x.factura_id = f.id
                                        x.cantidad = 1
                                        x.precio = CDec(d(2))
                                    End Sub)
        Next
        Dim r = Nuevo(Of recibo)(Sub(x)
                                     x.cliente_id = cli.id
                                     x.nro_recibo = "0001-" & Codigo()
                                     x.fechahora = Now.AddDays(-2)
                                 End Sub)
        Nuevo(Of recibo_linea)(Sub(x)
                                   x.recibo_id = r.id
                                   x.importe = 500
                               End Sub)
        Return cli
    End Function

    <Fact>
    Public Sub Estado_de_cuenta_desde_los_presupuestos_de_vehiculo_y_de_equipo()
        Dim cli = ClienteConCuenta()
        Dim docs = EntidadBase.FillList(Of factura)("SELECT * FROM factura WHERE entidad_id = @p0 ORDER BY id", conn, Nothing, cli.id)
        Dim rec = EntidadBase.FillOne(Of recibo)("SELECT * FROM recibo WHERE cliente_id = @p0", conn, Nothing, cli.id)
        ' Formats a row as date, document, debit, credit and balance joined by "|", amounts as
        ' currency to two decimals, as the grid cells are joined below.
        Dim fila = Function(fecha As Date, doc As String, debe As Decimal, haber As Decimal, saldo As Decimal) String.Format("{0:d}|{1}|{2:c2}|{3:c2}|{4:c2}", fecha, doc, debe, haber, saldo)
        ' Balances run 1000, then 1000 - 200 = 800, then 800 - 500 = 300; the credit note's -200
        ' line shows as a 200 credit.
        Dim esperado = {fila(docs(0).fecha, "FACTURA " & docs(0).vNroComprobante, 1000, 0, 1000), fila(docs(1).fecha, "NOTA DE CREDITO " & docs(1).vNroComprobante, 0, 200, 800),
                        fila(rec.fechahora.Date, "RECIBO " & rec.nro_recibo, 0, 500, 300)}
        Dim frmV = FormVehiculo(cli, 100)
        Dim frmE = FormEquipo(NuevoEquipo(cli), 100)
        For Each b In {frmV.btnEstadoCuenta, frmE.btnEstadoCuenta}
            ' The button must sit on a form before it is clicked.
            Assert.NotNull(b.FindForm())
            b.PerformClick()
            Dim ec = Application.OpenForms.OfType(Of modTesoreria.FrmEstadoCuentaCliente).Single
            Assert.Equal(esperado, ec.dgvMovimientos.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.FormattedValue))))
            ' The balance label must show the same 300.
            Assert.Equal("Saldo: " & 300D.ToString("c2"), ec.lblSaldo.Text)
            ec.Close()
        Next
        frmV.Close()
        frmE.Close()
    End Sub

    Private Shared Function Total(dgv As DataGridView) As Decimal
        ' Adds vTotalLinea over the lines bound to the grid's rows.
        Return dgv.Rows.Cast(Of DataGridViewRow).Sum(Function(r) CType(r.DataBoundItem, presupuesto_linea).vTotalLinea)
    End Function

    <Fact>
    Public Sub Descuento_en_una_linea_de_trabajo_se_aplica_y_se_quita_sin_tocar_otra_linea()
        Dim frm = FormVehiculo(NuevoCliente("Cliente "), 100)
        frm.txtTrabajo.Text = NuevoTrabajo(300).nro_trabajo
        Tecla(frm.txtTrabajo, Keys.Enter)
        Dim pr = Nuevo(Of promocion)(Sub(x) x.tipo = "NORMAL")
        Dim pl = Nuevo(Of promocion_linea)(Sub(x)
                                               x.promocion_id = pr.id
                                               x.descripcion = "DESC " & Codigo()
                                               x.tipo = "PORCENTAJE"
                                               x.descuento = 10
                                           End Sub)
        ' Row 1 is the 300 job, so the 10 percent discount applies to it alone.
        frm.dgvPresupuestoLinea.CurrentCell = frm.dgvPresupuestoLinea.Rows(1).Cells(0)
        Aceptando(Of modVentas.DlgPromocion)(Sub(d)
                                                 d.lstPromociones.SelectedItem = d.lstPromociones.Items.Cast(Of promocion_linea).Single(Function(x) x.id = pl.id)
                                                 d.btnAceptar.PerformClick()
                                             End Sub, Sub() frm.btnDescuento.PerformClick())
        ' 100 + 300 less 10 percent of 300 gives 100 + 270 = 370.
        Assert.Equal(370D, Total(frm.dgvPresupuestoLinea))
        frm.dgvPresupuestoLinea.CurrentCell = frm.dgvPresupuestoLinea.Rows(1).Cells(0)
        frm.btnQuitarPromo.PerformClick()
        ' Removing it restores 400 with the same two rows, so no discount row is left behind.
        Assert.Equal(400D, Total(frm.dgvPresupuestoLinea))
        Assert.Equal(2, frm.dgvPresupuestoLinea.RowCount)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Nota_en_la_linea_y_descuento_al_total_se_guardan_con_el_presupuesto()
        Dim frm = FormVehiculo(NuevoCliente("Cliente "), 500)
        Dim nro = frm.lblNroPresup.Text
        Dim tp = NuevoTrabajo(200)
        ' Marking the job DESCRIPCION MODIFICABLE in the table lets its line's description be
        ' edited.
        EntidadBase.Ejecutar("UPDATE trabajo_precio SET marca = 'DESCRIPCION MODIFICABLE' WHERE id = @p0", conn, Nothing, tp.id)
        frm.txtTrabajo.Text = tp.nro_trabajo
        Tecla(frm.txtTrabajo, Keys.Enter)
        ' Row 1 is the 200 job; its new description is typed into the entry form.
        frm.dgvPresupuestoLinea.CurrentCell = frm.dgvPresupuestoLinea.Rows(1).Cells(0)
        Aceptando(Of modFunciones.FrmIngresar)(Sub(f)
                                                   f.txtValor.Text = "Alineación y balanceo de las 4 ruedas"
                                                   f.btnAceptar.PerformClick()
                                               End Sub, Sub() frm.btnModificarDescripcion.PerformClick())
        ' A GARANTIA promotion line of a fixed 50 off, added to the total through
        ' btnAgregarDescuentos.
        Dim pl = Nuevo(Of promocion_linea)(Sub(x)
                                               x.promocion_id = Nuevo(Of promocion)(Sub(y) y.tipo = "GARANTIA").id
                                               x.descripcion = "BONIF " & Codigo()
                                               x.tipo = "FIJO"
                                               x.descuento = 50
                                           End Sub)
        Aceptando(Of modVentas.DlgPromocion)(Sub(d)
                                                 d.lstPromociones.SelectedItem = d.lstPromociones.Items.Cast(Of promocion_linea).Single(Function(x) x.id = pl.id)
                                                 d.btnAceptar.PerformClick()
                                             End Sub, Sub() frm.btnAgregarDescuentos.PerformClick())
        Aceptar(Sub() frm.btnAceptar.PerformButtonClick())
        Dim p = EntidadBase.FillOne(Of presupuesto)("SELECT * FROM presupuesto WHERE nro_presupuesto = @p0", conn, Nothing, nro)
        ' 500 + 200 - 50 = 650; the discount is saved as a line of its own with its promotion line
        ' id.
        Assert.Equal(650D, p.vPrecioTotal)
        Assert.Contains(p.lstPresupuestoLinea, Function(l) l.trabajo_precio_id = tp.id AndAlso l.descripcion = "Alineación y balanceo de las 4 ruedas")
        Assert.Contains(p.lstPresupuestoLinea, Function(l) l.promocion_linea_id = pl.id AndAlso l.descuento = 50D)
        CerrarReportes()
        frm.Close()
    End Sub

End Class
