Imports modEntities
Imports modLogistica
Imports Xunit

''' <summary>
''' xUnit runs the tests of one collection one at a time, so tests that share this connection and
''' the session singletons are never run in parallel with each other.
''' </summary>
<Collection("db")>
Public Class VehiculosTests

    ''' <summary>
    ''' One connection from the session singleton serves every helper and assertion, and rows
    ''' written by one test stay in the database for later tests.
    ''' </summary>
    Private ReadOnly conn As MySql.Data.MySqlClient.MySqlConnection = ClsVariablesSesion.Instancia.getConn

    Private Function NuevoModelo() As modelo
        ' A six-character random hex suffix keeps each brand description unique even though data
        ' from earlier runs stays in the database.
        Dim ma As New marca With {.descripcion = "MARCA " & Guid.NewGuid.ToString("N").Substring(0, 6), .pertenece = "VEHICULO,NEUMATICO"}
        ma.Insert(conn, Nothing)
        Dim mo As New modelo With {.nombre = "Modelo", .marca_id = ma.id}
        mo.Insert(conn, Nothing)
        ' Clears the shared brand list after the insert, so a form that reads it afterwards can
        ' include the new brand instead of a list built earlier.
        ClsEnumerados.Instancia.lstMarca = Nothing
        Return mo
    End Function

    Private Function NuevoVehiculo(Optional cli As cliente = Nothing) As vehiculo
        ' The plate is "T" plus seven uppercase hex characters, eight in all. Each vehicle gets a
        ' new brand and model through NuevoModelo.
        Dim v As New vehiculo With {.chapa = "T" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper, .modelo_id = NuevoModelo.id, .anio = 2020}
        v.Insert(conn, Nothing)
        ' A client_vehicle row is written only when a client is passed, so vehicles made without a
        ' client have no link.
        If cli IsNot Nothing Then Call New cliente_vehiculo With {.cliente_id = cli.id, .vehiculo_id = v.id}.Insert(conn, Nothing)
        Return v
    End Function

    Private Function NuevoCliente() As cliente
        Dim c As New cliente With {.ApeyNom = "Cliente " & Guid.NewGuid.ToString("N").Substring(0, 6)}
        c.Insert(conn, Nothing)
        Return c
    End Function

    <Fact>
    Public Sub Menu_nuevo_vehiculo_se_guarda_con_peso_volumen_y_0km()
        Dim mo = NuevoModelo()
        Dim frm = CType(Inicio.Abrir("FrmVehiculo"), FrmVehiculo)
        frm.Show()
        frm.btnNuevo.PerformClick()
        Dim chapa = "N" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
        ' The trailing space is never typed into the lookup, so the Single call below passes only
        ' if the saved plate matches the text without the space.
        frm.txtChapa.Text = chapa & " "
        frm.cbxMarca.SelectedValue = mo.marca_id
        frm.cbxModelo.SelectedValue = mo.id
        frm.nudPeso.Value = 12.5D
        frm.nudVolumen.Value = 3
        ' Responder answers each dialog raised during the action with OK and returns what the
        ' dialogs showed; here a success message is expected.
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
        Assert.Contains(vistos, Function(x) x.Contains("correctamente"))
        Dim v = vehiculo.FillListbyUnVehiculo(conn, chapa).Single
        Assert.Equal(mo.id, v.modelo_id)
        ' No year was entered, and the test expects a new vehicle saved from the menu to get next
        ' year's number.
        Assert.Equal(Date.Today.Year + 1, v.anio)
        Assert.Equal(12.5D, v.vAdicPeso)
        Assert.Equal(3D, v.vAdicVolumen)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Buscar_con_Enter_oculta_inactivos_hasta_el_filtro_y_baja_cierra_vinculos()
        Dim cli = NuevoCliente()
        Dim v = NuevoVehiculo(cli)
        Dim frm As New FrmVehiculo(ClsVariablesSesion.Instancia)
        frm.Show()
        frm.txtbuscar.Text = v.chapa
        ' The key handler is not public, so reflection calls it directly; ChrW(13) is Enter, which
        ' runs the search.
        frm.GetType.GetMethod("txtbuscar_KeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {frm.txtbuscar, New KeyPressEventArgs(ChrW(13))})
        Assert.Equal(1, frm.dgvVehiculo.Rows.Count)
        ' Answering Yes confirms the removal. The row then leaves the grid because inactive
        ' vehicles are hidden until the filter label is clicked.
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnEliminar.PerformClick())
        Assert.Equal(0, frm.dgvVehiculo.Rows.Count)
        frm.lblFiltroInactivos.PerformClick()
        Assert.Equal(1, frm.dgvVehiculo.Rows.Count)
        ' Removal turns the vehicle inactive and stamps today's date as the end of its client
        ' link, not deleting either row.
        Assert.False(CBool(EntidadBase.Escalar("SELECT activo FROM vehiculo WHERE id = @p0", conn, Nothing, v.id)))
        Assert.Equal(Date.Today, CDate(EntidadBase.Escalar("SELECT baja FROM cliente_vehiculo WHERE vehiculo_id = @p0", conn, Nothing, v.id)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Vehiculos_del_cliente_lista_los_suyos_y_al_guardar_vincula()
        Dim cli = NuevoCliente()
        Dim suyo = NuevoVehiculo(cli)
        ' A second vehicle with no link to this client shows that the client's grid leaves it out,
        ' so Single finds only the linked one.
        NuevoVehiculo()
        Dim mo = NuevoModelo()
        Dim frm As New FrmVehiculo(True, True, cli)
        frm.Show()
        Assert.Equal(suyo.id, CType(frm.dgvVehiculo.Rows.Cast(Of DataGridViewRow).Single.DataBoundItem, vehiculo).id)
        frm.btnNuevo.PerformClick()
        Dim chapa = "C" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
        frm.txtChapa.Text = chapa
        frm.cbxMarca.SelectedValue = mo.marca_id
        frm.cbxModelo.SelectedValue = mo.id
        frm.dtpAnio.Value = New Date(2018, 1, 1)
        Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
        Dim nuevo = vehiculo.FillListbyUnVehiculo(conn, chapa).Single
        Assert.Equal(cli.id, nuevo.lstClienteVehiculo.Single.cliente_id)
        ' The client now has two vehicles, the one linked at the start and the one just saved
        ' through the form.
        Assert.Equal(2, vehiculo.FillListbyFilter(conn, "", cli.id).Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Patente_repetida_no_se_guarda()
        Dim otro = NuevoVehiculo()
        Dim mo = NuevoModelo()
        Dim frm As New FrmVehiculo(ClsVariablesSesion.Instancia)
        frm.Show()
        frm.btnNuevo.PerformClick()
        ' The plate of an existing vehicle, with a trailing space, must still be caught as a
        ' repeat.
        frm.txtChapa.Text = otro.chapa & " "
        frm.cbxMarca.SelectedValue = mo.marca_id
        frm.cbxModelo.SelectedValue = mo.id
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
        ' A repeated plate shows no dialog; the error appears on the plate box and no second row
        ' is written.
        Assert.Empty(vistos)
        Assert.Equal("La patente ya existe", frm.ErrorProvider1.GetError(frm.txtChapa))
        Assert.Single(vehiculo.FillListbyUnVehiculo(conn, otro.chapa))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Elegir_un_vehiculo_del_cliente_lo_devuelve_en_Tag()
        Dim cli = NuevoCliente()
        Dim v = NuevoVehiculo(cli)
        Dim frm As New FrmVehiculo(False, True, cli)
        frm.Show()
        ' With one vehicle listed, accepting the selection returns that vehicle in Tag and sets
        ' the dialog result to OK.
        frm.btnAceptarSel.PerformClick()
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        Assert.Equal(v.id, CType(frm.Tag, vehiculo).id)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Elegir_varios_deja_fuera_los_excluidos_y_devuelve_los_marcados()
        Dim cli = NuevoCliente()
        Dim v1 = NuevoVehiculo(cli), v2 = NuevoVehiculo(cli), v3 = NuevoVehiculo(cli)
        ' The list passed last excludes v2, so three linked vehicles leave two rows.
        Dim frm As New FrmVehiculo(False, True, cli, New List(Of Integer) From {v2.id})
        frm.Show()
        Assert.Equal(2, frm.dgvVehiculo.Rows.Count)
        frm.chkMarcarTodos.Checked = True
        frm.btnAceptarSel.PerformClick()
        ' With several marked, Tag holds a list of vehicles. The ids are sorted so the check does
        ' not depend on grid order.
        Assert.Equal({v1.id, v3.id}, CType(frm.Tag, List(Of vehiculo)).Select(Function(x) x.id).OrderBy(Function(x) x).ToArray)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Modificar_un_vehiculo_en_memoria_no_escribe_la_base()
        Dim v = NuevoVehiculo()
        Dim frm As New FrmVehiculo(vehiculo.FillListbyUnVehiculo(conn, v.chapa).Single, False)
        frm.Show()
        frm.txtDescripcion.Text = "Gris"
        ' The False passed to the constructor makes Accept return the edited vehicle in Tag and
        ' leave the stored description unchanged.
        frm.btnAceptarSel.PerformClick()
        Assert.Equal("Gris", CType(frm.Tag, vehiculo).descripcion)
        Assert.Equal("", CStr(EntidadBase.Escalar("SELECT descripcion FROM vehiculo WHERE id = @p0", conn, Nothing, v.id)))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Vuelta_al_auto_se_guarda_con_fecha_y_neumaticos()
        Dim v = NuevoVehiculo()
        Dim frm As New FrmVehiculoEstado(v, True)
        frm.Show()
        frm.txtkmActual.Text = "45000"
        frm.txtKmPromedio.Text = "1500"
        frm.txtMarcaDI.Text = "Pirelli"
        frm.txtMarcaTD.Text = "Fate"
        frm.txtProfundidadDI.Text = "3"
        ' Marking DD for replacement is stored as "SI" under its replace key and "NO" under its ok
        ' key.
        frm.chkReemplazarDD.Checked = True
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnAceptar.PerformClick())
        ' A vehicle built only from the id loads its saved states, and exactly one is expected.
        Dim est = New vehiculo With {.id = v.id}.lstVehiculoEstado.Single
        Assert.Equal(45000D, est.km_actual)
        Assert.Equal(Date.Today, est.fechahora.Date)
        Assert.Equal("Pirelli", est.getAdicional("marca_delantera_izquierda"))
        Assert.Equal("Fate", est.getAdicional("marca_trasera_derecha"))
        Assert.Equal("SI", est.getAdicional("reemplazar_delantera_derecha"))
        Assert.Equal("NO", est.getAdicional("ok_delantera_derecha"))

        ' shown again, each tyre keeps its own brand
        Dim ver As New FrmVehiculoEstado(est)
        ver.Show()
        Assert.Equal("Fate", ver.txtMarcaTD.Text)
        ' A state opened from a saved record shows the km box as read-only.
        Assert.True(ver.txtkmActual.ReadOnly)
        ' The comma is replaced so the check holds whatever decimal separator the culture uses.
        Assert.Equal("1.6mm", ver.lblLimiteLegal.Text.Replace(",", "."))
        ver.Close()
    End Sub

    <Fact>
    Public Sub Vuelta_al_auto_en_memoria_vuelve_en_Tag_sin_guardar_y_vacia_no_se_acepta()
        Dim v = NuevoVehiculo()
        Dim frm As New FrmVehiculoEstado(New vehiculo_estado With {.Vehiculo = v}, False)
        frm.Show()
        ' With every field empty, Accept is refused and the error is attached to the button
        ' itself.
        frm.btnAceptar.PerformClick()
        Assert.Equal("Cargue al menos un dato", frm.ErrorProvider1.GetError(frm.btnAceptar))
        frm.txtkmActual.Text = "100"
        frm.btnAceptar.PerformClick()
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        Assert.Equal(100D, CType(frm.Tag, vehiculo_estado).km_actual)
        ' Data accepted in memory comes back in Tag, and the count confirms no row was written for
        ' this vehicle.
        Assert.Equal(0, CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM vehiculo_estado WHERE vehiculo_id = @p0", conn, Nothing, v.id)))
    End Sub

    <Fact>
    Public Sub Historico_lista_las_vueltas_entre_fechas()
        Dim v = NuevoVehiculo()
        ' One state is three days old and the other three months old, so the one-month window
        ' opened below lists only the first.
        Call New vehiculo_estado With {.vehiculo_id = v.id, .km_actual = 10, .fechahora = Date.Today.AddDays(-3)}.Insert(conn, Nothing)
        Call New vehiculo_estado With {.vehiculo_id = v.id, .km_actual = 20, .fechahora = Date.Today.AddMonths(-3)}.Insert(conn, Nothing)
        Dim frm As New FrmVehiculoEstado(v, Date.Today.AddMonths(-1), Date.Today)
        frm.Show()
        Assert.Equal(1, frm.dgvVehiculoEstado.Rows.Count)
        ' The detail boxes show the state that is in range, the one with 10 km.
        Assert.Equal(10, Val(frm.txtkmActual.Text))
        ' Moving the start date four months back reloads the grid without another click and brings
        ' in the older state.
        frm.dtpDesde.Value = Date.Today.AddMonths(-4)
        Assert.Equal(2, frm.dgvVehiculoEstado.Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Proximo_servicio_por_km_promedio_y_aviso()
        Dim v = NuevoVehiculo(NuevoCliente())
        ' 10000 km at 5000 km a month: due two months (60 days) after the check-in
        Dim est As New vehiculo_estado With {.vehiculo_id = v.id, .km_promedio = 5000, .fechahora = Date.Today.AddDays(-50)}
        est.Insert(conn, Nothing)
        Dim cls As New ClsVehiculo
        ' The check-in was 50 days ago and the service is due 60 days after it, which falls
        ' exactly on today plus 10, the one-day window asked for. "NO" still lists the state
        ' because it has no notice line yet.
        cls.CargarListaVehiculoProximoServicio(Date.Today.AddDays(10), Date.Today.AddDays(10), "NO")
        Assert.Contains(cls.lstFiltradosVehiculoEstado, Function(x) x.id = est.id)
        ' Once a notice line points at the state, "NO" leaves it out and "SI" lists it again.
        Call New salutacion_linea With {.vehiculo_estado_id = est.id}.Insert(conn, Nothing)
        cls.CargarListaVehiculoProximoServicio(Date.Today.AddDays(10), Date.Today.AddDays(10), "NO")
        Assert.DoesNotContain(cls.lstFiltradosVehiculoEstado, Function(x) x.id = est.id)
        cls.CargarListaVehiculoProximoServicio(Date.Today.AddDays(10), Date.Today.AddDays(10), "SI")
        Assert.Contains(cls.lstFiltradosVehiculoEstado, Function(x) x.id = est.id)
    End Sub

    <Fact>
    Public Sub Vincular_a_un_cliente_cierra_los_otros_vinculos_y_no_repite()
        Dim viejo = NuevoCliente(), nuevo = NuevoCliente()
        Dim v = NuevoVehiculo(viejo)
        Dim cls As New ClsVehiculo With {.Vehiculo = v, .Cliente = nuevo}
        ' Linking to the new client gives the old client's link an end date and leaves the new
        ' link open. The test expects a second call with False for the same pair to throw.
        cls.VincularVehiculoCliente(True)
        Dim links = cliente_vehiculo.FillListByCliente(viejo.id, conn).Concat(cliente_vehiculo.FillListByCliente(nuevo.id, conn)).ToList
        Assert.True(links.Single(Function(x) x.cliente_id = viejo.id).vDadoDeBaja)
        Assert.False(links.Single(Function(x) x.cliente_id = nuevo.id).vDadoDeBaja)
        Assert.Throws(Of Exception)(Sub() cls.VincularVehiculoCliente(False))
    End Sub

    Private Function ClienteConTelefono(Optional mensajesDefault As Boolean = True) As cliente
        ' The phone hangs off an entidad, and the client points to it through entidad_id, so a
        ' message can reach the client.
        Dim ent As New entidad With {.ApeyNom = "Entidad SMS"}
        ent.Insert(conn, Nothing)
        ' A random six-digit suffix makes the number differ between runs. With mensajes_default
        ' set to False, a phone picker is shown instead, as the last test expects.
        Call New telefono With {.entidad_id = ent.id, .cod_area = "0351", .numero = "155" & New Random().Next(100000, 999999), .mensajes_default = mensajesDefault}.Insert(conn, Nothing)
        Dim c As New cliente With {.ApeyNom = ent.ApeyNom, .entidad_id = ent.id}
        c.Insert(conn, Nothing)
        Return c
    End Function

    <Fact>
    Public Sub Aviso_de_proximo_servicio_por_SMS_registra_cada_envio()
        Dim cli = ClienteConTelefono()
        Dim v = NuevoVehiculo(cli)
        Dim est As New vehiculo_estado With {.vehiculo_id = v.id, .km_promedio = 5000, .fechahora = Date.Today.AddDays(-50)}
        est.Insert(conn, Nothing)
        Dim cls As New ClsVehiculo
        ' Sending twice must write two notice lines but create the "AVISO PROXIMO SERVICIO"
        ' category only once.
        For i = 1 To 2
            cls.CargarListaVehiculoProximoServicio(Date.Today.AddDays(10), Date.Today.AddDays(10))
            ' Only this test's state is selected, because states left by other tests can also be
            ' due on that date.
            cls.lstSeleccionadosVehiculoEstado = cls.lstFiltradosVehiculoEstado.FindAll(Function(x) x.id = est.id)
            ' EnviarMensajesProximoServicio works inside the transaction opened here, and the
            ' lines become visible through conn only after the commit.
            cls.IniciarTrn()
            cls.EnviarMensajesProximoServicio("SMS")
            cls.gettrn.Commit()
        Next
        Dim lineas = EntidadBase.LlenarTabla("SELECT * FROM salutacion_linea WHERE vehiculo_estado_id = @p0", conn, Nothing, est.id)
        Assert.Equal(2, lineas.Rows.Count)
        Assert.Equal(cli.id, CInt(lineas.Rows(0)("cliente_id")))
        Assert.Equal(1, CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM salutacion_categoria WHERE descripcion = 'AVISO PROXIMO SERVICIO'", conn, Nothing)))
    End Sub

    <Fact>
    Public Sub Aviso_sin_telefono_elegido_no_envia_nada()
        Dim v = NuevoVehiculo(ClienteConTelefono(False))
        Dim est As New vehiculo_estado With {.vehiculo_id = v.id, .km_promedio = 1000}
        est.Insert(conn, Nothing)
        Dim cls As New ClsVehiculo
        ' The state is put straight into the selected list, so no filtering is needed first.
        cls.lstSeleccionadosVehiculoEstado.Add(est)
        Dim ex As Exception = Nothing
        ' Cancel closes the phone picker. Record.Exception catches the error inside the action, so
        ' Responder still returns the single dialog it saw.
        Dim vistos = Dialogos.Responder(DialogResult.Cancel, Sub() ex = Record.Exception(Sub() cls.EnviarMensajesProximoServicio("SMS")))
        Assert.Single(vistos) ' the phone picker
        Assert.Contains("No se enviaron SMS", ex.Message)
        ' Nothing is recorded for the state when no phone is chosen.
        Assert.Equal(0, CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM salutacion_linea WHERE vehiculo_estado_id = @p0", conn, Nothing, est.id)))
    End Sub

End Class
