' Handles the row-level actions of the work-order screen: removing a job's responsible person,
' warnings, warranties, quotes, SMS, photos and map, plus the context menu and hotkeys of the
' work-order tab. Most handlers read the order and line currently held in Cls (Cls.Orden,
' Cls.Orden_trabajo, Cls.Orden_producto_stk) and gate each action on the order state text such as
' "EN CURSO" or "SUPERVISADA". Actions that change data first pass a permission check or an
' authorisation dialog, then save through Cls. On success they raise RefreshNeeded and reload the
' grids through RefrescarOrdenes or btnBuscar_Click. cmsOrdenLinea_Opening and the DropDownOpening
' handlers rebuild menu state each time a menu opens, so the items always reflect the selected
' line at that moment.
Imports System.Drawing.Printing
Imports GMap.NET.WindowsForms
Imports modFunciones.FuncUtiles
Imports modPermisos.ClsPermisos
Imports modComunicacion
Imports modEntities.ClsEnumerados
Imports System.Security.Policy
Imports modEntities
Imports modEntidad
Imports modVentas

Partial Public Class FrmAdmOrdenesTrabajo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes the responsible person from the selected job and from every other line of the order
    ''' that shares its trabajo_precio_id. All these lines are saved in one transaction.
    ''' </summary>
    Private Sub btnQuitarMecanico_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnQuitarMecanico.Click
        ' A saved work line (id > 0) is needed; unsaved lines and an empty grid do nothing, with
        ' no message.
        If dgvOTrabLinea.CurrentRow IsNot Nothing AndAlso Cls.Orden_trabajo.id > 0 Then
            If Not {"EN CURSO", "SUPERVISADA"}.Contains(Cls.Orden.v_Estado) Then
                MessageBox.Show("No se puede quitar el responsable para una orden en estado " & Cls.Orden.v_Estado & ".")
                Return
            End If
            If Cls.Orden_trabajo.usuario_id = 0 Then
                MessageBox.Show("La línea no tiene un responsable informado.")
                Return
            End If
            ' The authorisation form is built before the check, but thanks to OrElse it is shown
            ' only when the logged-in user lacks the permission.
            Dim frmAut = New modPermisos.FrmAutorizar(ClsVariablesSesion.Instancia, "QUITAR RESPONSABLE TRABAJO", "")
            If usuario_autorizado.EstaAutorizado("QUITAR RESPONSABLE TRABAJO", "Permite quitar el responsable de un trabajo.", 0) OrElse frmAut.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Button2 is the default, so pressing Enter answers No.
                If MessageBox.Show("¿Está seguro de que desea quitar el responsable?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    ' grabado becomes True only after Commit, so the success message and the
                    ' refresh never follow a rolled-back save.
                    Dim grabado As Boolean
                    grabado = False
                    Cls.IniciarTrn()
                    Try
                        'Quitar mecanico a todas las líneas del trabajo
                        Dim collecTrabajoPrecio As List(Of orden_trabajo) = Cls.Orden.lst_OrdenTrabajo.FindAll(Function(x) x.trabajo_precio_id = Cls.Orden_trabajo.trabajo_precio_id)
                        For Each oTraba In collecTrabajoPrecio
                            oTraba.usuario_id = 0
                            ' The navigation property is cleared together with the id, so the
                            ' in-memory object does not keep showing the old person.
                            oTraba.Usuario = Nothing
                        Next
                        Cls.PersistirTrabajosOrden(collecTrabajoPrecio)

                        Cls.gettrn.Commit()
                        grabado = True
                    Catch ex As Exception
                        ' Any exception from the save undoes the whole transaction, so no line
                        ' keeps a partial change.
                        Cls.gettrn.Rollback()
                        MessageBox.Show(My.Resources.ERROR_GUARDAR & vbCrLf & ex.Message, My.Resources.ATENCION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
                    If grabado Then
                        MessageBox.Show(My.Resources.EXITO_GUARDAR, "Éxito")
                        ' Reloads the search results, then tells listeners the responsible
                        ' assignments changed.
                        btnBuscar_Click(Nothing, Nothing)
                        RaiseEvent RefreshNeeded(MotivoRefresh.REFRESCAR_RESPONSABLES)
                    End If
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Refreshes the enabled state and text of the line context menu just before it opens.
    ''' </summary>
    Private Sub cmsOrdenLinea_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsOrdenLinea.Opening
        ' The menu does not open without a selected row, or when the order belongs to another
        ' branch than the session's.
        If (dgvOTrabLinea.CurrentRow Is Nothing) Or (Not Cls.Orden.sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id) Then
            e.Cancel = True
            Return
        End If

        ' Removing the responsible person is offered only for a non-cancelled order in state EN
        ' CURSO or SUPERVISADA whose job has someone assigned.
        btnQuitarMecanico.Enabled = Not (Cls.Orden.anulado) And (Cls.Orden_trabajo.usuario_id > 0) And {"EN CURSO", "SUPERVISADA"}.Contains(Cls.Orden.v_Estado)
        With Cls.Orden_producto_stk
            ' Assigning stock needs a non-cancelled order in state EN CURSO or INGRESADA, a
            ' non-cancelled product line with at least one id set, and the permission named in the
            ' button's Tag.
            btnAsignarStock.Enabled = Not Cls.Orden.anulado AndAlso {"EN CURSO", "INGRESADA"}.Contains(Cls.Orden.v_Estado) AndAlso
                                            ((Not .vAnulado) AndAlso (.producto_id > 0 Or .producto_stk_id > 0 Or .deposito_id > 0)) AndAlso
                                            ClsVariablesSesion.Instancia.Usuario.vTienePermiso(btnAsignarStock.Tag)
            ' Example: producto_id 40 with producto_stk_id 0 and deposito_id 0 gives "Asignar";
            ' producto_stk_id 9 or deposito_id 3 gives "Quitar". When none of the ids is set, the
            ' text stays as it was left by the previous opening.
            If .producto_id > 0 AndAlso .producto_stk_id = 0 AndAlso .deposito_id = 0 Then
                btnAsignarStock.Text = "Asignar Producto de Stock"
            Else
                If .producto_stk_id > 0 Or .deposito_id > 0 Then btnAsignarStock.Text = "Quitar Producto de Stock"
            End If
        End With

        ' Warranties apply only to a saved, non-cancelled job on an order in state EN CURSO or
        ' INGRESADA.
        btnGarantias.Enabled = Cls.Orden_trabajo IsNot Nothing AndAlso Cls.Orden_trabajo.id > 0 AndAlso {"EN CURSO", "INGRESADA"}.Contains(Cls.Orden.v_Estado) AndAlso Not Cls.Orden_trabajo.vAnulado

    End Sub
    ''' <summary>
    ''' After each binding, builds one status image and tooltip per row from the row's product line,
    ''' job line and cancellation date.
    ''' </summary>
    Private Sub dgvOTrabLinea_DataBindingComplete(sender As Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvOTrabLinea.DataBindingComplete

        For Each dgvRow As DataGridViewRow In dgvOTrabLinea.Rows
            Dim lstImagenes As New List(Of Image)
            ' Tooltips are reset first because rows are rebuilt on every binding and the text is
            ' appended with &=.
            dgvRow.Cells(colLinImagenes.Index).ToolTipText = ""
            dgvRow.Cells(colLinDescuento.Index).ToolTipText = ""

            ' DataBoundItem is an Object, so these members are resolved late-bound at run time.
            With CType(dgvRow.DataBoundItem.OrdenProducto, orden_producto_stk)
                ' A saved, non-cancelled product line with neither a stock product nor a warehouse
                ' gets the "missing stock product" icon.
                If .id > 0 AndAlso .producto_stk_id = 0 AndAlso .deposito_id = 0 AndAlso (Not .vAnulado) Then
                    lstImagenes.Add(My.Resources.orden_falta_asignar_prod_stock)
                    dgvRow.Cells(colLinImagenes.Index).ToolTipText &= "Falta indicar el producto del stock" & vbCrLf
                End If
            End With

            With CType(dgvRow.DataBoundItem.ordenTrabajo, orden_trabajo)
                If .id > 0 Then
                    ' The job's característica image is added only when the característica exists
                    ' and has an image; its description is still added to the tooltip either way.
                    If .Trabajo_precio.vCaracteristica.id > 0 AndAlso .Trabajo_precio.vCaracteristica.vImagen(True, False) IsNot Nothing Then
                        lstImagenes.Add(.Trabajo_precio.vCaracteristica.vImagen(True, False))
                    End If

                    dgvRow.Cells(colLinImagenes.Index).ToolTipText &= .Trabajo_precio.vCaracteristica.descripcion & vbCrLf
                    If (.usuario_id = 0) And (.trabajo_precio_id > 0) Then
                        lstImagenes.Add(My.Resources.orden_falta_asignar_mecanico)
                        dgvRow.Cells(colLinImagenes.Index).ToolTipText &= "Falta asignar responsable" & vbCrLf
                    End If
                    If (.promocion_linea_cliente_id > 0) Then
                        ' Example: description "Garantía", descuento 10.4 and tipo "PORCENTAJE"
                        ' give "Garantía 10%". Math.Round uses banker's rounding, so 2.5 becomes
                        ' 2.
                        dgvRow.Cells(colLinDescuento.Index).ToolTipText &= .PromocionLineaCliente.descripcion & " " & Math.Round(.PromocionLineaCliente.descuento, 0) & IIf(.PromocionLineaCliente.tipo = "PORCENTAJE", "%", "")
                    End If
                End If
            End With


            ' The 1900-01-01 value serves as the "not cancelled" marker; any other date adds the
            ' cross icon plus the date and reason.
            If dgvRow.DataBoundItem.anulado <> "1900-01-01 00:00:00" Then
                lstImagenes.Add(My.Resources.cross)
                dgvRow.Cells(colLinImagenes.Index).ToolTipText &= dgvRow.DataBoundItem.anulado.ToShortDateString & " Anulado: " & dgvRow.DataBoundItem.vMotivoAnulacion & vbCrLf
            End If

            If lstImagenes.Count > 0 Then
                ' With no status, the cell gets an empty placeholder image instead of staying
                ' unset.
                dgvRow.Cells(colLinImagenes.Index).Value = UnirImagenes(lstImagenes, 1)
            Else
                dgvRow.Cells(colLinImagenes.Index).Value = My.Resources.vacio
            End If
        Next
    End Sub
    ''' <summary>
    ''' Lets the user pick an "ADVERTENCIA ORDEN" característica and attaches the first one selected
    ''' to the order as a warning.
    ''' </summary>
    Private Sub btnOrdNuevaAdvertencia_Click(sender As System.Object, e As EventArgs) Handles btnOrdNuevaAdvertencia.Click
        Dim frmCaract As Form = New modEntidad.FrmCaracteristica(ClsVariablesSesion.Instancia, True, "ADVERTENCIA ORDEN", True)
        ClsEst.AplicarEstilo(frmCaract, ClsVariablesSesion.Instancia)

        If frmCaract.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The selection comes back in the form's Tag as a list; the grids refresh only when
            ' Cls reports the característica was set.
            If Cls.SetearCaracteristicaOrden(CType(frmCaract.Tag, List(Of caracteristica)).First, "Advertencia de Orden", True) Then
                RaiseEvent RefreshNeeded(MotivoRefresh.REFRESCAR_RESPONSABLES)
                RefrescarOrdenes()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the warning drop-down so it lists one "Finalizar" item for each open warning on the
    ''' order.
    ''' </summary>
    Private Sub btnOrdAdvertencia_DropDownOpening(sender As Object, e As EventArgs) Handles btnOrdAdvertencia.DropDownOpening
        ' Always removes index 1, Count - 1 times, so only the first, fixed item survives.
        ' Example: with 4 items, three removals leave item 0.
        For n = 1 To btnOrdAdvertencia.DropDownItems.Count - 1
            btnOrdAdvertencia.DropDownItems.RemoveAt(1)
        Next
        ' An open warning is one whose fin still holds the 1900-01-01 marker.
        For Each ordCaract In Cls.Orden.lst_OrdenCaracteristica.FindAll(Function(x) x.Caracteristica.tipo = "ADVERTENCIA ORDEN" And x.fin = CDate("1900-01-01 00:00:00"))
            Dim itmFin As New ToolStripMenuItem()
            itmFin.Name = "btnOrdAdvFinalizar" & ordCaract.Caracteristica.descripcion.Replace(" ", "_")
            ' The Tag carries the orden_caracteristica so the shared click handler knows which
            ' warning to close.
            itmFin.Tag = ordCaract
            itmFin.Text = "Finalizar: " & ordCaract.Caracteristica.descripcion
            itmFin.ToolTipText = ordCaract.inicio & ": " & ordCaract.observacion_inicio.Trim
            AddHandler itmFin.Click, AddressOf btnOrdAdvFinalizar_Click

            btnOrdAdvertencia.DropDownItems.Add(itmFin)
        Next
    End Sub
    ''' <summary>
    ''' Shared handler for the dynamic "Finalizar" items; it closes the warning held in the item's
    ''' Tag, after Cls asks for a reason.
    ''' </summary>
    Private Sub btnOrdAdvFinalizar_Click(sender As System.Object, e As EventArgs)
        If sender.tag IsNot Nothing AndAlso TypeOf sender.tag Is orden_caracteristica Then
            If Cls.FinalizarCaracteristicaOrden(sender.tag, "Indique el motivo de la finalización", True) Then
                RaiseEvent RefreshNeeded(MotivoRefresh.REFRESCAR_RESPONSABLES)
                RefrescarOrdenes()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Quick service: for an order in state INGRESADA or EN CURSO, once authorised and if
    ''' sePuedenFinalizar allows it, reuses the supervise-service handler.
    ''' </summary>
    Private Sub btnOrdServicioAgil_Click(sender As System.Object, e As EventArgs) Handles btnOrdServicioAgil.Click
        If Not {"INGRESADA", "EN CURSO"}.Contains(Cls.Orden.v_Estado) Then
            MessageBox.Show("No se puede hacer el servicio ágil de una orden en estado " & Cls.Orden.v_Estado & ".")
            Return
        End If

        Dim frm = New modPermisos.FrmAutorizar(ClsVariablesSesion.Instancia, "SERVICIO AGIL", "")

        If usuario_autorizado.EstaAutorizado("SERVICIO AGIL", 0) OrElse frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim collecOrdenFinalizar As List(Of orden) = Nothing
            If Me.sePuedenFinalizar(collecOrdenFinalizar, True) Then
                btnSupervisarServicio_Click(sender, e)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds a quote from the current order and, if it is accepted, stores it and marks it as
    ''' generated from the work order.
    ''' </summary>
    Private Sub btnGenerarPresupuesto_Click(sender As System.Object, e As EventArgs) Handles btnGenerarPresupuesto.Click

        Dim frm = loadMForm(New FrmFacturaExistencia(Cls.ArmarPresupuestoDeOrden(), True, adicional.PuedeVerPrecios, True))
        ' WinForms cannot show an MDI child as a modal dialog, so the MDI parent is cleared before
        ' ShowDialog.
        frm.MdiParent = Nothing
        If frm.ShowDialog() = DialogResult.OK Then
            Cls.Presupuesto = frm.Tag
            ' The característica is set only when the catalog contains the type
            ' "PRESUPUESTO.GENERADO MECANICO"; otherwise the quote is kept unmarked.
            Dim oCara = Instancia.lstCaracteristica.Find(Function(x) x.tipo = "PRESUPUESTO.GENERADO MECANICO")
            If oCara IsNot Nothing Then
                Cls.SetearCaracteristicaPresupuesto(oCara, "Presupuesto Generado desde OT", True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reloads the warranty promotions each time the menu opens; with none found, the button is
    ''' disabled.
    ''' </summary>
    Private Sub btnGarantias_DropDownOpening(sender As Object, e As EventArgs) Handles btnGarantias.DropDownOpening
        Dim coll As New List(Of promocion_linea)

        coll = promocion_linea.FillListByTipo("GARANTIA", "", True, "ORDEN CLIENTE")

        If coll.Count > 0 Then
            btnGarantias.Enabled = True
            btnGarantias.DropDownItems.Clear()
            For Each garantia In coll
                Dim itm As New ToolStripMenuItem()
                itm.Name = "btnGarantias" & garantia.descripcion
                itm.Tag = garantia
                ' Example: descuento 15.0 with tipo "PORCENTAJE" shows "<description> 15%"; other
                ' types show the number only.
                itm.Text = garantia.descripcion & " " & Math.Round(garantia.descuento, 0) & IIf(garantia.tipo = "PORCENTAJE", "%", "")
                itm.ToolTipText = "Descuento del " & garantia.descuento & " %"
                AddHandler itm.Click, AddressOf btnGarantiaTrabajo_Click
                btnGarantias.DropDownItems.Add(itm)
            Next
        Else
            btnGarantias.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Applies the chosen warranty promotion to the current job after a permission check; save
    ''' errors are shown, not rethrown.
    ''' </summary>
    Private Sub btnGarantiaTrabajo_Click(sender As Object, e As EventArgs)
        If (sender.tag IsNot Nothing) AndAlso (TypeOf sender.tag Is promocion_linea) Then

            If modPermisos.ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "INDICAR_GARANTIA_TRABAJO", True, "", "Creado dinamicamente, agregar descripcion") Then
                Try
                    Cls.AplicaPromocionTrabajo(sender.tag)

                    MessageBox.Show(My.Resources.EXITO_GUARDAR, "Éxito", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    RaiseEvent RefreshNeeded(MotivoRefresh.REFRESCAR_RESPONSABLES)

                    RefrescarOrdenes()
                Catch ex As Exception
                    MessageBox.Show(My.Resources.ERROR_GUARDAR & vbCrLf & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sends the order in the orders grid's current row to the SMS notice, once for that single
    ''' order.
    ''' </summary>
    Private Sub btnEnviarMensaje_Click(sender As System.Object, e As EventArgs) Handles btnEnviarMensajeSupervisado.Click
        Dim oColecOrden As New List(Of orden)
        Dim vResultado As String = ""

        oColecOrden.Add(dgvOTrabajo.CurrentRow.DataBoundItem)

        ' The question is asked only when the USA_SMS_ORDEN_SUPERVISADA parameter is "SI" (default
        ' "NO").
        If parametro.GetValor("USA_SMS_ORDEN_SUPERVISADA", "NO", "Indica si utiliza el servicio de envios de sms. (Valors SI/NO") = "SI" AndAlso MessageBox.Show("Desea enviar SMS de aviso de Orden Supervisada a el/los Cliente/s?", "Mensaje OT Supervisada", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
            vResultado = Cls.EnviarSMSOrdenSupervisada(oColecOrden)
        End If

        ' vResultado stays empty when no SMS was sent, so no message box appears.
        If vResultado.Length <> 0 Then
            MessageBox.Show(vResultado, "Éxito", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    Private Sub btnVerFotos_Click(sender As Object, e As EventArgs) Handles btnVerFotos.Click
        Dim fi As New modImagenes.ClsImagenFoto()
        fi.PermiteImagen = True
        ' Opens the current order's images of kind "ORDEN.CARACTERISTICA" in a modal viewer.
        Dim fr As New modImagenes.FrmImagenesOrden(Cls.Orden, True, True, "ORDEN.CARACTERISTICA", True, True)
        fr.ShowDialog()

    End Sub
    ''' <summary>
    ''' Derived forms must override this; the base version always throws.
    ''' </summary>
    Protected Overridable Sub btnEnviarMailOT_Click(sender As Object, e As EventArgs) Handles btnEnviarMailOT.Click
        Throw New NotImplementedException("Debe implementarse en el formulario heredado. NO OLVIDAR SACAR LOS HANDLES DEL HEREDADO")
    End Sub
    Private Sub btnVerUbicacionDelVehiculo_Click(sender As Object, e As EventArgs) Handles btnVerUbicacionDelVehiculo.Click
        ' Shows the order's stored latitude and longitude on a map.
        Dim frmMap As New FrmMapaInfo(Cls.Orden.vAdicLatitud, Cls.Orden.vAdicLongitud)
        frmMap.ShowDialog()
    End Sub
    Private Sub cbxFechaCreacionOCompromiso_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxFechaCreacionOCompromiso.SelectedIndexChanged
        ' Time is shown only when the setting is on and the filter uses the commitment date. "g"
        ' is short date plus short time; "d" is date only.
        If cfg_Configuracion.Param_USA_HORA_EN_FECHA_COMPROMISO_OT AndAlso cbxFechaCreacionOCompromiso.SelectedValue = "compromiso" Then
            ClsServicios.AjustarFormatoFechaCompromisoOT(True, dtpDesde, dtpHasta)
            colCompromiso.DefaultCellStyle.Format = "g"
        Else
            ClsServicios.AjustarFormatoFechaCompromisoOT(False, dtpDesde, dtpHasta)
            colCompromiso.DefaultCellStyle.Format = "d"
        End If
    End Sub
    ''' <summary>
    ''' Re-enables every item in the line context menu.
    ''' </summary>
    Private Sub HabilitarOpcionesLinea()
        For Each mItem As ToolStripItem In cmsOrdenLinea.Items
            mItem.Enabled = True
        Next
    End Sub
    ''' <summary>
    ''' With agregarTodo, also turns on key handling and the basic hotkeys before registering the
    ''' four work-order action keys.
    ''' </summary>
    Private Sub ColocarHotKeys(agregarTodo As Boolean)
        If agregarTodo Then
            ClsEst.ManejarKeyDown(tbpOTrabajos.FindForm(), True)
            ClsEst.HotKeysBasicas(tbpOTrabajos, tbpOTrabajos.FindForm())
        End If
        ClsEst.AddHotKey(tbpOTrabajos.FindForm, btnOTNueva, "NUEVO", "Nueva Orden de Trabajo")
        ClsEst.AddHotKey(tbpOTrabajos.FindForm, btnIniciarServicio, "ACCION 1", btnIniciarServicio.Text)
        ClsEst.AddHotKey(tbpOTrabajos.FindForm, btnIndicarMecanico, "ACCION 2", btnIndicarMecanico.Text)
        ClsEst.AddHotKey(tbpOTrabajos.FindForm, btnFinalizarServicio, "ACCION 3", btnFinalizarServicio.Text)
    End Sub
    Private Sub QuitarHotKeys()
        ClsEst.ManejarKeyDown(tbpOTrabajos.FindForm(), False)
    End Sub
    Public Sub tbcPestanias_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tbcPestanias.SelectedIndexChanged
        ' Entering the work-order tab sets up hotkeys and reloads the orders; leaving it turns key
        ' handling off.
        If CType(tbpOTrabajos.Parent, TabControl).SelectedTab Is tbpOTrabajos Then
            ColocarHotKeys(True)
            RefrescarOrdenes()
        Else
            QuitarHotKeys()
        End If
    End Sub
End Class
