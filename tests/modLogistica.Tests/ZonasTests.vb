Imports System.Reflection
Imports modEntities
Imports modLogistica
Imports Xunit

<Collection("db")>
Public Class ZonasTests

    ''' <summary>
    ''' The connection is captured once, when each test instance is built.
    ''' </summary>
    Private ReadOnly conn As MySql.Data.MySqlClient.MySqlConnection = ClsVariablesSesion.Instancia.getConn

    Private Shared Function Cod() As String
        ' Nine characters, "Z" followed by eight hex digits from a new GUID, so codes and names
        ' rarely clash between runs.
        Return "Z" & Guid.NewGuid.ToString("N").Substring(0, 8)
    End Function

    Private Function NuevaZona(Optional usuarioId As Integer = 0) As zona
        Dim c = Cod()
        Dim z As New zona With {.codigo = c, .nombre = "Zona " & c, .descripcion = "Desc", .usuario_id = usuarioId}
        z.Insert(conn, Nothing)
        ' Both zone caches are cleared so forms and lookups include the new zone.
        ClsEnumerados.Instancia.lstZona = Nothing : ClsEnumerados.Instancia.lstZonaTodas = Nothing
        Return z
    End Function

    Private Function NuevoUsuario(roles As String) As usuario
        Dim u As New usuario With {.nombre = "Ana", .apellido = "Prueba " & Cod(), .roles = roles}
        u.Insert(conn, Nothing)
        ' The user cache is cleared so combo boxes list the new user.
        ClsEnumerados.Instancia.lst_Usuario = Nothing
        Return u
    End Function

    Private Function Campo(sql As String, ParamArray p() As Object) As Object
        Return EntidadBase.Escalar(sql, conn, Nothing, p)
    End Function

    Private Shared Sub Raton(ctl As Control, evento As String, boton As MouseButtons, x As Integer, y As Integer)
        ' The protected mouse method named in evento is invoked through reflection with a single
        ' click of boton at x, y.
        GetType(Control).GetMethod(evento, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {New MouseEventArgs(boton, 1, x, y, 0)})
    End Sub

    ''' <summary>
    ''' Runs accion answering its modals: DlgZona picks elegida, FrmIngresar takes hora (Nothing cancels it), any other closes
    ''' with OK. Returns the texts of those others.
    ''' </summary>
    Private Shared Function Agendar(accion As Action, elegida As zona, hora As String) As List(Of String)
        Dim vistos As New List(Of String)
        ' Forms already open are remembered so the timer touches only dialogs that accion opens.
        Dim previos = Application.OpenForms.Cast(Of Form).ToList
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form).ToList
                                   ' Only new forms that are visible and modal are handled, and
                                   ' each is added to previos so it is handled once.
                                   If previos.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                                   previos.Add(f)
                                   Dim ing = TryCast(f, modFunciones.FrmIngresar)
                                   If TypeOf f Is DlgZona Then
                                       ' The search box is filled with the chosen zone's name
                                       ' before accepting.
                                       CType(f, DlgZona).txtZonaBusqueda.Text = elegida.nombre
                                       CType(f, DlgZona).btnAceptar.PerformClick()
                                   ElseIf ing IsNot Nothing AndAlso hora IsNot Nothing Then
                                       ing.txtValor.Text = hora
                                       ing.btnAceptar.PerformClick()
                                   Else
                                       ' The private msgbox_text field is read through reflection.
                                       ' A form that lacks the field is recorded with empty text.
                                       Dim msg = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       vistos.Add(f.Text & ": " & If(msg IsNot Nothing, CStr(msg.GetValue(f)), ""))
                                       ' A FrmIngresar reached here had no hora to enter, so it is
                                       ' cancelled. Every other dialog is closed with OK.
                                       f.DialogResult = If(ing IsNot Nothing, DialogResult.Cancel, DialogResult.OK)
                                   End If
                                   ' A dialog whose buttons set no result is closed as Cancel, not
                                   ' with None.
                                   If f.DialogResult = DialogResult.None Then f.DialogResult = DialogResult.Cancel
                                   f.Close()
                               Next
                           End Sub
        ' Modal dialogs block accion, so the timer answers them from inside their message loops.
        ' It is stopped and disposed even when accion throws.
        t.Start()
        Try
            accion()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return vistos
    End Function

    <Fact>
    Public Sub FrmZonas_alta_modificacion_y_baja_de_una_zona()
        Dim c = Cod()
        ' The code is read from the column named fecha_celebracion, which is where this grid shows
        ' each zone's code.
        Dim enGrilla = Function(frm As FrmZonas) frm.dgvZonas.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells(frm.fecha_celebracion.Index).Value) = c)
        Using frm = CType(Inicio.Abrir("FrmZonas"), FrmZonas)
            frm.Show()
            frm.btnNuevo.PerformClick()
            frm.txtNombre.Text = "Norte" : frm.txtCodigo.Text = c : frm.txtDescripcion.Text = "Barrio norte" : frm.txtImporte.Text = "15"
            ' Ticking the default box must leave the saved zone flagged as the default.
            frm.chkZonaDefecto.Checked = True
            Dialogos.Responder(DialogResult.OK, Sub() frm.btnGuardar.PerformClick())
            Assert.Equal(15D, CDec(Campo("SELECT importe FROM zona WHERE codigo = @p0", c)))
            Dim z = ClsEnumerados.Instancia.lstZona.Find(Function(x) x.codigo = c)
            Assert.True(z.vEsZonaDefecto)
            Assert.NotNull(enGrilla(frm))

            frm.txtbuscar.Text = c : frm.btnBuscar.PerformClick()
            frm.btnEditar.PerformClick()
            frm.txtNombre.Text = "Norte 2"
            Dialogos.Responder(DialogResult.OK, Sub() frm.btnGuardar.PerformClick())
            Assert.Equal("Norte 2", Campo("SELECT nombre FROM zona WHERE codigo = @p0", c))

            ' Polygon points deleted and then cancelled come back (find 17).
            For i = 1 To 3
                ' Three vertices are inserted straight into the database, at latitudes -31.41,
                ' -31.42 and -31.43.
                EntidadBase.Ejecutar("INSERT INTO zona_punto (id, zona_id, latitud, longitud) VALUES (@p0, @p1, @p2, -64.1)", conn, Nothing, i, z.id, -31.4 - i * 0.01)
            Next
            Dim zg = CType(enGrilla(frm).DataBoundItem, zona)
            ' Clearing the points on the grid's zone makes the next search load them from the
            ' database.
            zg.lstZonaPunto = Nothing
            frm.txtbuscar.Text = c : frm.btnBuscar.PerformClick()
            Assert.Equal("Poligono de 3 vertices", frm.lblPoligono.Text)
            frm.btnEditar.PerformClick()
            Dialogos.Responder(DialogResult.Yes, Sub() frm.btnEliminarPoligono.PerformClick())
            Assert.Equal("Poligono de 0 vertices", frm.lblPoligono.Text)
            ' Cancelling the edit must restore the points deleted during it.
            frm.btnCancelar.PerformClick()
            Assert.Equal(3, zg.lstZonaPunto.Count)
            Assert.Equal("Poligono de 3 vertices", frm.lblPoligono.Text)

            ' Deleted from the whole list, it leaves the grid.
            frm.txtbuscar.Text = "" : frm.btnBuscar.PerformClick()
            frm.dgvZonas.CurrentCell = enGrilla(frm).Cells(frm.fecha_celebracion.Index)
            Dialogos.Responder(DialogResult.Yes, Sub() frm.btnEliminar.PerformClick())
            Assert.Equal(0L, CLng(Campo("SELECT COUNT(*) FROM zona WHERE codigo = @p0", c)))
            Assert.Null(enGrilla(frm))
        End Using
    End Sub

    <Fact>
    Public Sub Zona_por_defecto_se_quita_a_las_otras()
        Dim otra = NuevaZona()
        ' setAdicional stores the flag in the zone's adicionales JSON, which the final assertion
        ' reads as raw text.
        otra.setAdicional("zona_defecto", "1") : otra.Update(conn, Nothing)
        ClsEnumerados.Instancia.lstZona = Nothing
        Dim cls As New ClsLogistica
        cls.Zona = NuevaZona()
        cls.IniciarTrn()
        ' With the new zone as cls.Zona, this clears the default flag on the other zones inside
        ' the transaction.
        cls.QuitarZonaDefectoAOtras()
        cls.gettrn.Commit()
        Assert.DoesNotContain("""zona_defecto"":""1""", CStr(Campo("SELECT adicionales FROM zona WHERE id = @p0", otra.id)))
    End Sub

    <Fact>
    Public Sub FrmZonaPuntoNueva_dibuja_el_poligono_y_guarda_la_zona_con_sus_vertices()
        Dim c = Cod()
        Dim z As zona = Nothing
        Using frm As New FrmZonaPuntoNueva
            frm.Show()
            frm.txtNombre.Text = "Sur" : frm.txtCodigo.Text = c
            ' Each right-click, a press followed by a release, adds one vertex, giving a triangle.
            For Each p In {New Point(10, 10), New Point(200, 10), New Point(100, 150)}
                Raton(frm.myMap, "OnMouseDown", MouseButtons.Right, p.X, p.Y)
                Raton(frm.myMap, "OnMouseUp", MouseButtons.Right, p.X, p.Y)
            Next
            Dialogos.Responder(DialogResult.Yes, Sub() frm.btnAceptar.PerformClick())
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            ' The saved zone comes back in the form's Tag.
            z = CType(frm.Tag, zona)
        End Using
        Assert.Equal(3L, CLng(Campo("SELECT COUNT(*) FROM zona_punto WHERE zona_id = (SELECT id FROM zona WHERE codigo = @p0)", c)))
        ' No color was chosen, so the zone is saved with FF808080.
        Assert.Equal("FF808080", Campo("SELECT color FROM zona WHERE codigo = @p0", c))

        ' Editing it again replaces the vertices instead of adding to them.
        Using frm As New FrmZonaPuntoNueva(z)
            frm.Show()
            ' Undo removes the last vertex. A count of 2 rather than 5 shows the vertices were
            ' replaced.
            frm.btnUndo.PerformClick()
            Dialogos.Responder(DialogResult.Yes, Sub() frm.btnAceptar.PerformClick())
        End Using
        Assert.Equal(2L, CLng(Campo("SELECT COUNT(*) FROM zona_punto WHERE zona_id = @p0", z.id)))
    End Sub

    <Fact>
    Public Sub DlgZona_muestra_elige_abre_frecuencias_y_desactiva_una_zona()
        Dim z = NuevaZona()
        Using dlg As New DlgZona(ClsVariablesSesion.Instancia)
            dlg.Show()
            dlg.txtZonaBusqueda.Text = z.nombre
            ' Typing in the search box filters the grid down to the one new zone.
            Assert.Equal(1, dlg.dgvZona.Rows.Count)
            dlg.btnZonas.PerformClick()
            ' The zones form, opened by the button, must show the chosen zone's name in its title.
            ' The button is clicked again before accepting.
            Assert.Contains(z.nombre, dlg.frmZonas.lblTitulo.Text)
            dlg.btnZonas.PerformClick()
            dlg.btnAceptar.PerformClick()
            ' Accepting leaves the chosen zone in the dialog's Tag.
            Assert.Equal(z.id, CType(dlg.Tag, zona).id)
            ' Responder returns the texts of the dialogs it answered, and none of them may be
            ' about a missing permission.
            Dim vistos = Dialogos.Responder(DialogResult.Cancel, Sub() dlg.btnFrecuenciaVisitas.PerformClick())
            Assert.DoesNotContain(vistos, Function(t) t.Contains("permiso"))
            Dialogos.Responder(DialogResult.Yes, Sub() dlg.btnBajaZona.PerformClick())
            ' Deactivating ticks the show-deactivated box, so the zone stays in the grid.
            Assert.True(dlg.chkVerBajas.Checked)
            Assert.Equal(1, dlg.dgvZona.Rows.Count)
            ' With the box already ticked, the next zone deactivated is shown as such at once.
            Dim otra = NuevaZona()
            dlg.txtZonaBusqueda.Text = otra.nombre
            Dialogos.Responder(DialogResult.Yes, Sub() dlg.btnBajaZona.PerformClick())
            ' A deactivated zone's row is painted red.
            Assert.Equal(Color.Red, dlg.dgvZona.Rows(0).DefaultCellStyle.ForeColor)
        End Using
        ' Deactivation writes a value to the baja column.
        Assert.False(IsDBNull(Campo("SELECT baja FROM zona WHERE id = @p0", z.id)))
    End Sub

    <Fact>
    Public Sub FrmFrecuenciaVisita_guarda_la_frecuencia_de_la_zona_y_la_vuelve_a_leer()
        Dim vendedor = NuevoUsuario("VENDEDOR")
        Dim chofer = NuevoUsuario("CHOFER")
        Dim z = NuevaZona(vendedor.id)
        ' The zone was created with vendedor as its user, which the second form must show as the
        ' preventista.
        Using frm As New FrmFrecuenciaVisita(z, True)
            frm.Show()
            frm.cbxRepartidor.SelectedValue = chofer.id
            frm.chkLunesPreventa.Checked = True : frm.chkSabadoReparto.Checked = True
            Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Dim leida = EntidadBase.FillOne(Of zona)("SELECT * FROM zona WHERE id = @p0", conn, Nothing, z.id)
        ' The chosen delivery driver is saved as the zone's usuario_chofer_id.
        Assert.Equal(chofer.id, leida.usuario_chofer_id)
        Using frm As New FrmFrecuenciaVisita(leida, True)
            frm.Show()
            ' Reopening the form on the zone read back must restore the ticked days and leave the
            ' others clear.
            Assert.True(frm.chkLunesPreventa.Checked)
            Assert.True(frm.chkSabadoReparto.Checked)
            Assert.False(frm.chkLunesReparto.Checked)
            Assert.Equal(vendedor.id, CInt(frm.cbxPreventista.SelectedValue))
        End Using
    End Sub

    <Fact>
    Public Sub FrmFrecuenciaVisita_de_sucursal_desde_el_inicio()
        Dim cs As New cliente_sucursal With {.nombre = "Sucursal " & Cod(), .zona_id = NuevaZona().id}
        cs.Insert(conn, Nothing)
        Dim sinElegir As Form = Nothing
        ' Opened from Inicio, the form first asks for a branch. Cancelling that choice yields no
        ' form.
        Dialogos.Responder(DialogResult.Cancel, Sub() sinElegir = Inicio.Abrir("FrmFrecuenciaVisita"))
        Assert.Null(sinElegir)
        Using frm As New FrmFrecuenciaVisita With {.listaClienteSucursal = New List(Of cliente_sucursal) From {cs}}
            frm.Show()
            frm.chkMartesPreventa.Checked = True
            Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
        End Using
        Dim json = CStr(Campo("SELECT json FROM cliente_sucursal WHERE id = @p0", cs.id))
        ' Ticking Tuesday preventa is stored in the branch's json column.
        Assert.Contains("""martes"":true", json)
    End Sub

    <Fact>
    Public Sub FrmAdmLogistica_asigna_y_quita_una_zona_a_un_usuario()
        Dim u = NuevoUsuario("VENDEDOR")
        Dim z = NuevaZona()
        Using frm As New FrmAdmLogistica
            frm.Show()
            ' The without-zone option lists the zones that have no user, among them the new one.
            frm.rbtnSinZona.Checked = True
            frm.cbxUsuarios.SelectedValue = u.id
            frm.dgvZonas.CurrentCell = frm.dgvZonas.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, zona).id = z.id).Cells(0)
            frm.btnAsignar.PerformClick()
            ' Assigning stores the user's id on the zone.
            Assert.Equal(u.id, CInt(Campo("SELECT usuario_id FROM zona WHERE id = @p0", z.id)))

            frm.rbtnConZona.Checked = True
            ' The with-zone option lists the zones of the chosen seller, here only the one just
            ' assigned.
            frm.cbxVendedores.SelectedValue = u.id
            Assert.Equal(1, frm.dgvZonasVendedor.Rows.Count)
            ' Mono raises no DataBindingComplete when the grid's source goes from none to a list (Windows does).
            GetType(DataGridView).GetMethod("OnDataBindingComplete", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.dgvZonasVendedor, {New DataGridViewBindingCompleteEventArgs(ComponentModel.ListChangedType.Reset)})
            frm.btnEliminar.PerformClick()
        End Using
        ' Removing the zone resets its user id to 0.
        Assert.Equal(0, CInt(Campo("SELECT usuario_id FROM zona WHERE id = @p0", z.id)))
    End Sub

    <Fact>
    Public Sub DlgClienteSucursal_busca_por_nombre_y_zona()
        Dim z = NuevaZona()
        Dim nombre = "Kiosco " & Cod()
        ' Two branches share the name: one in the new zone, one with zone id 0.
        For Each zid In {z.id, 0}
            Dim cs As New cliente_sucursal With {.nombre = nombre, .direccion = "Calle 1", .zona_id = zid}
            cs.Insert(conn, Nothing)
        Next
        Using dlg As New DlgClienteSucursal
            dlg.Show()
            dlg.txtStrBusqueda.Text = nombre
            dlg.btnBuscar.PerformClick()
            Assert.Equal(2, dlg.dgvClienteSucursal.Rows.Count)
            ' Filtering by zone drops the branch that has zone id 0.
            dlg.cbxZona.SelectedValue = z.id
            dlg.btnBuscar.PerformClick()
            Assert.Equal(1, dlg.dgvClienteSucursal.Rows.Count)
            ' The branch's zone name is shown as the zone's code and name.
            Assert.Equal(z.v_CodNombre, CType(dlg.dgvClienteSucursal.Rows(0).DataBoundItem, cliente_sucursal).vZonaNombre)
            ' The map shows only this search: the branch and its zone's centre.
            Assert.Equal(2, dlg.myMap.Overlays.First.Markers.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DlgClienteSucursalZona_lista_zonas_y_sucursales_del_dia_incluido_el_sabado()
        Dim u = NuevoUsuario("VENDEDOR")
        Dim z = NuevaZona(u.id)
        ' The JSON schedules a preventa visit on Saturday for user u. The branch below gets the
        ' same JSON.
        z.json = "[{""tipo"":""Preventista"",""sabado"":true,""usuario_id"":" & u.id & "}]" : z.Update(conn, Nothing)
        ClsEnumerados.Instancia.lstZonaTodas = Nothing
        Dim cs As New cliente_sucursal With {.nombre = "Almacén", .zona_id = z.id, .json = z.json}
        cs.Insert(conn, Nothing)
        Dim ped As New pedido With {.cliente_sucursal_id = cs.id}
        ' The dialog receives an order for the branch, an empty branch list, the seller and the
        ' day name "sábado".
        Using dlg As New DlgClienteSucursalZona(New List(Of pedido) From {ped}, New List(Of cliente_sucursal), u, "sábado")
            dlg.Show()
            Assert.Equal(1, dlg.dgvZonas.Rows.Count)
            Assert.Equal(1, dlg.dgvClientes.Rows.Count)
            ' The first row of the branch-and-zone grid, the branch that has an order in the list
            ' passed in, must be painted DarkOliveGreen.
            Assert.Equal(Color.DarkOliveGreen, dlg.dgvClientesZonas.Rows(0).DefaultCellStyle.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub FrmAgendaRuta_alta_choque_de_horario_y_baja_de_agenda()
        Dim z = NuevaZona()
        Dim v As New vehiculo With {.chapa = Cod(), .pertenece = "PROPIO"}
        v.Insert(conn, Nothing)
        ClsEnumerados.Instancia.lstVehiculo = Nothing
        Dim c = Cod()
        Using frm As New FrmAgendaRuta(ClsVariablesSesion.Instancia)
            frm.Show()
            ' The form keeps its ClsLogistica in the private field Cls, read through reflection so
            ' the agenda can be edited directly.
            Dim cls = CType(GetType(FrmAgendaRuta).GetField("Cls", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), ClsLogistica)
            frm.btoNuevo.PerformClick()
            frm.txtCodigo.Text = c
            ' Items 0 and 2 are the days saved below as LUNES and MIÉRCOLES.
            frm.chkLstDias.SetItemChecked(0, True) : frm.chkLstDias.SetItemChecked(2, True)
            frm.cbxVechiculos.SelectedValue = v.id
            ' A line for zone z at 10:30 is added straight to the agenda. Only the time of day of
            ' horario matters.
            cls.AgendaRuta.lstAgendaRutaLinea.Add(New agenda_ruta_linea With {.Zona = z, .zona_id = z.id, .horario = #1900-01-01 10:30:00#})
            ' The private binding source is reset so the line grid shows the line just added.
            CType(GetType(FrmAgendaRuta).GetField("bsAgendaRutaLinea", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), BindingSource).ResetBindings(False)
            ' Cancelling the time of a zone being added adds no line (one line is saved below).
            Agendar(Sub() frm.AgregarZonaToolStripMenuItem.PerformClick(), z, Nothing)
            Dialogos.Responder(DialogResult.OK, Sub() frm.btoGuardar.PerformClick())
            Assert.Equal("LUNES,MIÉRCOLES", Campo("SELECT dias FROM agenda_ruta WHERE codigo = @p0", c))
            Assert.Equal(1L, CLng(Campo("SELECT COUNT(*) FROM agenda_ruta_linea l JOIN agenda_ruta a ON a.id = l.agenda_ruta_id WHERE a.codigo = @p0", c)))

            ' Another agenda may not visit the same zone at the same time on a shared day.
            cls.AgendaRuta = Nothing
            ' The agenda saved above also runs on Wednesday with z at 10:30, so the clash message
            ' names its code, although the dates differ.
            Assert.Contains(c, cls.VerificarZonaHorarioDuplicado("MIÉRCOLES,VIERNES", z, #2000-05-05 10:30:00#))
            ' Friday shares no day with the saved agenda, so the check returns an empty string.
            Assert.Equal("", cls.VerificarZonaHorarioDuplicado("VIERNES", z, #2000-05-05 10:30:00#))

            ' The saved agenda chosen and modified: a zone added shows in its grid, and its line moved to a free time is no clash.
            Dim z2 = NuevaZona()
            ' Clearing the current cell first ensures that setting it again raises a selection
            ' change.
            frm.dgvAgendaRuta.CurrentCell = Nothing
            frm.dgvAgendaRuta.CurrentCell = frm.dgvAgendaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, agenda_ruta).codigo = c).Cells(0)
            frm.btoModificar.PerformClick()
            ' Zone z2 is added at 11:00 through the zone dialog and the time input.
            Dim vistos = Agendar(Sub() frm.AgregarZonaToolStripMenuItem.PerformClick(), z2, "11:00")
            Assert.Equal(2, frm.dgvAgendaZonaLinea.RowCount)
            Dim fila = frm.dgvAgendaZonaLinea.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, agenda_ruta_linea).zona_id = z.id)
            ' The current cell must be in a visible column, so the first visible one is used.
            frm.dgvAgendaZonaLinea.CurrentCell = fila.Cells(frm.dgvAgendaZonaLinea.Columns.Cast(Of DataGridViewColumn).First(Function(x) x.Visible).Index)
            vistos.AddRange(Agendar(Sub() frm.ModificarHoraToolStripMenuItem.PerformClick(), Nothing, "12:15"))
            ' Neither the added zone nor the changed time may have raised any other dialog, such
            ' as a clash message.
            Assert.Empty(vistos)
            Dialogos.Responder(DialogResult.OK, Sub() frm.btoGuardar.PerformClick())
            ' The lines are ordered by time, latest first, so the text reads "12:15:00 <z
            ' id>,11:00:00 <z2 id>".
            Assert.Equal("12:15:00 " & z.id & ",11:00:00 " & z2.id, Campo("SELECT GROUP_CONCAT(CONCAT(TIME(l.horario), ' ', l.zona_id) ORDER BY TIME(l.horario) DESC) FROM agenda_ruta_linea l JOIN agenda_ruta a ON a.id = l.agenda_ruta_id WHERE a.codigo = @p0", c))

            frm.dgvAgendaRuta.CurrentCell = frm.dgvAgendaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, agenda_ruta).codigo = c).Cells(0)
            ' Answering Yes confirms deleting the agenda, which removes its row.
            Dialogos.Responder(DialogResult.Yes, Sub() frm.btoEliminar.PerformClick())
            Assert.Equal(0L, CLng(Campo("SELECT COUNT(*) FROM agenda_ruta WHERE codigo = @p0", c)))
        End Using
    End Sub

End Class
