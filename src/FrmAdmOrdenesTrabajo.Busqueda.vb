' Lists, filters and acts on work orders in the form's grid. btnBuscar_Click loads orders into
' Cls.lst_Orden using the first entity filter that has an id, or else the checked states. It then
' drops voided orders unless asked not to, sorts the rest and binds them to dgvOTrabajo. Each
' selection change copies the bound row into Cls.Orden, and every other handler (dialogs, context
' menu, modify, undo state) reads Cls.Orden, so the grid selection must be synced before they run.
' Actions that save data rerun the search and raise RefreshNeeded so that other views reload.
Imports modEntities
Imports modPermisos
Imports modFunciones
Imports System.ComponentModel

Partial Public Class FrmAdmOrdenesTrabajo
    Inherits Form

    Protected Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click

        ' Keeps the current order id before the grid is rebound so UbicarOrden can reselect that
        ' same order afterwards.
        Dim ordNro As Integer = Cls.Orden.id

        Dim fechaDesdeHora = FuncUtiles.FechaHoraDesdeInicio(dtpDesde.Value)
        Dim fechaHoraHasta = FuncUtiles.FechaHoraHastaFin(dtpHasta.Value)

        ' Defaults to False, so the creation date is used unless the combo's selected value is
        ' exactly "compromiso"; an empty selection also means creation date.
        Dim esPorFechaCompromiso As Boolean

        If cbxFechaCreacionOCompromiso.SelectedValue IsNot Nothing Then
            If cbxFechaCreacionOCompromiso.SelectedValue = "compromiso" Then esPorFechaCompromiso = True
        End If

        ' Only the first filter with an id above zero is applied, in the order client, vehicle,
        ' equipment, client branch; for example, with both a client and a vehicle set, only that
        ' client's orders are loaded. Every branch passes the same date range, branch combo value
        ' and date-type flag.
        If Cls.Cliente.id > 0 Then
            Cls.CargarOrdenesCliente(fechaDesdeHora, fechaHoraHasta, Cls.Cliente, cbxSucursal.SelectedValue, esPorFechaCompromiso)
        ElseIf Cls.Vehiculo.id > 0 Then
            Cls.CargarOrdenesVehiculo(fechaDesdeHora, fechaHoraHasta, Cls.Vehiculo, cbxSucursal.SelectedValue, esPorFechaCompromiso)
        ElseIf Cls.Equipo.id > 0 Then
            Cls.CargarOrdenesEquipo(fechaDesdeHora, fechaHoraHasta, Cls.Equipo, cbxSucursal.SelectedValue, esPorFechaCompromiso)
        ElseIf Cls.ClienteSucursal.id > 0 Then
            Cls.CargarOrdenesClienteSucursal(fechaDesdeHora, fechaHoraHasta, Cls.ClienteSucursal, cbxSucursal.SelectedValue, esPorFechaCompromiso)
        Else
            ' Builds a comma-separated list of the quoted Tag of each checked state item; checking
            ' INGRESADA and EN CURSO yields 'INGRESADA','EN CURSO', and checking none yields an
            ' empty string.
            Dim estadosPara = String.Join(",", btnEstados.DropDownItems.Cast(Of ToolStripMenuItem).Where(Function(i) i.Checked).Select(Function(i) "'" & CStr(i.Tag) & "'").ToList)
            ' The two trailing flags are always opposite, so exactly one date criterion is
            ' selected.
            Cls.CargarOrdenesEnEstados(estadosPara, fechaDesdeHora, fechaHoraHasta, cbxSucursal.SelectedValue, Not esPorFechaCompromiso, esPorFechaCompromiso)
        End If

        If chkVerOrdenAnulados.Checked = False Then
            ' Replaces the shared list itself, so any later reader of Cls.lst_Orden also sees only
            ' non-voided orders.
            Cls.lst_Orden = Cls.lst_Orden.FindAll(Function(x) x.anulado = False)
        End If

        ' Each order is paired with a rank of 1 for EN CURSO and 2 otherwise, then sorted by rank,
        ' fecha_hora and nro_orden. For example, an EN CURSO order from today lists before an
        ' INGRESADA order from last week.
        dgvOTrabajo.DataSource = New SortList(Of orden)(Cls.lst_Orden.Select(Function(x) New ap(Of orden, Integer)(x, If(x.v_Estado = "EN CURSO", 1, 2))).OrderBy(Function(c) c.orden).ThenBy(Function(c) c.x.fecha_hora).ThenBy(Function(c) c.x.nro_orden).Select(Function(c) c.x).ToList)

        ' Called directly so Cls.Orden, the lines grid and the button states match the newly bound
        ' grid before UbicarOrden repositions the selection.
        dgvOTrabajo_SelectionChanged(Nothing, Nothing)
        UbicarOrden(ordNro)
    End Sub

    Private Sub dgvOTrabajo_SelectionChanged(sender As Object, e As EventArgs) Handles dgvOTrabajo.SelectionChanged

        If dgvOTrabajo.CurrentRow IsNot Nothing Then
            ' Cls.Orden takes the row's bound orden object, or Nothing when no row is current; the
            ' lines source and the dialog below are derived from it, so it must be set first.
            Cls.Orden = dgvOTrabajo.CurrentRow.DataBoundItem
        Else
            Cls.Orden = Nothing
        End If

        dgvOTrabLinea.DataSource = Cls.getSourceLineasOrden()

        HabilitarOpcionesOrden()

        ' The communication window is refreshed only while it is open, so browsing rows keeps it
        ' showing the selected order's history.
        If frmDialogos IsNot Nothing AndAlso frmDialogos.Visible Then
            frmDialogos.CargarComunicacion(Cls.getHistoriaOrden(Cls.Orden))
            frmDialogos.gbxComunicacion.Text = "Orden Nro: " & Cls.Orden.nro_orden
        End If

        btnVerFotos.Enabled = Not dgvOTrabajo.CurrentRow Is Nothing

        btnOrdDialogos.Enabled = Not dgvOTrabajo.CurrentRow Is Nothing
    End Sub

    ''' <summary>
    ''' Turns on every context-menu item; cmsOTrabajo_Opening applies the per-item rules when the
    ''' menu actually opens.
    ''' </summary>
    Private Sub HabilitarOpcionesOrden()
        For Each item As ToolStripItem In cmsOTrabajo.Items
            item.Enabled = True
        Next
    End Sub

    ''' <summary>
    ''' Enter in either date picker runs the same search as the button.
    ''' </summary>
    Private Sub dtpOTrabajo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpHasta.KeyPress, dtpDesde.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            btnBuscar_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnOTNueva_Click(sender As Object, e As EventArgs) Handles btnOTNueva.Click
        ' usaEquipo decides between equipment orders and vehicle orders. When a client is
        ' selected, the new order dialog is opened for that client.
        If usaEquipo Then
            If Cls.Cliente.id > 0 Then
                Dim frm = ClsPermisos.loadForm(New FrmOrdenEquipo(Cls.Cliente, True), True)
                If frm.ShowDialog() = DialogResult.OK Then
                    RaiseEvent RefreshNeeded(modEntities.ClsEnumerados.MotivoRefresh.NuevaOrden)
                    btnBuscar_Click(Nothing, Nothing)
                End If
            Else
                Dim frm = ClsPermisos.loadForm(New FrmOrdenEquipo, True)
                If frm.ShowDialog() = DialogResult.OK Then
                    RaiseEvent RefreshNeeded(modEntities.ClsEnumerados.MotivoRefresh.NuevaOrden)
                    btnBuscar_Click(Nothing, Nothing)
                End If
            End If

        Else
            If Cls.Cliente.id > 0 Then
                If Cls.Cliente.lstClienteVehiculo.Count > 0 Then
                    ' The vehicle picker's Tag holds the chosen vehicle and is passed to the order
                    ' form, which opens only if the picker returns OK.
                    Dim frmVehNue As New FrmVehiculo(False, True, Cls.Cliente)

                    If frmVehNue.ShowDialog = DialogResult.OK Then
                        Dim frm = ClsPermisos.loadForm(New FrmOrdenVehiculo(Cls.Cliente, frmVehNue.Tag), True)
                        If frm.ShowDialog = DialogResult.OK Then
                            RaiseEvent RefreshNeeded(modEntities.ClsEnumerados.MotivoRefresh.NuevaOrden)
                            btnBuscar_Click(Nothing, Nothing)
                        End If
                    End If
                Else
                    MessageBox.Show("El cliente no tiene vehículos.")
                End If
            Else
                Dim frm = ClsPermisos.loadForm(New FrmOrdenVehiculo, True)
                If frm.ShowDialog() = DialogResult.OK Then
                    RaiseEvent RefreshNeeded(modEntities.ClsEnumerados.MotivoRefresh.NuevaOrden)
                    btnBuscar_Click(Nothing, Nothing)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts as a toggle: it opens a new window when none exists or the last one is hidden, and
    ''' otherwise closes it.
    ''' </summary>
    Private Sub btnOrdDialogos_Click(sender As Object, e As EventArgs) Handles btnOrdDialogos.Click
        If Not Cls.Orden Is Nothing AndAlso Cls.Orden.id > 0 Then
            If frmDialogos Is Nothing OrElse frmDialogos.Visible = False Then
                frmDialogos = New modComunicacion.FrmDialogos(Cls.getHistoriaOrden(Cls.Orden), True, False)
                AddHandler frmDialogos.FormClosing, AddressOf frmDialogos_FormClosing

                Dim lblr As New Label
                ' A temporary label receives the styled ForeColor so that colour can be passed as
                ' the fourth dialog colour argument.
                modEstilos.ClsEstilo.AplicarPropiedad(lblr, "ForeColor", "colorResaltado")

                frmDialogos.SetearColoresDialogos(,,, lblr.ForeColor)

                Dim strClienteAUsar As String = "Cliente:"
                frmDialogos.lblContacto.Text = strClienteAUsar

                ' The second caption depends on whether Cls.Vehiculo has an id; every other case
                ' is labelled as equipment.
                If Not Cls.Vehiculo Is Nothing AndAlso Cls.Vehiculo.id > 0 Then
                    frmDialogos.lblIniciadaPor.Text = "Vehículo:"
                Else
                    frmDialogos.lblIniciadaPor.Text = "Equipo:"
                End If

                frmDialogos.gbxComunicacion.Text = "Orden Nro: " & Cls.Orden.nro_orden

                frmDialogos.Text = "Detalle de Orden de Trabajo"
                frmDialogos.Show()
                ttp.SetToolTip(btnOrdDialogos, "Cerrar Detalle de la Orden")
            Else
                frmDialogos.Close()
                ' The reference and tooltip are cleared only if the window really hid; if closing
                ' was cancelled, both stay as they were.
                If frmDialogos.Visible = False Then
                    frmDialogos = Nothing
                    ttp.SetToolTip(btnOrdDialogos, "Ver Detalle de la Orden")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the user closing the window directly. The reference is kept, but its Visible is then
    ''' False, so the next click creates a fresh window.
    ''' </summary>
    Private Sub frmDialogos_FormClosing(sender As Object, e As FormClosingEventArgs)
        ttp.SetToolTip(btnOrdDialogos, "Ver Detalle de la Orden")
    End Sub

    Private Sub cmsOTrabajo_Opening(sender As Object, e As CancelEventArgs) Handles cmsOTrabajo.Opening
        ' Without a current row there is no order to evaluate, so the menu is suppressed.
        If dgvOTrabajo.CurrentRow Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        ' Reloads the order before evaluating the rules, so they reflect its stored state rather
        ' than the grid's copy.
        Cls.Orden.Refresh()
        With Cls.Orden

            ' An order from another branch cancels the menu, but the property settings below still
            ' run.
            If .sucursal_id <> ClsVariablesSesion.Instancia.Sucursal.id Then
                e.Cancel = True
            End If

            btnSuperusuario.Visible = ClsVariablesSesion.Instancia.Usuario.superusuario

            btnIniciarServicio.Enabled = Not .anulado AndAlso
                                         .v_Estado = "INGRESADA" AndAlso
                                         ClsVariablesSesion.Instancia.Usuario.vTienePermiso(btnIniciarServicio.Tag)

            ' Assigning a mechanic needs a single selection in EN CURSO or SUPERVISADA and at
            ' least one non-voided work line with usuario_id 0.
            btnIndicarMecanico.Enabled = Not .anulado AndAlso
                                         dgvOTrabajo.SelectedRows.Count = 1 AndAlso
                                         {"EN CURSO", "SUPERVISADA"}.Contains(.v_Estado) _
                                         AndAlso .lst_OrdenTrabajo.Exists(Function(x) x.usuario_id = 0 And Not x.vAnulado) _
                                         AndAlso ClsVariablesSesion.Instancia.Usuario.vTienePermiso(btnIndicarMecanico.Tag)

            btnModificar.Enabled = Not .anulado AndAlso
                                   dgvOTrabajo.SelectedRows.Count = 1 AndAlso
                                   (.v_Estado = "INGRESADA" Or
                                   .v_Estado = "EN CURSO")

            ' Undo is allowed for any state after INGRESADA when the order has no invoice lines,
            ' or when at least one invoice line's invoice is neither voided nor credited. For
            ' example, a single line whose invoice has a credit note disables it.
            btnDeshacerEstado.Enabled = Not .anulado AndAlso
                                  dgvOTrabajo.SelectedRows.Count = 1 AndAlso
                                  .v_Estado <> "INGRESADA" _
                                  AndAlso (If(.lst_FacturaLinea.Count <> 0, .lst_FacturaLinea.Exists(Function(x) x.Factura.anulado = False AndAlso x.Factura.v_isHaveNotaCredito = False), True))

            btnAnular.Enabled = Not .anulado AndAlso
                                {"INGRESADA", "EN CURSO", "FINALIZADA", "SUPERVISADA"}.Contains(.v_Estado) AndAlso .sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id

            ' Finishing requires no open "ADVERTENCIA ORDEN" characteristic (usuario_fin_id 0), no
            ' unassigned non-promotion work line and no product line whose product, stock and
            ' deposit ids are all zero.
            btnFinalizarServicio.Enabled = Not .anulado AndAlso
                                           .v_Estado = "EN CURSO" _
                                           AndAlso Not Cls.Orden.lst_OrdenCaracteristica.Exists(Function(x) x.Caracteristica.tipo = "ADVERTENCIA ORDEN" And x.usuario_fin_id = 0) _
                                           AndAlso Not Cls.Orden.lst_OrdenTrabajo.Exists(Function(x) x.promocion_linea_cliente_id = 0 And x.usuario_id = 0 And Not x.vAnulado) _
                                           AndAlso Not .lst_OrdenProducto_stk.Exists(Function(x) x.producto_id = 0 And x.producto_stk_id = 0 And x.deposito_id = 0 And Not x.vAnulado)

            btnSupervisarServicio.Enabled = Not .anulado AndAlso
                                            .v_Estado = "FINALIZADA"

            btnOrdServicioAgil.Enabled = Not .anulado AndAlso
                                         {"INGRESADA", "EN CURSO"}.Contains(Cls.Orden.v_Estado)

            Dim msg As String = ""
            ' sePuedeFacturar also fills msg, which becomes the tooltip explaining why invoicing
            ' is or is not available.
            Dim seP = Cls.sePuedeFacturar(Cls.Orden, msg, 0)

            btnOpcionesFactura.Enabled = seP
            btnOpcionesFactura.ToolTipText = msg

            btnOrdFacturaOtroCli_PruebaV.Visible = seP And ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "GENERAR_FACTURA_PRUEBA", False, "", "Creado dinamicamente, agregar descripcion")
            btnOrdFactura_PruebaV.Visible = seP And ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "GENERAR_FACTURA_PRUEBA", False, "", "Creado dinamicamente, agregar descripcion")

            Dim TieneVehiculo As Boolean = Cls.Orden.vehiculo_id > 0

            btnVueltaAuto.Enabled = TieneVehiculo AndAlso Cls.Orden.vVehiculoEstado.id > 0
            btnVueltaAuto.Visible = TieneVehiculo
            btnVerUbicacionDelVehiculo.Visible = TieneVehiculo

            Dim tieneEquipo As Boolean = Cls.Orden.equipo_id > 0

            btnEstadosEquipo.Visible = tieneEquipo

            btnGenerarPresupuesto.Enabled = Not .anulado AndAlso
                                                {"INGRESADA", "EN CURSO", "FINALIZADA", "SUPERVISADA", "ENTREGADA"}.Contains(Cls.Orden.v_Estado)

            ' Uses And rather than AndAlso here, so the SMS parameter is read on every opening
            ' before the other conditions are checked.
            btnEnviarMensajeSupervisado.Enabled = parametro.GetValor("USA_SMS_ORDEN_SUPERVISADA ", "NO", "Indica si utiliza el servicio de envios de sms. (Valors SI/NO") = "SI" And
                                                  Not .anulado AndAlso
                                                  {"SUPERVISADA"}.Contains(Cls.Orden.v_Estado) AndAlso
                                                  ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "REENVIAR_SMS_OT_SUPERVISADA", False, "", "Creado dinamicamente, agregar descripcion")

            ' Location can be shown only when both coordinates are non-zero.
            btnVerUbicacionDelVehiculo.Enabled = Not .vAdicLongitud = 0 And Not .vAdicLatitud = 0
        End With
    End Sub

    ''' <summary>
    ''' Serves all four invoicing buttons; a derived form must override it, and the base version
    ''' always throws.
    ''' </summary>
    Protected Overridable Sub btnOrdFactura_Click(sender As Object, e As EventArgs) Handles btnOrdFactura.Click, btnOrdFactura_PruebaV.Click, btnOrdFacturaOtroCli.Click, btnOrdFacturaOtroCli_PruebaV.Click
        Throw New NotImplementedException("Debe implementarse en el formulario heredado.")
    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        If dgvOTrabajo.SelectedRows.Count = 1 Then
            ' Repeats the branch and voided checks from the menu rules, because the button handler
            ' runs apart from them.
            If Cls.Orden.sucursal_id <> ClsVariablesSesion.Instancia.Sucursal.id Then
                MessageBox.Show("No se puede modificar una orden de otra sucursal.")
            ElseIf Cls.Orden.anulado Then
                MessageBox.Show("No se puede modificar una orden anulada.")
            Else
                Dim frm As Object
                If usaEquipo Then
                    ' The edit dialog receives the result of Cls.Orden.Clone rather than the
                    ' grid's object; the grid is reloaded only when the dialog returns OK.
                    frm = ClsPermisos.loadForm(New FrmOrdenEquipo(Cls.Orden.Clone, mostrarCostos), True)
                Else
                    frm = ClsPermisos.loadForm(New FrmOrdenVehiculo(Cls.Orden.Clone, mostrarCostos), True)
                End If

                If frm.ShowDialog() = DialogResult.OK Then
                    btnBuscar_Click(Nothing, Nothing)
                    RaiseEvent RefreshNeeded(modEntities.ClsEnumerados.MotivoRefresh.ModificarOrden)
                End If
            End If
        End If
    End Sub

    Private Sub btnDeshacerEstado_Click(sender As Object, e As EventArgs) Handles btnDeshacerEstado.Click
        If dgvOTrabajo.SelectedRows.Count = 1 Then
            Dim estadoAnt As String

            If Cls.Orden.sucursal_id <> ClsVariablesSesion.Instancia.Sucursal.id Then
                MessageBox.Show("No se puede modificar una orden de otra sucursal.")
            ElseIf Cls.Orden.anulado Then
                MessageBox.Show("No se puede modificar una orden anulada.")
            Else
                ' The target state is derived from the current one. If no history line carries it,
                ' the newest line by fechahora whose orden is not above the last line's orden
                ' supplies the state instead.
                estadoAnt = Cls.getEstadoVehiculoAnterior(Cls.Orden.v_Estado)

                If Not Cls.Orden.lst_OrdenLinea.Exists(Function(x) x.estado = estadoAnt) Then
                    Dim oLineaultimaEstadoAnt = Cls.Orden.vUltimaLinea
                    estadoAnt = Cls.Orden.lst_OrdenLinea.OrderByDescending(Function(x) x.fechahora).ToList.Find(Function(x) x.orden <= oLineaultimaEstadoAnt.orden).estado
                End If

                If MessageBox.Show("¿Está seguro de que desea colocar la orden Nro " & Cls.Orden.nro_orden & " en estado " & estadoAnt & "?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    Dim frmAutorizar = New FrmAutorizar(ClsVariablesSesion.Instancia, "DESHACER ESTADO ORDEN", "")

                    ' A user who already holds the permission skips the authorization dialog;
                    ' otherwise an authorizer must confirm it with OK.
                    If usuario_autorizado.EstaAutorizado("DESHACER ESTADO ORDEN", 0) OrElse frmAutorizar.ShowDialog = DialogResult.OK Then
                        Dim ok As Boolean = False

                        ' VolverEstadoAnterior runs inside a transaction that is committed on
                        ' success and rolled back on any exception.
                        Cls.IniciarTrn()

                        Try
                            Cls.VolverEstadoAnterior("")
                            Cls.gettrn.Commit()
                            ok = True

                        Catch ex As Exception
                            Cls.gettrn.Rollback()

                            MessageBox.Show(My.Resources.Resources.ERROR_GUARDAR & Chr(13) & Chr(10) & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try

                        ' Confirmation and refresh happen outside the Try, so an error while
                        ' refreshing is not mistaken for a save failure after the commit.
                        If ok Then
                            MessageBox.Show(My.Resources.Resources.EXITO_GUARDAR & Chr(13) & Chr(10) & "La orden se ha colocado en estado " & Cls.Orden.v_Estado & ".", "Éxito", MessageBoxButtons.OK)
                            btnBuscar_Click(Nothing, Nothing)
                            RaiseEvent RefreshNeeded(modEntities.ClsEnumerados.MotivoRefresh.ModificarOrden)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

End Class
