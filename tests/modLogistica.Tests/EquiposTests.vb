Imports modEntities
Imports modLogistica
Imports Xunit

<Collection("db")>
Public Class EquiposTests

    Private ReadOnly conn As MySql.Data.MySqlClient.MySqlConnection = ClsVariablesSesion.Instancia.getConn

    ''' <summary>
    ''' Makes a brand whose description ends in six random hex characters, so repeated runs do not
    ''' clash, and a Split model under it. The cached brand list is cleared so that a form built
    ''' afterwards loads a list with the new brand in it; the first test selects that brand in
    ''' cbxMarca.
    ''' </summary>
    Private Function NuevoModelo() As modelo
        Dim ma As New marca With {.descripcion = "EQ " & Guid.NewGuid.ToString("N").Substring(0, 6), .pertenece = "EQUIPO"}
        ma.Insert(conn, Nothing)
        Dim mo As New modelo With {.nombre = "Split", .marca_id = ma.id}
        mo.Insert(conn, Nothing)
        ClsEnumerados.Instancia.lstMarca = Nothing
        Return mo
    End Function

    ''' <summary>
    ''' Each call gets its own code, 'E' plus seven upper-case hex characters, and its own model.
    ''' When a client is given, a cliente_equipo row links the two, and the baja test later reads
    ''' that link back through lstClienteEquipo.
    ''' </summary>
    Private Function NuevoEquipo(Optional cli As cliente = Nothing) As equipo
        Dim e As New equipo With {.codigo = "E" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper, .descripcion = "Aire", .modelo_id = NuevoModelo.id}
        e.Insert(conn, Nothing)
        If cli IsNot Nothing Then Call New cliente_equipo With {.cliente_id = cli.id, .equipo_id = e.id}.Insert(conn, Nothing)
        Return e
    End Function

    Private Function NuevoCliente() As cliente
        Dim c As New cliente With {.ApeyNom = "Cliente " & Guid.NewGuid.ToString("N").Substring(0, 6)}
        c.Insert(conn, Nothing)
        Return c
    End Function

    ''' <summary>
    ''' Reads the stored row straight from the equipo table, so checks see what was saved and not an
    ''' entity object that the form may have changed in memory.
    ''' </summary>
    Private Function Fila(e As equipo) As DataRow
        Return EntidadBase.LlenarTabla("SELECT * FROM equipo WHERE id = @p0", conn, Nothing, e.id).Rows(0)
    End Function

    <Fact>
    Public Sub Menu_equipo_nuevo_del_cliente_se_guarda_vinculado_y_se_modifica()
        Dim cli = NuevoCliente()
        Dim mo = NuevoModelo()
        Assert.Contains("FrmEquipo", Inicio.Disponibles)
        ' The form is opened for this client. A new equipment saved from it must come back linked
        ' to exactly that client: Single fails if the link is missing or doubled.
        Dim frm As New FrmEquipo(True, True, cli)
        frm.Show()
        frm.btnNuevo.PerformClick()
        Dim codigo = "A" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
        frm.txtCodigo.Text = codigo
        frm.txtDescripcion.Text = "Split 3000"
        frm.cbxMarca.SelectedValue = mo.marca_id
        frm.cbxModelo.SelectedValue = mo.id
        frm.txtCapacidad.Text = "3000 fg"
        ' Saving shows a message box, which is answered OK. Its text must say the save went
        ' through before the row is read back by its code.
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() frm.btnGuardar.PerformClick())
        Assert.Contains(vistos, Function(x) x.Contains("correctamente"))
        Dim eq As New equipo
        Assert.True(eq.FillByCodigo(codigo, conn))
        Assert.Equal("3000 fg", eq.capacidad)
        Assert.Equal(cli.id, eq.lstClienteEquipo.Single.cliente_id)

        ' modifying it keeps its own code
        frm.txtbuscar.Text = codigo
        ' Search by the code, then Modificar, then save again. The same row must now hold the new
        ' description, checked straight from the table.
        frm.btnBuscar.PerformClick()
        frm.btnModificar.PerformClick()
        frm.txtDescripcion.Text = "Split 4500"
        Dialogos.Responder(DialogResult.OK, Sub() frm.btnGuardar.PerformClick())
        Assert.Equal("Split 4500", Fila(eq)("descripcion"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Baja_y_reactivacion_desde_la_busqueda()
        Dim cli = NuevoCliente()
        Dim eq = NuevoEquipo(cli)
        Dim frm As New FrmEquipo()
        frm.Show()
        frm.txtbuscar.Text = eq.codigo
        frm.btnBuscar.PerformClick()
        ' The code is unique, so the search finds exactly one row.
        Assert.Equal(1, frm.dgvEquipo.Rows.Count)
        ' Eliminar asks for confirmation, answered Yes. The equipment becomes inactive, its client
        ' link is marked as dropped, and the row leaves the grid.
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnEliminar.PerformClick())
        Assert.False(CBool(Fila(eq)("activo")))
        Assert.True(eq.lstClienteEquipo.Single.vDadoDeBaja)
        Assert.Equal(0, frm.dgvEquipo.Rows.Count)
        ' OnLinkClicked is protected, so it is called by reflection to act as a click on the state
        ' link. The grid then lists the inactive row again, and Eliminar on it, confirmed with
        ' Yes, sets activo back to true.
        frm.lklEstado.GetType.GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.lklEstado, {New LinkLabelLinkClickedEventArgs(Nothing)})
        Assert.Equal(1, frm.dgvEquipo.Rows.Count)
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnEliminar.PerformClick())
        Assert.True(CBool(Fila(eq)("activo")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Modificar_para_un_llamador_devuelve_el_equipo_sin_guardar()
        Dim eq = NuevoEquipo()
        ' The form is opened on a loaded equipment for a caller: Aceptar hands the edited object
        ' back in Tag instead of saving it.
        Dim frm As New FrmEquipo(PorCodigo(eq.codigo), False)
        frm.Show()
        ' without a code it is not accepted
        frm.txtCodigo.Text = ""
        ' With an empty code the form neither sets DialogResult to OK nor fills Tag.
        frm.btnAceptarSel.PerformClick()
        Assert.NotEqual(DialogResult.OK, frm.DialogResult)
        Assert.Null(frm.Tag)
        frm.txtCodigo.Text = eq.codigo
        frm.txtCapacidad.Text = "9000"
        frm.btnAceptarSel.PerformClick()
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        Assert.Equal("9000", CType(frm.Tag, equipo).capacidad)
        ' The new capacity lives only in the returned object; the table still holds an empty
        ' capacity.
        Assert.Equal("", Fila(eq)("capacidad"))
        frm.Dispose()
    End Sub

    Private Function PorCodigo(codigo As String) As equipo
        Dim e As New equipo
        e.FillByCodigo(codigo, conn)
        Return e
    End Function

    <Fact>
    Public Sub Elegir_un_equipo_lo_devuelve_en_Tag()
        Dim eq = NuevoEquipo()
        ' In choosing mode, Aceptar puts the equipment of the selected grid row into Tag.
        Dim frm As New FrmEquipo(False, True)
        frm.Show()
        frm.txtbuscar.Text = eq.codigo
        frm.btnBuscar.PerformClick()
        frm.btnAceptarSel.PerformClick()
        Assert.Equal(eq.id, CType(frm.Tag, equipo).id)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Historico_abre_los_estados_del_ultimo_mes()
        Dim eq = NuevoEquipo()
        ' Two states are made: one two days old with an observation, and one two months old with
        ' none. The history opened below must list only the first, because it covers the last
        ' month.
        Call New equipo_estado With {.equipo_id = eq.id, .fechahora = Date.Today.AddDays(-2), .adicionales = adicional.setValor("", "observaciones", "Gas bajo")}.Insert(conn, Nothing)
        Call New equipo_estado With {.equipo_id = eq.id, .fechahora = Date.Today.AddMonths(-2)}.Insert(conn, Nothing)
        Dim frm As New FrmEquipo()
        frm.Show()
        frm.txtbuscar.Text = eq.codigo
        frm.btnBuscar.PerformClick()
        ' This is the same protected-click call as in the baja test. The history opens as a
        ' separate form, which is found among the open forms.
        frm.lklHistorico.GetType.GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.lklHistorico, {New LinkLabelLinkClickedEventArgs(Nothing)})
        Dim hist = Application.OpenForms.OfType(Of FrmEquipoEstado).Single
        Assert.Equal(1, hist.dgvEquipoEstado.Rows.Count)
        Assert.Equal("Gas bajo", hist.txtObservaciones.Text)
        Assert.True(hist.txtObservaciones.ReadOnly)
        hist.Close()
        frm.Close()
    End Sub

    <Fact>
    Public Sub Estado_con_campos_configurados_se_guarda_y_se_muestra()
        ' Earlier configurations for this form are deleted first, so only the one inserted next
        ' defines its fields. The cached configuration list is cleared so that the form reads the
        ' new one.
        EntidadBase.Ejecutar("DELETE FROM formulario_configuracion WHERE nombre_form = 'FrmEquipoEstado'", conn, Nothing)
        ' One TEXTO field and one SI/NO field. The form must build one TextBox for the first and
        ' one CheckBox for the second inside flpCampos.
        Call New formulario_configuracion With {.nombre_form = "FrmEquipoEstado", .json = "{""Presión de alta"":""TEXTO"",""Filtro limpio"":""SI/NO""}"}.Insert(conn, Nothing)
        ClsEnumerados.Instancia.lstFormularioConfiguracion = Nothing
        Dim eq = NuevoEquipo()
        Dim frm As New FrmEquipoEstado(New equipo_estado With {.Equipo = eq}, True)
        frm.Show()
        frm.flpCampos.Controls.OfType(Of TextBox).Single.Text = "250"
        frm.flpCampos.Controls.OfType(Of CheckBox).Single.Checked = True
        frm.dtpProximoServicio.Checked = True
        frm.dtpProximoServicio.Value = Date.Today.AddMonths(6)
        ' With saving on, Aceptar asks a question, answered Yes. The state is then read back
        ' through the equipment: a checked box is stored as 'SI', and fechahora carries today's
        ' date.
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnAceptar.PerformClick())
        Dim est = PorCodigo(eq.codigo).lstEquipoEstado.Single
        Assert.Equal("250", est.getAdicional("Presión de alta"))
        Assert.Equal("SI", est.getAdicional("Filtro limpio"))
        Assert.Equal(Date.Today.AddMonths(6), est.proximo_servicio)
        Assert.Equal(Date.Today, est.fechahora.Date)

        ' Opened with only a stored state, the form shows that state's values and has no
        ' btnAceptar at all.
        Dim ver As New FrmEquipoEstado(est)
        ver.Show()
        Assert.Equal("250", ver.flpCampos.Controls.OfType(Of TextBox).Single.Text)
        Assert.False(ver.Controls.Find("btnAceptar", True).Any)
        ver.Close()
        ' The configuration is removed again and the cache cleared, so later tests that open this
        ' form get no extra fields.
        EntidadBase.Ejecutar("DELETE FROM formulario_configuracion WHERE nombre_form = 'FrmEquipoEstado'", conn, Nothing)
        ClsEnumerados.Instancia.lstFormularioConfiguracion = Nothing
    End Sub

    <Fact>
    Public Sub Estado_en_memoria_vuelve_en_Tag_y_vacio_no_se_acepta()
        Dim eq = NuevoEquipo()
        ' With saving off, an empty state is refused and the error is shown on btnAceptar. Once it
        ' has an observation, the state comes back in Tag and nothing is written for the
        ' equipment.
        Dim frm As New FrmEquipoEstado(New equipo_estado With {.Equipo = eq}, False)
        frm.Show()
        frm.btnAceptar.PerformClick()
        Assert.Equal("Cargue al menos un dato", frm.ErrorProvider1.GetError(frm.btnAceptar))
        frm.txtObservaciones.Text = "Ruido"
        frm.btnAceptar.PerformClick()
        Assert.Equal("Ruido", CType(frm.Tag, equipo_estado).getAdicional("observaciones"))
        Assert.Empty(PorCodigo(eq.codigo).lstEquipoEstado)
    End Sub

    <Fact>
    Public Sub Estados_entre_fechas_empiezan_en_el_indicado()
        Dim eq = NuevoEquipo()
        Dim viejo As New equipo_estado With {.equipo_id = eq.id, .fechahora = Date.Today.AddDays(-10), .adicionales = adicional.setValor("", "observaciones", "primero")}
        viejo.Insert(conn, Nothing)
        Call New equipo_estado With {.equipo_id = eq.id, .fechahora = Date.Today.AddDays(-1), .adicionales = adicional.setValor("", "observaciones", "segundo")}.Insert(conn, Nothing)
        ' The range runs from one month back to today, with the older state preselected. Both
        ' states fall inside it, and the older state's observation is the one shown.
        Dim frm As New FrmEquipoEstado(PorCodigo(eq.codigo), Date.Today.AddMonths(-1), Date.Today, viejo)
        frm.Show()
        Assert.Equal(2, frm.dgvEquipoEstado.Rows.Count)
        Assert.Equal("primero", frm.txtObservaciones.Text)
        ' Moving the start to five days back refilters at once. The ten-day-old state drops out,
        ' and the remaining one becomes the shown row.
        frm.dtpDesde.Value = Date.Today.AddDays(-5)
        Assert.Equal(1, frm.dgvEquipoEstado.Rows.Count)
        Assert.Equal("segundo", frm.txtObservaciones.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Proximo_servicio_y_vincular_cliente()
        Dim viejo = NuevoCliente(), nuevo = NuevoCliente()
        Dim eq = NuevoEquipo(viejo)
        ' The next service falls 20 days ahead, inside the 0–30 day window searched below.
        Dim est As New equipo_estado With {.equipo_id = eq.id, .proximo_servicio = Date.Today.AddDays(20)}
        est.Insert(conn, Nothing)
        Dim cls As New ClsEquipo With {.Equipo = eq, .Cliente = nuevo}
        ' Over the same window, the last argument 'NO' includes this state and 'SI' leaves it out.
        cls.CargarListaEquipoProximoServicio(Date.Today, Date.Today.AddDays(30), "NO")
        Assert.Contains(cls.lstFiltradosEquipoEstado, Function(x) x.id = est.id)
        cls.CargarListaEquipoProximoServicio(Date.Today, Date.Today.AddDays(30), "SI")
        Assert.DoesNotContain(cls.lstFiltradosEquipoEstado, Function(x) x.id = est.id)
        ' Linking with True makes the new client the active client of the equipment. A second call
        ' with False throws.
        cls.VincularEquipoCliente(True)
        Assert.Equal(nuevo.id, PorCodigo(eq.codigo).ClienteActivo.id)
        Assert.Throws(Of Exception)(Sub() cls.VincularEquipoCliente(False))
    End Sub

    <Fact>
    Public Sub Aviso_de_proximo_servicio_del_equipo_por_SMS()
        Dim ent As New entidad With {.ApeyNom = "Entidad SMS"}
        ent.Insert(conn, Nothing)
        ' The entity has one phone marked as the default for messages, and the client is tied to
        ' that entity, so the SMS has a number to go to.
        Call New telefono With {.entidad_id = ent.id, .cod_area = "0351", .numero = "154000111", .mensajes_default = True}.Insert(conn, Nothing)
        Dim cli As New cliente With {.ApeyNom = ent.ApeyNom, .entidad_id = ent.id}
        cli.Insert(conn, Nothing)
        Dim eq = NuevoEquipo(cli)
        Dim est As New equipo_estado With {.equipo_id = eq.id, .proximo_servicio = Date.Today.AddDays(3)}
        est.Insert(conn, Nothing)
        Dim cls As New ClsEquipo
        cls.CargarListaEquipoProximoServicio(Date.Today, Date.Today.AddDays(5), "NO")
        ' The next service is three days ahead, inside the five-day window. Only this state is
        ' selected, so the send acts on nothing else the list may hold.
        cls.lstSeleccionadosEquipoEstado = cls.lstFiltradosEquipoEstado.FindAll(Function(x) x.id = est.id)
        ' The send runs inside the class's own transaction, which is committed before the checks.
        ' A salutacion_linea row must then tie the state to the client, and the state must report
        ' an aviso.
        cls.IniciarTrn()
        cls.EnviarMensajesProximoServicio("SMS")
        cls.gettrn.Commit()
        Assert.Equal(cli.id, CInt(EntidadBase.Escalar("SELECT cliente_id FROM salutacion_linea WHERE equipo_estado_id = @p0", conn, Nothing, est.id)))
        Assert.True(est.v_TieneAviso)
    End Sub

End Class
