Imports modEntities
Imports modLogistica
Imports Xunit

''' <summary>
''' Tests in the "db" xUnit collection run one at a time, never in parallel with each other, so they
''' can share the session connection and the forms that are open.
''' </summary>
<Collection("db")>
Public Class TramitesTests

    ''' <summary>
    ''' Every helper and assertion reads and writes through this session connection with no
    ''' transaction (Nothing). The rows a test creates therefore stay in the database, and the codes
    ''' from Codigo keep one run's rows apart from another's.
    ''' </summary>
    Private ReadOnly conn As MySql.Data.MySqlClient.MySqlConnection = ClsVariablesSesion.Instancia.getConn

    ''' <summary>
    ''' Builds, fills and inserts an entity in one call. armar sets fields on the new instance
    ''' before Insert, and the later helpers read ids such as p.id and cli.id from the object it
    ''' returns.
    ''' </summary>
    Private Function Nuevo(Of T As {EntidadBase, New})(Optional armar As Action(Of T) = Nothing) As T
        Dim o As New T
        If armar IsNot Nothing Then armar(o)
        o.Insert(conn, Nothing)
        Return o
    End Function

    Private Function Codigo() As String
        ' Returns "T" followed by the first 7 hex digits of a new GUID in upper case, 8 characters
        ' in all (for example "T3FA9C01"). It is used for numbers and names that must not match
        ' rows from earlier runs.
        Return "T" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper
    End Function

    Private Function NuevoCliente() As cliente
        ' The client name carries a fresh code, so typing it in a DlgCliente search finds this
        ' client only.
        Return Nuevo(Of cliente)(Sub(c) c.ApeyNom = "Cliente " & Codigo())
    End Function

    ''' <summary>
    ''' Builds a procedure of cli with ben as beneficiary, branch 1 and user 1, stamped with
    ''' ClsMain.FechaHora. estado defaults to "SIN FACTURAR", the option the filter test searches
    ''' by.
    ''' </summary>
    Private Function NuevoTramite(cli As cliente, ben As cliente, Optional estado As String = "SIN FACTURAR") As tramite
        Return Nuevo(Of tramite)(Sub(t)
                                     t.numero = Codigo() : t.cliente_id = cli.id : t.cliente_beneficiario_id = ben.id
                                     t.fechahora = ClsMain.FechaHora : t.sucursal_id = 1 : t.usuario_id = 1 : t.estado = estado
                                 End Sub)
    End Function

    ''' <summary>A quote of the client with one line of that price, linked to the procedure as FrmAdmTramites links it.</summary>
    Private Function Vincular(t As tramite, cli As cliente, precio As Decimal) As presupuesto
        ' The quote header belongs to the client (entidad_id = cli.id). The line, the
        ' characteristic and the procedure line below all hang off p.id.
        Dim p = Nuevo(Of presupuesto)(Sub(x)
                                          x.entidad_id = cli.id : x.nro_presupuesto = Codigo() : x.fechahora = ClsMain.FechaHora : x.sucursal_id = 1
                                      End Sub)
        ' A single line of quantity 1, so the quote's total equals precio (100, 500 or 1000 in the
        ' tests below).
        Nuevo(Of presupuesto_linea)(Sub(l)
                                        l.presupuesto_id = p.id : l.cantidad = 1 : l.precio = precio : l.descripcion = "Chapa y pintura"
                                    End Sub)
        Nuevo(Of presupuesto_caracteristica)(Sub(c)
                                                 c.presupuesto_id = p.id : c.inicio = ClsMain.FechaHora
                                                 ' Find picks the characteristic whose tipo is
                                                 ' "PRESUPUESTO.TRAMITE". If the cached list lacks
                                                 ' it, Find returns Nothing and reading .id throws,
                                                 ' so the test database must hold that
                                                 ' characteristic.
                                                 c.caracteristica_id = ClsEnumerados.Instancia.lstCaracteristica.Find(Function(x) x.tipo = "PRESUPUESTO.TRAMITE").id
                                             End Sub)
        Nuevo(Of tramite_linea)(Sub(l)
                                    ' This procedure line is the link between procedure and quote;
                                    ' Lineas and ElegirLinea find quotes only through its
                                    ' presupuesto_id.
                                    l.tramite_id = t.id : l.presupuesto_id = p.id : l.observacion = "Presupuesto"
                                End Sub)
        Return p
    End Function

    ''' <summary>
    ''' Runs the action answering each modal form that opens, once: manejar takes it when it returns True; a FrmIngresar gets
    ''' texto typed, a DlgCliente the next name of clientes searched, any other its btnAceptar clicked or respuesta.
    ''' </summary>
    Private Function Atender(accion As Action, Optional texto As String = "Obs. de prueba", Optional clientes As IEnumerable(Of cliente) = Nothing,
                             Optional manejar As Func(Of Form, Boolean) = Nothing, Optional respuesta As DialogResult = DialogResult.Yes) As List(Of String)
        ' vistos records "caption: message" for every modal form answered, and the tests search it
        ' for the texts they expect. hechos holds the forms already queued, so each form is
        ' answered once unless it is released again.
        Dim vistos As New List(Of String), hechos As New HashSet(Of Form)
        ' Client names are answered in order. A DlgCliente gets the head of the queue, and the
        ' name is dequeued only once that dialog closes with a result, so two searches use the two
        ' names in turn.
        Dim nombres As New Queue(Of String)(If(clientes, {}).Select(Function(c) c.ApeyNom))
        ' Forms already open before the action are never answered. This leaves the form under
        ' test, and any report left open, alone.
        Dim previos = Application.OpenForms.Cast(Of Form).ToList
        Dim atender1 = Sub(f As Form)
                           ' The message text is read by reflection from a non-public msgbox_text
                           ' field when the form's type has one. Other forms log an empty message
                           ' after their caption.
                           Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                           vistos.Add(f.Text & ": " & If(msg IsNot Nothing, CStr(msg.GetValue(f)), ""))
                           ' Past 40 answered forms the loop is treated as runaway, for example a
                           ' dialog that keeps reopening. The form is then cancelled and closed
                           ' instead of answered.
                           If vistos.Count > 40 Then f.DialogResult = DialogResult.Cancel : f.Close() : Return
                           If manejar IsNot Nothing AndAlso manejar(f) Then
                               ' A manejar that returns True has answered the form itself. If the
                               ' form still has DialogResult None, it leaves hechos so a later
                               ' tick offers it again.
                               If f.DialogResult = DialogResult.None Then hechos.Remove(f)
                               Return
                           End If
                           If TypeOf f Is modFunciones.FrmIngresar Then CType(f, modFunciones.FrmIngresar).txtValor.Text = texto
                           If TypeOf f Is modEntidad.DlgCliente Then CType(f, modEntidad.DlgCliente).txtBuscar.Text = nombres.Peek
                           ' btnAceptar is looked up as a property, public or not, and clicking it
                           ' runs the form's own accept logic. A form without it is closed with
                           ' respuesta, which is Yes by default, so confirmation questions are
                           ' accepted.
                           Dim b = TryCast(f.GetType.GetProperty("btnAceptar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)?.GetValue(f), Button)
                           If b IsNot Nothing Then b.PerformClick() Else f.DialogResult = respuesta : f.Close()
                           ' A form still open with DialogResult None, for example because its
                           ' input was refused, is released so a later tick answers it again. A
                           ' DlgCliente that did close has used its name, which is then dequeued.
                           If f.DialogResult = DialogResult.None Then hechos.Remove(f) Else If TypeOf f Is modEntidad.DlgCliente Then nombres.Dequeue()
                       End Sub
        ' Each form is answered from its own message loop (not inside Tick), so the dialogs it opens get answered too.
        Dim t As New Timer With {.Interval = 50}
        ' Every 50 ms, each new visible modal form is queued. A Windows Forms Timer raises Tick
        ' from the UI thread's message loop, which a modal dialog's own loop keeps pumping.
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form).ToList
                                   If previos.Contains(f) OrElse hechos.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                                   hechos.Add(f)
                                   ' BeginInvoke posts the answer, so it runs after Tick returns,
                                   ' inside the modal loop of that form. A nested dialog opened by
                                   ' the answer is then found by a later tick.
                                   f.BeginInvoke(New Action(Sub()
                                                                Try
                                                                    atender1(f)
                                                                Catch ex As Exception
                                                                    ' An exception is logged as an entry starting with
                                                                    ' "ERROR: " and the form is closed. The action can
                                                                    ' then return, and the test fails on its assertions
                                                                    ' instead of hanging.
                                                                    vistos.Add("ERROR: " & ex.ToString)
                                                                    f.Close()
                                                                End Try
                                                            End Sub))
                               Next
                           End Sub
        t.Start()
        ' The timer is stopped and disposed even if the action throws, so no answering leaks into
        ' the next test.
        Try
            accion()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return vistos
    End Function

    ''' <summary>The list of procedures with only that one shown and selected, as UbicarTramite leaves it.</summary>
    Private Function Abrir(t As tramite) As FrmAdmTramites
        Dim frm As New FrmAdmTramites()
        ' The form is shown before UbicarTramite, so its load has run and its grids are filled
        ' when it locates the procedure.
        frm.Show()
        frm.UbicarTramite(t)
        Return frm
    End Function

    Private Sub ElegirLinea(frm As FrmAdmTramites, presupuestoId As Integer)
        ' Makes the row whose procedure line links presupuestoId the current one by setting
        ' CurrentCell on column 1, so the later button clicks act on that line. If several rows
        ' match, the last one wins.
        For Each r As DataGridViewRow In frm.dgvTramiteLineas.Rows
            If CType(r.DataBoundItem, tramite_linea).presupuesto_id = presupuestoId Then frm.dgvTramiteLineas.CurrentCell = r.Cells(1)
        Next
    End Sub

    Private Function Lineas(t As tramite) As List(Of tramite_linea)
        ' The procedure's lines ordered by id, that is, in insertion order. Last is therefore the
        ' newest line, and Single fails if more than one exists.
        Return EntidadBase.FillList(Of tramite_linea)("SELECT * FROM tramite_linea WHERE tramite_id = @p0 ORDER BY id", conn, Nothing, t.id)
    End Function

    Private Function Leer(t As tramite) As tramite
        ' Reads a fresh copy by id, so assertions see what the form stored rather than the test's
        ' in-memory t.
        Dim r As New tramite
        r.FillBytramite(t.id, conn)
        Return r
    End Function

    <Fact>
    Public Sub Menu_con_cliente_crea_un_tramite_con_beneficiario_y_tipo()
        Dim cli = NuevoCliente(), ben = NuevoCliente(), nro = Codigo()
        Dim tipo = Nuevo(Of tipo_tramite)(Sub(x) x.descripcion = "TIPO " & Codigo()).descripcion
        ' Clearing the cached list of procedure types lets the form reload it with the type just
        ' inserted.
        ClsEnumerados.Instancia.lst_TipoTramite = Nothing
        Dim frm As FrmAdmTramites = Nothing
        ' clientes answers the client search that opening through Inicio raises, using cli's name.
        Atender(Sub() frm = CType(Inicio.Abrir("FrmAdmTramites"), FrmAdmTramites), clientes:={cli})
        frm.Show()
        Application.DoEvents()
        ' Adding opens FrmTramite, which manejar fills: number, type, then the beneficiary search.
        ' That search's DlgCliente opens from inside manejar and is answered by a later tick with
        ' ben's name, before Accept is clicked.
        Dim vistos = Atender(Sub() frm.btnAgregar.PerformClick(), clientes:={ben},
                             manejar:=Function(f)
                                          Dim ft = TryCast(f, FrmTramite)
                                          If ft Is Nothing Then Return False
                                          ft.txtNroTramite.Text = nro
                                          ft.cbxTipo.SelectedItem = tipo
                                          ft.btnBuscarBeneficiario.PerformClick()
                                          ft.btnAceptar.PerformClick()
                                          Return True
                                      End Function)
        ' The message shown after saving names the new procedure's number.
        Assert.Contains(vistos, Function(x) x.Contains("Trámite Nro: " & nro))
        Dim t = EntidadBase.FillOne(Of tramite)("SELECT * FROM tramite WHERE numero = @p0", conn, Nothing, nro)
        ' Client, beneficiary, user and branch are compared as one array, so a failure shows all
        ' four values together.
        Assert.Equal({cli.id, ben.id, 1, 1}, {t.cliente_id, t.cliente_beneficiario_id, t.usuario_id, t.sucursal_id})
        Assert.Equal(tipo, t.tipo_tramite)
        Assert.Contains(frm.dgvTramites.Rows.Cast(Of DataGridViewRow), Function(r) CType(r.DataBoundItem, tramite).id = t.id)
        ' Opening through Inicio writes a log_acceso row for the form. The count covers every run,
        ' so this only checks that at least one such row exists.
        Assert.True(CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM log_acceso WHERE formulario = 'FrmAdmTramites'", conn, Nothing)) > 0)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Nro_de_siniestro_repetido_para_el_cliente_no_se_guarda()
        Dim cli = NuevoCliente(), ben = NuevoCliente()
        ' previo already holds, for the same client, the number the form is about to be given.
        Dim previo = NuevoTramite(cli, ben)
        Dim frm As New FrmTramite(cli)
        frm.Show()
        frm.txtNroTramite.Text = previo.numero
        ' The beneficiary is chosen before Accept, so the repeated number is the only thing left
        ' for the form to refuse.
        Atender(Sub() frm.btnBuscarBeneficiario.PerformClick(), clientes:={ben})
        Dim vistos = Atender(Sub() frm.btnAceptar.PerformClick())
        Assert.Contains(vistos, Function(x) x.Contains("ya tiene un Nro de Siniestro"))
        ' Still exactly one procedure has that number: the form showed the message and inserted
        ' nothing.
        Assert.Equal(1, CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM tramite WHERE numero = @p0", conn, Nothing, previo.numero)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Modificar_muestra_uno_guarda_el_cambio_con_log_y_conserva_el_tipo()
        Dim t = NuevoTramite(NuevoCliente(), NuevoCliente())
        Dim tipo = Nuevo(Of tipo_tramite)(Sub(x) x.descripcion = "ZZ " & Codigo()).descripcion
        ' The cache is cleared so FrmTramite's type combo holds the new type, which must survive
        ' the edit.
        ClsEnumerados.Instancia.lst_TipoTramite = Nothing
        t.tipo_tramite = tipo
        t.Update(conn, Nothing)
        Dim frm = Abrir(t)
        ' UbicarTramite leaves only this procedure in the grid.
        Assert.Equal(1, frm.dgvTramites.Rows.Count)
        ' Only the observations are changed; the assertions below check that the type set
        ' beforehand is still stored.
        Atender(Sub() frm.btnModificarTramite.PerformClick(), manejar:=Function(f)
                                                                         If Not TypeOf f Is FrmTramite Then Return False
                                                                         CType(f, FrmTramite).txtObservaciones.Text = "Cambio de taller"
                                                                         CType(f, FrmTramite).btnAceptar.PerformClick()
                                                                         Return True
                                                                     End Function)
        Assert.Equal("Cambio de taller", Leer(t).observaciones)
        Assert.Equal(tipo, Leer(t).tipo_tramite)
        ' The newest log row of table tramite. Its text records the changed field as
        ' "Observaciones: ->Cambio de taller", and its extra "id" holds the procedure id.
        Dim lg = EntidadBase.FillOne(Of log)("SELECT * FROM log WHERE tabla = 'tramite' ORDER BY id DESC", conn, Nothing)
        Assert.Contains("Observaciones: ->Cambio de taller", lg.log)
        Assert.Equal(CStr(t.id), lg.getAdicional("id"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Buscar_por_estado_y_opcion_filtra_los_del_cliente()
        Dim cli = NuevoCliente(), ben = NuevoCliente()
        ' Two procedures of the same client: one open with a linked quote, and one cancelled.
        Dim abierto = NuevoTramite(cli, ben), cancelado = NuevoTramite(cli, ben, "CANCELADO")
        Vincular(abierto, cli, 100)
        Dim frm As New FrmAdmTramites(cli, False)
        frm.Show()
        Application.DoEvents()
        ' The form is built for cli, and this first search finds both of that client's procedures.
        frm.btnBuscar.PerformClick()
        Assert.Equal(2, frm.dgvTramites.Rows.Count)
        ' LinkClicked is raised by calling the protected OnLinkClicked through reflection, as a
        ' click would. The first click leaves only the cancelled procedure.
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.lklCancelado, {New LinkLabelLinkClickedEventArgs(frm.lklCancelado.Links(0))})
        Assert.Equal(cancelado.id, CType(frm.dgvTramites.Rows.Cast(Of DataGridViewRow).Single.DataBoundItem, tramite).id)
        ' The same link clicked a second time, then the "SIN FACTURAR" option and a new search,
        ' leave only the open procedure.
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.lklCancelado, {New LinkLabelLinkClickedEventArgs(frm.lklCancelado.Links(0))})
        frm.cbxOpcionesFiltros.SelectedItem = "SIN FACTURAR"
        frm.btnBuscar.PerformClick()
        Assert.Equal(abierto.id, CType(frm.dgvTramites.Rows.Cast(Of DataGridViewRow).Single.DataBoundItem, tramite).id)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Anular_quita_los_presupuestos_y_deja_el_motivo()
        Dim cli = NuevoCliente()
        Dim t = NuevoTramite(cli, NuevoCliente())
        Dim p = Vincular(t, cli, 500)
        Dim frm = Abrir(t)
        ' The reason typed in FrmIngresar is stored as a procedure line, and any confirmation
        ' question is answered Yes.
        Dim vistos = Atender(Sub() frm.btnAnular.PerformClick(), texto:="Desiste el asegurado")
        Assert.Contains(vistos, Function(x) x.Contains("anulado correctamente"))
        Assert.True(Leer(t).v_anulado)
        Dim ls = Lineas(t)
        ' After annulling, every line has presupuesto_id 0, one line records which quote was
        ' removed, and the quote's characteristics are deleted.
        Assert.All(ls, Sub(l) Assert.Equal(0, l.presupuesto_id))
        Assert.Contains(ls, Function(l) l.observacion.Contains("Se Quitó el Presupuesto " & p.nro_presupuesto))
        Assert.Contains(ls, Function(l) l.observacion = "Desiste el asegurado")
        Assert.Equal(0, CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM presupuesto_caracteristica WHERE presupuesto_id = @p0", conn, Nothing, p.id)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Cancelar_deja_el_motivo_y_el_estado()
        Dim t = NuevoTramite(NuevoCliente(), NuevoCliente())
        Dim frm = Abrir(t)
        ' The reason becomes the procedure's only line, and estado becomes "CANCELADO".
        Atender(Sub() frm.btnCancelar.PerformClick(), texto:="Pagó otra aseguradora")
        Assert.Equal("CANCELADO", Leer(t).estado)
        Assert.Equal("Pagó otra aseguradora", Lineas(t).Single.observacion)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Rotulo_y_novedad()
        Dim ben = NuevoCliente()
        Dim t = NuevoTramite(NuevoCliente(), ben)
        Dim frm = Abrir(t)
        ' Printing the label asks for an observation, and the report it opens stays open. Last
        ' picks that report among the open report forms.
        Atender(Sub() frm.btnImprimirRotulo.PerformClick(), texto:="Retira Sucursal Centro")
        Dim rpt = Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).Last
        ' The first row of the report's DataTable holds the beneficiary's name, the procedure
        ' number and the typed observation.
        Dim fila = CType(rpt.ReportViewer1.Report.DataSource, DataTable).Rows(0)
        Assert.Equal({ben.ApeyNom, t.numero, "Retira Sucursal Centro"}, {fila("Destinatario"), fila("Tramite"), fila("Observacion")})
        rpt.Close()
        ' A news entry is stored as the procedure's only line, stamped with session user 1.
        Atender(Sub() frm.btnAgregarNovedad.PerformClick(), texto:="Llamó el asegurado")
        Assert.Equal("Llamó el asegurado", Lineas(t).Single.observacion)
        Assert.Equal(1, Lineas(t).Single.usuario_id)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Nuevo_presupuesto_del_cliente_queda_vinculado_pendiente()
        Dim cli = NuevoCliente()
        Dim t = NuevoTramite(cli, NuevoCliente())
        Dim frm = Abrir(t)
        ' The reason typed in FrmIngresar becomes the quote characteristic's observacion_inicio.
        ' The quote form itself is filled by manejar with one line of 300.
        Atender(Sub() frm.btnNuevoPresupuestoCliente.PerformClick(), texto:="Pedido por el perito",
                manejar:=Function(f)
                             Dim fe = TryCast(f, modVentas.FrmFacturaExistencia)
                             If fe Is Nothing Then Return False
                             fe.btnAgregarLinea.PerformClick()
                             ' The new line is edited through the grid's BindingSource item, the
                             ' same object the form saves.
                             With CType(CType(fe.dgvLineas.DataSource, BindingSource)(0), presupuesto_linea)
                                 .descripcion = "Paragolpes" : .precio = 300
                             End With
                             fe.btnAceptar.PerformClick()
                             Return True
                         End Function)
        Dim l = Lineas(t).Single
        Assert.Equal(cli.id, l.Presupuesto.entidad_id)
        Assert.Equal(300D, l.Presupuesto.vPrecioTotal)
        Assert.Contains("Nro. de Trámite: " & t.numero, l.Presupuesto.observaciones)
        Dim pc = l.Presupuesto.lst_PresupuestoCaracteristica.Single
        ' The characteristic's tipo, its start observation and its open end are compared together.
        Assert.Equal({"PRESUPUESTO.TRAMITE", "Pedido por el perito", presupuesto_caracteristica.FIN_ABIERTA}, {pc.Caracteristica.tipo, pc.observacion_inicio, pc.fin})
        frm.Close()
    End Sub

    <Fact>
    Public Sub Buscar_presupuesto_existente_y_modificarlo_vinculado()
        Dim cli = NuevoCliente()
        Dim t = NuevoTramite(cli, NuevoCliente())
        ' A quote of the client that no procedure links yet. Searching quotes and answering the
        ' chooser with its accept button or Yes links it.
        Dim p As New presupuesto With {.entidad_id = cli.id, .nro_presupuesto = Codigo()}
        p.Insert(conn, Nothing)
        Call New presupuesto_linea With {.presupuesto_id = p.id, .cantidad = 1, .precio = 50}.Insert(conn, Nothing)
        Dim frm = Abrir(t)
        Atender(Sub() frm.btnBuscarPresupuestos.PerformClick())
        Assert.Equal(p.id, Lineas(t).Single.presupuesto_id)
        ' Searching again refreshes the grid so the new link can be chosen.
        frm.btnBuscar.PerformClick()
        ElegirLinea(frm, p.id)
        Atender(Sub() frm.btnModificarPresupuesto.PerformClick(),
                manejar:=Function(f)
                             Dim fe = TryCast(f, modVentas.FrmFacturaExistencia)
                             If fe Is Nothing Then Return False
                             ' Quantity goes from 1 to 3 at a price of 50, giving the total of 150
                             ' checked below.
                             CType(CType(fe.dgvLineas.DataSource, BindingSource)(0), presupuesto_linea).cantidad = 3
                             fe.btnAceptar.PerformClick()
                             Return True
                         End Function)
        Assert.Equal(150D, presupuesto.FillById(p.id, conn).vPrecioTotal)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Confirmar_crea_el_presupuesto_del_beneficiario_con_el_reconocimiento_del_seguro()
        Dim cli = NuevoCliente(), ben = NuevoCliente()
        Dim saldo = Nuevo(Of promocion_linea)(Sub(x) x.descripcion = "Saldo franquicia")
        Dim recon = Nuevo(Of promocion_linea)(Sub(x) x.descripcion = "Reconocimiento seguro")
        For Each par In {New With {.n = "IDENTIFICADOR_PROMOCION_DTO_SALDO_A_ASEGURADO", .v = saldo.id}, New With {.n = "IDENTIFICADOR_PROMOCION_DTO_RECONOCIMIENTO_SEGURO", .v = recon.id}}
            parametro.GetValor(par.n, 0, "")
            ' Each promotion parameter is set to the id of one of the lines just made, written as
            ' text into the parametro row of that name.
            EntidadBase.Ejecutar("UPDATE parametro SET valor = @p0 WHERE nombre = @p1", conn, Nothing, CStr(par.v), par.n)
        Next
        ' The cached promotion lines are cleared so the form sees both new ones.
        ClsEnumerados.Instancia.lstPromocionLinea = Nothing
        Dim t = NuevoTramite(cli, ben)
        Dim p = Vincular(t, cli, 1000)
        ' The client quote now has the 1000 line plus a discount line of 200 tied to the "saldo"
        ' promotion.
        Call New presupuesto_linea With {.presupuesto_id = p.id, .cantidad = 1, .descuento = 200, .promocion_linea_id = saldo.id}.Insert(conn, Nothing)
        Dim frm = Abrir(t)
        ElegirLinea(frm, p.id)
        ' Confirming asks whether to open the beneficiary's quote, which is answered Yes;
        ' "Conforme" is typed as the observation.
        Dim vistos = Atender(Sub() frm.btnConfirmarPresupuestoCliente.PerformClick(), texto:="Conforme")
        Assert.Contains(vistos, Function(x) x.Contains("Desea abrir el Presupuesto del Beneficiario"))
        Dim nueva = Lineas(t).Last
        Dim pb = presupuesto.FillById(nueva.presupuesto_id, conn)
        Assert.Equal(ben.id, pb.entidad_id)
        ' The beneficiary's quote copies the 1000 line and adds a line of price 0 for the
        ' recognition promotion. Its discount, 800, equals 1000 − 200: the quote amount less the
        ' client's discount line.
        Assert.Equal({1000D, 0D}, pb.lstPresupuestoLinea.Select(Function(x) x.precio))
        Assert.Equal(recon.id, pb.lstPresupuestoLinea(1).promocion_linea_id)
        Assert.Equal(800D, pb.lstPresupuestoLinea(1).descuento)
        Assert.Equal("Conforme", nueva.observacion)
        Assert.True(presupuesto.FillById(p.id, conn).v_TramiteClienteConfirmado)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Pestania_de_imagenes_guarda_y_muestra_las_del_tramite()
        If caracteristica.getCaracteristica("TRAMITE", "FOTO SINIESTRO") Is Nothing Then caracteristica.getCaracteristica("TRAMITE", "FOTO SINIESTRO", True)
        Dim t = NuevoTramite(NuevoCliente(), NuevoCliente())
        Dim frm = Abrir(t)
        Assert.True(frm.tcpDetalleTramite.TabPages.ContainsKey("tbpImagenes"))
        ' The images admin form is held in the private field frmImgAdm and is read through
        ' reflection.
        Dim adm = CType(frm.GetType.GetField("frmImgAdm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), modImagenes.FrmImagenesTramiteAdm)
        Dim archivo = IO.Path.GetTempFileName
        ' A 4×4 PNG written to a temp file gives the admin a readable image to add.
        Using bmp As New Bitmap(4, 4) : bmp.Save(archivo, Imaging.ImageFormat.Png) : End Using
        adm.AgregarArchivos({archivo})
        ' The stored photo carries the procedure id as its "tramite_id" extra.
        Assert.Equal(CStr(t.id), adm.lstFoto.Single.getAdicional("tramite_id"))
        Assert.Equal(1, adm.flpImagenes.Controls.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub OT_desde_el_presupuesto_del_beneficiario_confirmado_el_del_cliente()
        Dim cli = NuevoCliente(), ben = NuevoCliente()
        Dim t = NuevoTramite(cli, ben)
        Dim pc = Vincular(t, cli, 1000)
        ' Gives the client quote's characteristic a fixed end time. The test name reads this as
        ' the client's quote being confirmed; pc.id is the quote id.
        EntidadBase.Ejecutar("UPDATE presupuesto_caracteristica SET fin = '2020-01-01 00:00:00' WHERE presupuesto_id = @p0", conn, Nothing, pc.id)
        ' A second quote, belonging to the beneficiary, is linked to the same procedure; its work
        ' line follows.
        Dim pb = Vincular(t, ben, 0)
        Dim tp As New trabajo_precio With {.nro_trabajo = Codigo(), .descripcion = "Alineación", .precio_vta = 400}
        tp.Insert(conn, Nothing)
        Call New presupuesto_linea With {.presupuesto_id = pb.id, .cantidad = 1, .precio = 400, .trabajo_precio_id = tp.id, .descripcion = "Alineación"}.Insert(conn, Nothing)
        Dim frm = Abrir(t)
        ElegirLinea(frm, pb.id)
        ' Loading the work order from the beneficiary's quote creates an orden for ben in branch 1
        ' and gives the quote an order number.
        Atender(Sub() frm.btnCargarOTBeneficiario.PerformClick())
        Dim ord = EntidadBase.FillOne(Of orden)("SELECT * FROM orden WHERE cliente_id = @p0", conn, Nothing, ben.id)
        Assert.Equal(1, ord.sucursal_id)
        Assert.NotEqual("", presupuesto.FillById(pb.id, conn).vOrdenesTrabajoNro)
        frm.Close()
        ' Report forms left open by the work order are closed, so a later test that takes the last
        ' open report does not pick one of these.
        For Each r In Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).ToList
            r.Close()
        Next
    End Sub

End Class
