' Runs the work-order state changes started from the admin grid: cancelling, starting, supervising
' and finalizing orders, recording mechanics' work, and assigning or removing stock products on an
' order line, plus a few view and print actions. Most actions follow the same path: they load the
' selected rows into a list and into Cls.Orden, let Cls validate them, ask for confirmation,
' refresh each order and validate again, then run the change inside a Cls transaction that is
' committed or rolled back. After a successful save, btnBuscar_Click reloads the grid and
' RefreshNeeded tells listeners to reload. Cls.Orden, Cls.Orden_trabajo and Cls.Orden_producto_stk
' are shared state, set by the selection handlers and overwritten by the validation helpers, so
' which order Cls points at depends on the last call made.
Imports modEntidad
Imports modEntities
Imports modPermisos
Imports modComunicacion
Imports modEstilos
Imports modFunciones
Imports modVentas

Partial Public Class FrmAdmOrdenesTrabajo
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

#End Region

#Region "Servicio Agil"

    ''' <summary>
    ''' Works on exactly one selected row and reads the order from Cls.Orden. The checks run in this
    ''' order: same branch as the session, no stock products assigned, not already cancelled, a
    ''' confirmation that defaults to No, and then authorization.
    ''' </summary>
    Private Sub btnAnular_Click(sender As Object, e As EventArgs) Handles btnAnular.Click
        If dgvOTrabajo.SelectedRows.Count = 1 Then
            'Chequear que NO esté asginado a una sucursal(Tiene productos de stock) distinta a la seleccionando
            If Cls.Orden.sucursal_id <> ClsVariablesSesion.Instancia.Sucursal.id Then
                MessageBox.Show("No se puede anular una orden de otra sucursal.")
                Return
            End If

            ' A False result from ControlarStock is treated as the order still holding stock
            ' products, so the user must remove them before cancelling.
            If Not Cls.ControlarStock() Then
                MessageBox.Show("No se puede anular la orden porque tiene productos de stock asignados. Quite estos productos e intente nuevamente.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            If Cls.Orden.anulado Then
                MessageBox.Show("La orden ya ha sido anulada.")
                Return
            End If
            If MessageBox.Show("¿Está seguro de que desea anular la orden Nro " & Cls.Orden.nro_orden & "?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim Autorizar As FrmAutorizar = New FrmAutorizar(ClsVariablesSesion.Instancia, "ANULAR ORDEN", "")
                ' OrElse short-circuits, so the FrmAutorizar dialog only opens when the session
                ' user lacks the "ANULAR ORDEN" permission. The form is still created in both
                ' cases.
                If usuario_autorizado.EstaAutorizado("ANULAR ORDEN", 0) OrElse Autorizar.ShowDialog() = DialogResult.OK Then
                    If Cls.AnularOrden(True, "ORDEN.ANULADA", False) Then
                        MessageBox.Show("La orden se ha anulado correctamente.", "Éxito", MessageBoxButtons.OK)
                        ' Reloads the grid and notifies listeners only after AnularOrden reports
                        ' success. A False result shows no message here.
                        btnBuscar_Click(Nothing, Nothing)
                        RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.AnulaFinalizaOrden)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub btnIniciarServicio_Click(sender As Object, e As EventArgs) Handles btnIniciarServicio.Click
        If dgvOTrabajo.SelectedRows.Count > 0 Then
            Dim lstO As New List(Of orden)
            'Restaurar y controlar si se puede Iniciar
            If sePuedenIniciar(lstO) Then
                'Consultar
                If lstO.Any Then
                    ' For several orders the detail text lists only their numbers. For a single
                    ' order it also adds the vehicle, read from Cls.Orden, which sePuedenIniciar
                    ' left pointing at the selected order.
                    Dim msj As String
                    Dim txt As String = "Nros: " & String.Join(",", lstO.Select(Function(x) x.nro_orden))
                    If lstO.Count > 1 Then
                        msj = "¿Está seguro de que desea colocar las órdenes en estado EN CURSO?"
                    Else
                        msj = "¿Está seguro de que desea colocar la orden en estado EN CURSO?"
                        txt += vbNewLine & Cls.Orden.Vehiculo.vChapaMarcaModelo
                    End If

                    Dim frmConf As Form = New FrmConfirmar(msj, txt, MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, False, False)
                    ClsEstilo.AplicarEstilo(frmConf, ClsVariablesSesion.Instancia)
                    If frmConf.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                        ' Reloads each order before the second sePuedenIniciar check, so a change
                        ' saved elsewhere while the dialog was open can still block the start.
                        For Each x In lstO
                            x.Refresh()
                        Next
                        'Y procesar
                        If sePuedenIniciar(lstO) Then
                            Dim bolOK As Boolean = False
                            ' A single transaction covers every selected order, so either all of
                            ' them move to EN CURSO or, if any throws, all of them are rolled
                            ' back.
                            Cls.IniciarTrn()
                            Try
                                ' IniciarOrden acts on Cls.Orden, so each order is assigned to it
                                ' in turn. Distinct skips repeated references. After the loop,
                                ' Cls.Orden is the last order processed.
                                For Each x In lstO.Distinct : Cls.Orden = x : Cls.IniciarOrden() : Next
                                Cls.gettrn.Commit()
                                bolOK = True
                            Catch ex As Exception
                                ' Rolls back before showing the error. bolOK stays False, so the
                                ' grid is not reloaded and no refresh event is raised.
                                Cls.gettrn.Rollback()
                                MessageBox.Show(My.Resources.ERROR_GUARDAR & vbNewLine & ex.Message, My.Resources.ATENCION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End Try

                            If bolOK Then
                                MessageBox.Show(My.Resources.EXITO_GUARDAR, "Éxito")
                                btnBuscar_Click(Nothing, Nothing)
                                RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.AnulaFinalizaOrden)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts as a toggle on the current line. If the line has a product but no stock item or depot,
    ''' the product is assigned from stock. If it already has either one, the assigned stock is
    ''' removed and returned.
    ''' </summary>
    Private Sub btnAsignarStock_Click(sender As Object, e As EventArgs) Handles btnAsignarStock.Click
        If dgvOTrabLinea.CurrentRow IsNot Nothing Then
            If Cls.Orden_producto_stk.producto_id > 0 AndAlso Cls.Orden_producto_stk.producto_stk_id = 0 AndAlso Cls.Orden_producto_stk.deposito_id = 0 Then
                ' The colLstOP cell holds the line's list of orden_producto_stk entries, which
                ' both the assign and the remove paths pass on.
                Dim lst_OPS As List(Of orden_producto_stk) = dgvOTrabLinea.CurrentRow.Cells(colLstOP.Index).Value

                Cls.AsignarProductoStk(Cls.Orden_producto_stk, True, lst_OPS, Nothing, False)
                RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.AnulaFinalizaOrden)
                RefrescarOrdenes()
            ElseIf Cls.Orden_producto_stk.producto_id > 0 AndAlso (Cls.Orden_producto_stk.producto_stk_id > 0 Or Cls.Orden_producto_stk.deposito_id > 0) Then
                Dim lst_OPS As List(Of orden_producto_stk) = dgvOTrabLinea.CurrentRow.Cells(colLstOP.Index).Value
                Dim prod_stk As Boolean = Cls.Orden_producto_stk.Producto.es_producto_stk
                Dim msj As String = "¿Está seguro de que desea quitar los productos de stock? Serán devueltos a su depósito anterior."
                Dim cant As Decimal = Cls.Orden_producto_stk.cantidad

                ' Stock products ask for a quantity through getCantidad over the line's entries.
                ' Other products only get a Yes/No prompt that defaults to No, and they keep the
                ' line's full cantidad.
                If prod_stk Then
                    msj += " Indique la cantidad."
                    cant = ClsFacturaVta.getCantidad(lst_OPS, "Quitar Producto de Stock", msj)
                ElseIf MessageBox.Show(msj, "Quitar Producto de Stock", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If

                ' A quantity of zero or less ends the action without changes.
                If cant > 0 Then
                    Dim lst_ops_desasignar As New List(Of orden_producto_stk)

                    If prod_stk Then
                        ' Takes the first cant entries of the line's list, so cant 3 on a
                        ' five-entry list removes entries 0 to 2 and keeps the other two. The
                        ' Decimal is converted implicitly to the Integer count.
                        lst_ops_desasignar = lst_OPS.GetRange(0, cant)
                    Else
                        lst_ops_desasignar.Add(Cls.Orden_producto_stk)
                    End If

                    ' Refreshes only when DesasignarProductosStk reports success.
                    If Cls.DesasignarProductosStk(lst_ops_desasignar, True, True, Nothing, "", "") Then
                        RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.AnulaFinalizaOrden)
                        RefrescarOrdenes()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records which user did each task on an order. It requires the session's branch, an order
    ''' that is not cancelled, state EN CURSO or SUPERVISADA, and at least one task with usuario_id
    ''' 0, which is treated as not yet reported.
    ''' </summary>
    Private Sub btnIndicarMecanico_Click(sender As Object, e As EventArgs) Handles btnIndicarMecanico.Click
        If dgvOTrabajo.CurrentRow IsNot Nothing Then
            'Chequear que NO esté asginado a una sucursal(Tiene productos de stock) distinta a la seleccionando
            If Cls.Orden.sucursal_id <> ClsVariablesSesion.Instancia.Sucursal.id Then
                MessageBox.Show("No se puede indicar los trabajos realizados para una orden de otra sucursal.")
                Return
            End If

            If Cls.Orden.anulado Then
                MessageBox.Show("No se puede modificar una orden anulada.")
                Return
            End If

            If Not {"EN CURSO", "SUPERVISADA"}.Contains(Cls.Orden.v_Estado) Then
                MessageBox.Show("No se puede indicar los trabajos realizados para una orden en estado " & Cls.Orden.v_Estado & ".")
                Return
            End If

            If Not Cls.Orden.lst_OrdenTrabajo.Exists(Function(x) x.usuario_id = 0) Then
                MessageBox.Show("La orden no tiene trabajos sin informar.")
                Return
            End If

            ' Cls.Orden is replaced by its Clone before FrmTrabajosUsuario edits it. The saved
            ' task list is then taken from that object.
            Cls.Orden = Cls.Orden.Clone

            Dim frm As Form = ClsPermisos.loadForm(New FrmTrabajosUsuario(Cls.Orden), True)
            If frm.ShowDialog = DialogResult.OK Then
                Dim bolOK As Boolean = False

                Cls.IniciarTrn()
                Try
                    ' Saves the tasks inside a transaction. On an exception it rolls back and
                    ' shows the error instead of the success path.
                    Cls.PersistirTrabajosOrden(Cls.Orden.lst_OrdenTrabajo)
                    Cls.gettrn.Commit()
                    bolOK = True
                Catch ex As Exception
                    Cls.gettrn.Rollback()
                    MessageBox.Show(My.Resources.ERROR_GUARDAR & vbNewLine & ex.Message, My.Resources.ATENCION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try

                If bolOK Then
                    MessageBox.Show(My.Resources.EXITO_GUARDAR, "Éxito")
                    btnBuscar_Click(Nothing, Nothing)
                    RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.AnulaFinalizaOrden)

                    ' If every task now has a user and finalizing is allowed, the flow goes
                    ' straight into the finalize handler with the same sender.
                    If Not Cls.Orden.lst_OrdenTrabajo.Exists(Function(x) x.usuario_id = 0) AndAlso btnFinalizarServicio.Enabled Then
                        btnFinalizarServicio_Click(sender, e)
                    End If
                End If
            Else
                ' On cancel, the order selection handler runs again so Cls points back at the
                ' grid's row instead of the edited object.
                dgvOTrabajo_SelectionChanged(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the grid to the row whose bound order id matches. An id of zero or less does nothing.
    ''' The selection and context-menu handlers run even when no row matches, so the buttons match
    ''' whatever row is current.
    ''' </summary>
    Private Sub UbicarOrden(ByVal idOrden As Integer)
        Dim numerOrden As Integer = idOrden
        If numerOrden > 0 Then
            ' Every row is cast to orden, so this assumes each grid row is bound to an orden.
            Dim Rows As IEnumerable(Of DataGridViewRow) = From r As DataGridViewRow In dgvOTrabajo.Rows Where DirectCast(r.DataBoundItem, orden).id = numerOrden
            If Rows.Count > 0 Then
                dgvOTrabajo.CurrentCell = Rows.First.Cells(0)
            End If

            dgvOTrabajo_SelectionChanged(Nothing, Nothing)
            cmsOTrabajo_Opening(Nothing, New System.ComponentModel.CancelEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Fills the ByRef list with the selected orders and returns Cls's verdict. Any message from
    ''' Cls is shown even when the result is True. With no selection it returns False and leaves the
    ''' list untouched.
    ''' </summary>
    Private Function sePuedenFinalizar(Optional ByRef lstO As List(Of orden) = Nothing, Optional ByVal ServicioAgil As Boolean = False) As Boolean
        If dgvOTrabajo.SelectedRows.Count > 0 Then
            ' Clearing an existing list lets the recheck after confirmation reuse the same list
            ' without duplicates. A Nothing argument gets a new list.
            If lstO Is Nothing Then lstO = New List(Of orden) Else lstO.Clear()
            For Each r As DataGridViewRow In dgvOTrabajo.SelectedRows
                Cls.Orden = DirectCast(r.DataBoundItem, orden)
                lstO.Add(Cls.Orden)
            Next

            Dim msg As String = ""
            'Verificar que la OT se pueda finalizar NO USA FECHA DE HOY
            Dim respuesta As Boolean = Cls.sePuedenFinalizar(lstO, ServicioAgil, msg)

            ' The message is shown whenever Cls fills it, not only when the check fails.
            If msg.Trim.Length > 0 Then MessageBox.Show(msg)

            Return respuesta
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same pattern as sePuedenFinalizar, but it calls Cls.SePuedenSupervisar. The ServicioAgil
    ''' flag is passed through so the agile-service path can use its own rules.
    ''' </summary>
    Private Function sePuedenSupervisar(Optional ByRef lstO As List(Of orden) = Nothing, Optional ByVal ServicioAgil As Boolean = False) As Boolean
        If dgvOTrabajo.SelectedRows.Count > 0 Then
            If lstO Is Nothing Then lstO = New List(Of orden) Else lstO.Clear()
            For Each r As DataGridViewRow In dgvOTrabajo.SelectedRows
                Cls.Orden = DirectCast(r.DataBoundItem, orden)
                lstO.Add(Cls.Orden)
            Next

            Dim msg As String = ""
            'Verificar que la OT se pueda Supervisar
            Dim respuesta As Boolean = Cls.SePuedenSupervisar(lstO, ServicioAgil, msg)

            If msg.Trim.Length > 0 Then MessageBox.Show(msg)

            Return respuesta
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same pattern for starting orders. The default ServicioAgil False is what
    ''' btnIniciarServicio_Click uses.
    ''' </summary>
    Private Function sePuedenIniciar(Optional ByRef lstO As List(Of orden) = Nothing, Optional ByVal ServicioAgil As Boolean = False) As Boolean
        If dgvOTrabajo.SelectedRows.Count > 0 Then
            If lstO Is Nothing Then lstO = New List(Of orden) Else lstO.Clear()
            For Each r As DataGridViewRow In dgvOTrabajo.SelectedRows
                ' Leaves Cls.Orden set to the last selected row's order. Callers read
                ' Cls.Orden.Vehiculo for the single-order confirmation text. The list is cleared
                ' first, so the recheck after confirming does not add the orders twice, and
                ' Nothing is replaced with a new list.
                Cls.Orden = DirectCast(r.DataBoundItem, orden)
                lstO.Add(Cls.Orden)
            Next

            Dim msg As String = ""
            'Verificar que la OT se pueda Iniciar
            Dim respuesta As Boolean = Cls.SePuedenIniciar(lstO, ServicioAgil, msg)

            If msg.Trim.Length > 0 Then MessageBox.Show(msg)

            Return respuesta
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Does not check the selection itself, because sePuedenFinalizar returns False when no rows
    ''' are selected. All validated orders go to one FinalizarOrden call within a single
    ''' transaction.
    ''' </summary>
    Private Sub btnFinalizarServicio_Click(sender As Object, e As EventArgs) Handles btnFinalizarServicio.Click
        Dim lstO As New List(Of orden)
        If sePuedenFinalizar(lstO) AndAlso lstO.Any Then
            Dim msj As String
            Dim txt As String = "Nros: " & String.Join(",", lstO.Select(Function(x) x.nro_orden))
            If lstO.Count > 1 Then
                msj = "¿Está seguro de que desea colocar las órdenes en estado FINALIZADA?"
            Else
                msj = "¿Está seguro de que desea colocar la orden en estado FINALIZADA?"
                txt += vbNewLine & Cls.Orden.Vehiculo.vChapaMarcaModelo
            End If

            Dim frmConf As Form = New FrmConfirmar(msj, txt, MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, False, False)
            ClsEstilo.AplicarEstilo(frmConf, ClsVariablesSesion.Instancia)
            If frmConf.ShowDialog() = DialogResult.Yes Then
                Dim bolOK As Boolean = False
                ' Reloads the orders before validating again, so changes made while the
                ' confirmation was open are taken into account.
                For Each x In lstO
                    x.Refresh()
                Next
                If sePuedenFinalizar(lstO) Then
                    Cls.IniciarTrn()
                    Try
                        Cls.FinalizarOrden(lstO)
                        Cls.gettrn.Commit()
                        bolOK = True
                    Catch ex As Exception
                        Cls.gettrn.Rollback()
                        MessageBox.Show(My.Resources.ERROR_GUARDAR & vbNewLine & ex.Message, My.Resources.ATENCION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try

                    If bolOK Then
                        MessageBox.Show(My.Resources.EXITO_GUARDAR, "Éxito")
                        btnBuscar_Click(Nothing, Nothing)
                        RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.AnulaFinalizaOrden)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Also runs with sender btnOrdServicioAgil. In that case authorization is skipped, validation
    ''' uses the agile rules, and only the first order goes through ServicioAgilVehiculo instead of
    ''' SupervisarOrden.
    ''' </summary>
    Private Sub btnSupervisarServicio_Click(sender As Object, e As EventArgs) Handles btnSupervisarServicio.Click
        If dgvOTrabajo.SelectedRows.Count > 0 Then
            Dim Autorizar As FrmAutorizar = New FrmAutorizar(ClsVariablesSesion.Instancia, "SUPERVISAR ORDEN", "")
            ' The permission is read once. It decides both whether the dialog is needed and who is
            ' recorded as supervisor.
            Dim Autorizado As Boolean = usuario_autorizado.EstaAutorizado("SUPERVISAR ORDEN", 0)
            If Autorizado OrElse sender Is btnOrdServicioAgil OrElse Autorizar.ShowDialog() = DialogResult.OK Then
                Dim lstO As New List(Of orden)
                If sePuedenSupervisar(lstO, sender Is btnOrdServicioAgil) AndAlso lstO.Any Then
                    Dim sup As usuario = ClsVariablesSesion.Instancia.Usuario
                    ' The supervisor is the session user when that user has the permission or the
                    ' agile path is used. Otherwise it is the user stored in the log object that
                    ' FrmAutorizar leaves in its Tag.
                    If Not Autorizado And Not sender Is btnOrdServicioAgil Then
                        sup = DirectCast(Autorizar.Tag, log).Usuario
                    End If

                    Dim msj As String
                    Dim txt As String = "Nro: " & String.Join(",", lstO.Select(Function(x) x.nro_orden))
                    If lstO.Count > 1 Then
                        msj = "¿Está seguro de que desea colocar las órdenes en estado SUPERVISADA?"
                    Else
                        msj = "¿Está seguro de que desea colocar la orden en estado SUPERVISADA?"
                        txt += vbNewLine & Cls.Orden.Vehiculo.vChapaMarcaModelo
                    End If

                    Dim frmConf As Form = New FrmConfirmar(msj, txt, MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, False, False)
                    ClsEstilo.AplicarEstilo(frmConf, ClsVariablesSesion.Instancia)
                    If frmConf.ShowDialog() = DialogResult.Yes Then
                        Dim bolOK As Boolean = False
                        Dim sms_resp As String = ""
                        For Each x In lstO
                            x.Refresh()
                        Next
                        If sePuedenSupervisar(lstO, sender Is btnOrdServicioAgil) Then
                            Cls.IniciarTrn()
                            Try

                                If sender Is btnOrdServicioAgil Then
                                    Cls.ServicioAgilVehiculo(lstO.First, sup)
                                Else
                                    Cls.SupervisarOrden(lstO, sup, False)
                                End If
                                ' The parameter defaults to "NO". The SMS is sent inside the open
                                ' transaction, so an exception from sending rolls back the
                                ' supervision as well.
                                If (parametro.GetValor("USA_SMS_ORDEN_SUPERVISADA", "NO", "Indica si utiliza el servicio de envios de sms. (Valors SI/NO") = "SI") Then
                                    If (MessageBox.Show("Desea enviar SMS de aviso de Orden Supervisada a el/los Cliente/s?", "Mensaje OT Supervisada", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes) Then
                                        sms_resp = Cls.EnviarSMSOrdenSupervisada(lstO)
                                    End If
                                End If

                                Cls.gettrn.Commit()
                                bolOK = True

                            Catch ex As Exception
                                Cls.gettrn.Rollback()
                                MessageBox.Show(My.Resources.ERROR_GUARDAR & vbNewLine & ex.Message, My.Resources.ATENCION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End Try

                            If bolOK Then
                                ' Adds the SMS response text to the success message only when it
                                ' is not empty.
                                MessageBox.Show(My.Resources.EXITO_GUARDAR & vbNewLine & IIf(sms_resp.Length <> 0, sms_resp, ""), "Éxito", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                btnBuscar_Click(Nothing, Nothing)
                                RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.AnulaFinalizaOrden)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' ClsPresupuesto is used only to hold the order's vehicle-state record. An id of 0 means no
    ''' vehicle check was loaded, and the form does not open.
    ''' </summary>
    Private Sub btnVueltaAuto_Click(sender As Object, e As EventArgs) Handles btnVueltaAuto.Click
        Dim p As ClsPresupuesto = New ClsPresupuesto
        p.VehiculoEstado = Cls.Orden.vVehiculoEstado

        If p.VehiculoEstado.id = 0 Then
            MessageBox.Show("La orden no tiene cargada la Vuelta al Auto.")
            Return
        End If

        ' Opens modeless with no MDI parent, so it stays open next to this form.
        Dim frm As Form = ClsPermisos.loadForm(New FrmVehiculoEstado(p.VehiculoEstado), False)
        frm.MdiParent = Nothing
        frm.Show()
    End Sub

    ''' <summary>
    ''' Opens the equipment-state form filtered between the dates that get_FirstDay and get_LastDay
    ''' return for the order's date, preselecting the order's equipment state.
    ''' </summary>
    Private Sub btnEstadosEquipo_Click(sender As Object, e As EventArgs) Handles btnEstadosEquipo.Click

        Dim fdm As Date = ClsVariablesSesion.Instancia.get_FirstDay(Cls.Orden.fecha_hora)
        Dim ldm As Date = ClsVariablesSesion.Instancia.get_LastDay(Cls.Orden.fecha_hora)
        Dim frm As Form = ClsPermisos.loadMForm(New FrmEquipoEstado(Cls.Orden.Equipo, fdm, ldm, Cls.Orden.EquipoEstadoOrden.Equipo_estado))

        frm.MdiParent = Nothing
        frm.Show()
    End Sub

    ''' <summary>
    ''' Two buttons share this handler. Only btnImprimirOrden prints with prices, while
    ''' btnRegenerarArchivo calls the same routine without them. The company's marca chooses which
    ''' print routine runs.
    ''' </summary>
    Private Sub btnImprimirOrden_Click(sender As Object, e As EventArgs) Handles btnImprimirOrden.Click, btnRegenerarArchivo.Click
        Dim conPrecio As Boolean = sender Is btnImprimirOrden
        If ClsVariablesSesion.Instancia.Empresa.marca = "LanmeNia" Then
            Cls.ImprimirOrdenLanmeNia(conPrecio, True)
        Else
            Cls.ImprimirOrdenNortario(conPrecio, True, False)
        End If
    End Sub

    Private Sub btnLiberarStockBloqueado_Click(sender As Object, e As EventArgs) Handles btnLiberarStockBloqueado.Click
        ' The confirmation defaults to No. The release is only requested and its result is not
        ' checked here.
        If MessageBox.Show(String.Format("¿Está seguro de que desea liberar el stock bloqueado de la Orden de Trabajo Nro {0}?", Cls.Orden.nro_orden), "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ClsServicios.ArreglarProductosBloqueadosOT(Cls.Orden)
        End If
    End Sub

    ''' <summary>
    ''' The line cells hold the task and stock-product objects themselves. With no current row both
    ''' are cleared, so HabilitarOpcionesLinea enables the line buttons from an empty selection.
    ''' </summary>
    Private Sub dgvOTrabLinea_SelectionChanged(sender As Object, e As EventArgs) Handles dgvOTrabLinea.SelectionChanged
        If dgvOTrabLinea.CurrentRow IsNot Nothing Then
            Cls.Orden_trabajo = dgvOTrabLinea.CurrentRow.Cells(colOrdenTrabajo.Name).Value
            Cls.Orden_producto_stk = dgvOTrabLinea.CurrentRow.Cells(colOrdenProducto.Name).Value
        Else
            Cls.Orden_trabajo = Nothing
            Cls.Orden_producto_stk = Nothing
        End If

        HabilitarOpcionesLinea()
    End Sub

#End Region

End Class
