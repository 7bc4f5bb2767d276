Imports System.IO
Imports modEntities
Imports modLogistica
Imports Xunit

''' <summary>The quote admin screens as the menu opens them: mail, PDF, work order, test invoice, check-in and search.</summary>
<Collection("db")>
Public Class PresupuestosAdmTests

    ''' <summary>
    ''' Every helper and assertion here reads and writes through this one session connection, and
    ''' the db collection keeps these tests from running in parallel with the other tests that use
    ''' it.
    ''' </summary>
    Private ReadOnly conn As MySql.Data.MySqlClient.MySqlConnection = ClsVariablesSesion.Instancia.getConn

    ''' <summary>
    ''' Builds an entity, lets the caller fill its fields, and inserts it with no transaction;
    ''' callers read the returned object's id to link further rows to it.
    ''' </summary>
    Private Function Nuevo(Of T As {EntidadBase, New})(armar As Action(Of T)) As T
        Dim o As New T
        armar(o)
        o.Insert(conn, Nothing)
        Return o
    End Function

    ''' <summary>
    ''' "A" followed by the first seven hex digits of a new GUID in upper case, so plates, job
    ''' numbers and names don't clash with rows left by earlier runs; a GUID starting "3f9c0b1e"
    ''' gives "A3F9C0B1".
    ''' </summary>
    Private Shared Function Codigo() As String
        Return "A" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper
    End Function

    ''' <summary>
    ''' The name carries a fresh code, so each call gives a distinct client; only the mail test
    ''' passes an email.
    ''' </summary>
    Private Function NuevoCliente(Optional email As String = "") As cliente
        Return ClienteConEntidad("Cliente " & Codigo(), email)
    End Function

    Private Function NuevoModelo() As modelo
        Dim ma = Nuevo(Of marca)(Sub(m) m.descripcion = "MARCA " & Codigo())
        Return Nuevo(Of modelo)(Sub(m)
                                    m.nombre = "Modelo"
                                    m.marca_id = ma.id
                                End Sub)
    End Function

    ''' <summary>A saved quote of the client with one job line (and the product's line when given): for a vehicle, or (equipo) for equipment.</summary>
    Private Function NuevoPresupuesto(cli As cliente, precio As Decimal, Optional equipo As Boolean = False, Optional producto As producto = Nothing) As presupuesto
        ' Only the related rows (equipment or vehicle, model, brand, job price) are inserted while
        ' the quote is built in memory; the quote itself is saved below.
        Dim c As New ClsPresupuesto
        c.Presupuesto.Cliente = cli
        If equipo Then
            c.Presupuesto.Equipo = Nuevo(Of equipo)(Sub(e)
                                                        e.codigo = Codigo()
                                                        e.modelo_id = NuevoModelo.id
                                                    End Sub)
        Else
            c.Presupuesto.Vehiculo = Nuevo(Of vehiculo)(Sub(v)
                                                            v.chapa = Codigo()
                                                            v.modelo_id = NuevoModelo.id
                                                        End Sub)
        End If
        ' The job line gets order 1 and the optional product line order 2; the work-order test
        ' later finds the job line as the only one with a job price id above zero.
        c.AgregarLinea(Nuevo(Of trabajo_precio)(Sub(t)
                                                    t.nro_trabajo = Codigo()
                                                    t.descripcion = "Alineación"
                                                    t.precio_vta = precio
                                                End Sub), Nothing, 1)
        If producto IsNot Nothing Then c.AgregarLinea(Nothing, producto, 2)
        ' IniciarTrn must come before the Persistir call, and the Commit after it lets the admin
        ' screens' search find the saved quote.
        c.IniciarTrn()
        If equipo Then c.PersistirPresupuestoEquipo() Else c.PersistirPresupuestoVehiculo()
        c.gettrn.Commit()
        Return c.Presupuesto
    End Function

    ''' <summary>The admin screens the menu opens, searched and with the quote selected.</summary>
    Private Shared Function AbrirVehiculos(p As presupuesto) As FrmAdmPresupuestosVehiculos
        ' Inicio.Abrir opens the screen by name, as the menu does; the search runs before
        ' selecting, since Seleccionar needs the quote in the grid.
        Dim frm = CType(Inicio.Abrir("FrmAdmPresupuestosVehiculos"), FrmAdmPresupuestosVehiculos)
        frm.Show()
        frm.btnBuscar.PerformClick()
        Seleccionar(frm.dgvPresupuestos, p)
        Return frm
    End Function

    Private Shared Function AbrirEquipos(p As presupuesto) As FrmAdmPresupuestosEquipos
        Dim frm = CType(Inicio.Abrir("FrmAdmPresupuestosEquipos"), FrmAdmPresupuestosEquipos)
        frm.Show()
        frm.btnBuscar.PerformClick()
        Seleccionar(frm.dgvPresupuestos, p)
        Return frm
    End Function

    Private Shared Sub Seleccionar(dgv As DataGridView, p As presupuesto)
        ' Single fails the test when the search didn't bring the quote or brought it twice.
        Dim fila = dgv.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, presupuesto).id = p.id)
        dgv.ClearSelection()
        ' After ClearSelection, making a cell of this row current and marking it Selected leaves
        ' it as the only selected and current row when a button is clicked.
        dgv.CurrentCell = fila.Cells(1)
        fila.Selected = True
    End Sub

    Private Sub Ajustar(nombre As String, valor As String)
        ' An UPDATE changes nothing for a parameter that has no row, so GetValor is called first
        ' with the same name and value; the UPDATE then sets the value even when the row held
        ' another.
        parametro.GetValor(nombre, valor, "prueba")
        EntidadBase.Ejecutar("UPDATE parametro SET valor = @p0 WHERE nombre = @p1", conn, Nothing, valor, nombre)
    End Sub

    Private Shared Sub CerrarReportes()
        ' ToList copies the report forms first, since closing one changes Application.OpenForms
        ' while it is walked.
        For Each r In Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).ToList : r.Close() : Next
    End Sub

    <Fact>
    Public Sub Enviar_por_mail_el_presupuesto_llega_a_la_carpeta_y_queda_marcado()
        ' A folder of its own under the temp path, so the mail count below sees only what this
        ' test sent.
        Dim carpeta = Path.Combine(Path.GetTempPath(), "adm-mail-" & Guid.NewGuid.ToString("N"))
        Ajustar("MAIL CARPETA ENVIO", carpeta)
        ' A template is added only when getPlantilla finds none (id 0); it is valid from yesterday
        ' to 30 days ahead, so today falls inside.
        If salutacion.getPlantilla("PRESUPUESTO").id = 0 Then
            Dim cat As New salutacion_categoria With {.descripcion = "MAIL PRESUPUESTO"}
            cat.setAdicional("TIPO", "PRESUPUESTO")
            cat.Insert(conn, Nothing)
            Nuevo(Of salutacion)(Sub(s)
                                     s.empresa_id = 1
                                     s.usuario_id = 1
                                     s.salutacion_categoria_id = cat.id
                                     s.fecha_desde = Date.Today.AddDays(-1)
                                     s.fecha_hasta = Date.Today.AddDays(30)
                                     s.asunto = "Su presupuesto"
                                     s.texto = "Hola [CLIENTE]"
                                 End Sub)
        End If
        ' Cleared after the possible insert, so a list loaded earlier doesn't hide the new
        ' template.
        ClsEnumerados.Instancia.lstSalutacionPlantillaActiva = Nothing
        Dim pv = NuevoPresupuesto(NuevoCliente("veh@example.com"), 100)
        Dim pe = NuevoPresupuesto(NuevoCliente("equ@example.com"), 200, True)

        Dim fv = AbrirVehiculos(pv)
        ' Each mail button runs with its dialogs answered OK; the texts seen are kept to explain a
        ' failure.
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() fv.btnEnviarPorMailPresup.PerformClick())
        fv.Close()
        Dim fe = AbrirEquipos(pe)
        vistos.AddRange(Dialogos.Responder(DialogResult.OK, Sub() fe.btnEnviarPorMailPresup.PerformClick()))
        fe.Close()

        Dim mails = Directory.GetFiles(carpeta).Select(Function(x) File.ReadAllText(x)).ToList
        Assert.True(mails.Count = 2, String.Join(" | ", vistos))
        ' Only the vehicle quote's mail is checked for a PDF part; the equipment one only for its
        ' recipient.
        Assert.Contains(mails, Function(m) m.Contains("To: veh@example.com") AndAlso m.Contains("application/pdf"))
        Assert.Contains(mails, Function(m) m.Contains("To: equ@example.com"))
        For Each p In {pv, pe}
            Assert.Contains(presupuesto.FillById(p.id, conn).lst_PresupuestoCaracteristica, Function(x) x.Caracteristica.tipo = "PRESUPUESTO.MAIL_ENVIADO")
        Next
    End Sub

    <Fact>
    Public Sub Regenerar_PDF_lo_guarda_en_el_servicio_de_fotos()
        ' Turned on here and set back to "0" in Finally, so later tests see it off even when an
        ' assertion fails.
        Ajustar("USA WEBSERVICE FOTOS", "1")
        Try
            Dim p = NuevoPresupuesto(NuevoCliente(), 150)
            Dim frm = AbrirVehiculos(p)
            PresupuestosTests.Aceptar(Sub() frm.btnRegenerarArchivoPDF.PerformClick())
            CerrarReportes()
            frm.Close()
            ' Val gives 0 for an empty or non-numeric vFotoIdAdic, which finds no foto row and
            ' fails the next assertion.
            Dim id = CInt(Val(presupuesto.FillById(p.id, conn).vFotoIdAdic))
            Dim f = EntidadBase.FillOne(Of foto)("SELECT * FROM foto WHERE id = @p0", conn, Nothing, id)
            Assert.True(f IsNot Nothing)
            modWebServices.ClsFoto.GetWsFotosReales(New List(Of foto) From {f}, False)
            ' For quote number 123 the stored name must be "PRESUPUESTO 123.pdf"; fotoReal must
            ' come back from GetWsFotosReales with bytes.
            Assert.Equal("PRESUPUESTO " & p.nro_presupuesto & ".pdf", f.vAdicNombreArchivo)
            Assert.True(f.fotoReal.Length > 0)
        Finally
            Ajustar("USA WEBSERVICE FOTOS", "0")
        End Try
    End Sub

    ''' <summary>While the action runs, each modal T that opens is accepted, answering Yes to the dialogs its accept opens.</summary>
    Private Shared Function Aceptando(Of T As Form)(aceptar As Func(Of T, Button), accion As Action) As List(Of String)
        Dim vistos As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread inside any message loop, a modal dialog's
        ' included, so it reaches forms that accion opened and is blocked on.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' ToList copies the matching forms, because accepting one closes
                                ' it and changes OpenForms.
                                For Each f In Application.OpenForms.OfType(Of T).Where(Function(x) x.Visible AndAlso x.Modal).ToList
                                    vistos.AddRange(Dialogos.Responder(DialogResult.Yes, Sub() aceptar(f).PerformClick()))
                                Next
                            End Sub
        tm.Start()
        Try
            accion()
        Finally
            ' Disposing ends the answering, so forms opened after the action are left alone.
            tm.Dispose()
        End Try
        Return vistos
    End Function

    <Fact>
    Public Sub Cargar_orden_de_trabajo_desde_el_presupuesto_la_guarda_con_sus_lineas()
        ' The same steps run for a vehicle quote (False) and an equipment quote (True).
        For Each equipo In {False, True}
            Dim pr = Nuevo(Of producto)(Sub(x)
                                            x.descripcion = "Aceite " & Codigo()
                                            x.cod_bar = Codigo()
                                            x.MarKa = "DESCRIPCION MODIFICABLE"
                                        End Sub)
            Dim p = NuevoPresupuesto(NuevoCliente(), 500, equipo, pr)
            Dim vistos As List(Of String)
            If equipo Then
                Dim frm = AbrirEquipos(p)
                vistos = Aceptando(Of FrmOrdenEquipo)(Function(f) f.btnAceptar, Sub() frm.btnOrdenTrabajo.PerformClick())
                frm.Close()
            Else
                ' Only the vehicle case links a check-in, at 1000 km, to the quote before the
                ' order is made.
                ConVueltaAlAuto(p, 1000)
                Dim frm = AbrirVehiculos(p)
                vistos = Aceptando(Of FrmOrdenVehiculo)(Function(f) f.btnAceptar, Sub() frm.btnOrdenTrabajo.PerformClick())
                frm.Close()
            End If
            CerrarReportes()
            ' The order is found through orden_trabajo by the quote's job line; the product line
            ' was added with no job price.
            Dim o = EntidadBase.FillOne(Of orden)("SELECT o.* FROM orden o JOIN orden_trabajo t ON t.orden_id = o.id WHERE t.presupuesto_linea_id = @p0", conn, Nothing, p.lstPresupuestoLinea.Single(Function(l) l.trabajo_precio_id > 0).id)
            Assert.True(o IsNot Nothing, String.Join(" | ", vistos))
            Assert.Equal(p.entidad_id, o.cliente_id)
            Assert.Equal(If(equipo, p.equipo_id, p.vehiculo_id), If(equipo, o.equipo_id, o.vehiculo_id))
            ' With its order made, the reloaded quote must no longer be pending.
            Assert.False(presupuesto.FillById(p.id, conn).vPendiente)
            ' The order took the modifiable product line too: a double click on it in the quote's editor asks for no new description (find 16).
            Dim ed As Form = If(equipo, New FrmPresupuestoEquipo(presupuesto.FillById(p.id, conn), True), CType(New FrmPresupuestoVehiculo(presupuesto.FillById(p.id, conn), True), Form))
            ed.Show()
            Dim dgv = CType(ed.Controls.Find("dgvPresupuestoLinea", True).Single, DataGridView)
            Dim fila = dgv.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, presupuesto_linea).producto_id = pr.id)
            dgv.CurrentCell = fila.Cells("colDescripcion")
            ' OnDoubleClick is protected, so it is invoked by reflection to raise DoubleClick on
            ' the grid; Assert.Empty expects no dialog to have been answered.
            Assert.Empty(Dialogos.Responder(DialogResult.OK, Sub() GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dgv, {EventArgs.Empty})))
            Assert.Equal(pr.descripcion, fila.Cells("colDescripcion").FormattedValue)
            ed.Close()
        Next
    End Sub

    <Fact>
    Public Sub Cargar_factura_de_prueba_la_guarda_sin_conciliar()
        Dim cli = NuevoCliente()
        Dim p = NuevoPresupuesto(cli, 250)
        Dim frm = AbrirVehiculos(p)
        Dim vistos = PresupuestosTests.Aceptar(Sub() frm.btnCargarFacturaPrueba.PerformClick())
        frm.Close()
        Dim f = EntidadBase.FillOne(Of factura)("SELECT * FROM factura WHERE entidad_id = @p0", conn, Nothing, cli.id)
        Assert.True(f IsNot Nothing, String.Join(" | ", vistos))
        Assert.False(f.conciliado)
        ' The lines must add up to the quote's single 250 job, as quantity times price.
        Assert.Equal(250D, f.lst_FacturaLinea.Sum(Function(x) x.cantidad * x.precio))
    End Sub

    ''' <summary>The quote's check-in, saved and linked as the quote screen saves it.</summary>
    Private Sub ConVueltaAlAuto(p As presupuesto, km As Decimal)
        ' Saved with the given km and the current time, then tied to the quote by a
        ' vehiculo_estado_presupuesto row.
        Dim ve = Nuevo(Of vehiculo_estado)(Sub(x)
                                               x.vehiculo_id = p.vehiculo_id
                                               x.km_actual = km
                                               x.fechahora = Now
                                           End Sub)
        Nuevo(Of vehiculo_estado_presupuesto)(Sub(x)
                                                  x.vehiculo_estado_id = ve.id
                                                  x.presupuesto_id = p.id
                                              End Sub)
    End Sub

    <Fact>
    Public Sub Ver_vuelta_al_auto_y_estado_del_equipo_del_presupuesto()
        Dim pv = NuevoPresupuesto(NuevoCliente(), 100)
        ConVueltaAlAuto(pv, 42317)
        Dim pe = NuevoPresupuesto(NuevoCliente(), 100, True)
        Dim ee = Nuevo(Of equipo_estado)(Sub(x)
                                             x.equipo_id = pe.equipo_id
                                             x.fechahora = Now
                                             x.proximo_servicio = Date.Today.AddMonths(6)
                                         End Sub)
        Nuevo(Of equipo_estado_operacion)(Sub(x)
                                              x.equipo_estado_id = ee.id
                                              x.presupuesto_id = pe.id
                                          End Sub)

        Dim fv = AbrirVehiculos(pv)
        ' The check-in form opens without blocking the click: it is found in OpenForms right
        ' after, and Single fails if none or two are open.
        fv.btnVueltaAuto.PerformClick()
        Dim frmVe = Application.OpenForms.OfType(Of FrmVehiculoEstado).Single
        Assert.Equal(42317D, CDec(frmVe.txtkmActual.Text))
        frmVe.Close()
        fv.Close()
        Dim fe = AbrirEquipos(pe)
        fe.btnEstadoEquipo.PerformClick()
        Dim frmEe = Application.OpenForms.OfType(Of FrmEquipoEstado).Single
        ' Only the date part is compared, as the picker's value may carry a time.
        Assert.Equal(Date.Today.AddMonths(6), frmEe.dtpProximoServicio.Value.Date)
        frmEe.Close()
        fe.Close()
    End Sub

    <Fact>
    Public Sub Buscar_por_situacion_y_sucursal()
        ' A unique situation is created and the cached characteristic list cleared, so the
        ' Situacion menu lists it.
        Dim sit = caracteristica.getCaracteristica("PRESUPUESTO.SITUACION", "A CONFIRMAR " & Codigo(), True, False)
        ClsEnumerados.Instancia.lstCaracteristica = Nothing
        Dim con = NuevoPresupuesto(NuevoCliente(), 100, True)
        Dim sin = NuevoPresupuesto(NuevoCliente(), 100, True)
        Nuevo(Of presupuesto_caracteristica)(Sub(x)
                                                 x.presupuesto_id = con.id
                                                 x.caracteristica_id = sit.id
                                                 x.inicio = Now
                                             End Sub)
        Dim frm = AbrirEquipos(con)
        Dim item = frm.btnSituacion.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = sit.descripcion)
        item.PerformClick()
        frm.btnBuscar.PerformClick()
        Dim ids = frm.dgvPresupuestos.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, presupuesto).id).ToList
        Assert.Contains(con.id, ids)
        Assert.DoesNotContain(sin.id, ids)
        Dim otra = Nuevo(Of sucursal)(Sub(x)
                                          x.nombre = "Sucursal " & Codigo()
                                          x.nro = 9
                                          x.empresa_id = 1
                                      End Sub)
        ' sin is moved to another branch straight in the database; the item is clicked again and
        ' the search rerun, and con must still be found and sin left out.
        EntidadBase.Ejecutar("UPDATE presupuesto SET sucursal_id = @p0 WHERE id = @p1", conn, Nothing, otra.id, sin.id)
        item.PerformClick()
        frm.btnBuscar.PerformClick()
        ids = frm.dgvPresupuestos.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, presupuesto).id).ToList
        Assert.Contains(con.id, ids)
        Assert.DoesNotContain(sin.id, ids)
        frm.Close()
    End Sub

End Class
