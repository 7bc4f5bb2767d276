' Runs the status filter links, the grids and the context menus of the route sheet admin form.
' Each status link edits lstEstadoHR and then calls BuscarHojas again. A parameter decides whether
' the links toggle independently or act as a single exclusive choice. Selecting a sheet fills the
' voucher grid and the detail grid, and their binding handlers draw the loaded checkmarks and
' style the group header rows. Each context menu works out its enabled actions when it opens, from
' the sheet's dispatched, validated-unload and liquidated flags and from remito lines that still
' have quantity pending. The action handlers open modal forms or run the dispatch update, then
' refresh the list.
Imports modEntities
Imports modFunciones
Imports modComunicacion
Imports modEntidad
Imports modPermisos
Imports modReportes
Imports modWebServices
Imports System.ComponentModel

Partial Public Class FrmAdmHojaDeRuta
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Controles"

#End Region

#Region "Carga / Shown"
    Private Sub lklDescargadas_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklDescargadas.LinkClicked

        ' When the parameter is "1", LinkVisited is the on/off flag for this filter, and the bold
        ' 9pt font shows that it is on. Otherwise, clicking selects only this status: the other
        ' links go back to regular 8pt and the list is cleared to just this one entry.
        If parametro.GetValor("FILTROS NO EXCLUYENTES HR", 0, "Filtro Nuevas, Despachadas, Descargadas, etc NO excluyentes (como en OP)") = "1" Then
            If lklDescargadas.LinkVisited Then
                lklDescargadas.LinkVisited = False
                lklDescargadas.Font = New Font("Verdana", 8, FontStyle.Regular)
                If lstEstadoHR.Count > 0 Then lstEstadoHR.Remove("descargadas")
            Else
                lklDescargadas.LinkVisited = True
                lklDescargadas.Font = New Font("Verdana", 9, FontStyle.Bold)
                lstEstadoHR.Add("descargadas")
            End If
        Else
            lklDescargadas.Font = New Font("Verdana", 9, FontStyle.Bold)
            lklDespachadas.Font = New Font("Verdana", 8, FontStyle.Regular)
            lklTodas.Font = New Font("Verdana", 8, FontStyle.Regular)
            lklNuevas.Font = New Font("Verdana", 8, FontStyle.Regular)
            lklLiquidadas.Font = New Font("Verdana", 8, FontStyle.Regular)
            lstEstadoHR.Clear()
            lstEstadoHR.Add("descargadas")
        End If

        ' Choosing a specific status always removes the "todas" entry, so the list never holds
        ' "all" together with a narrower state.
        If lstEstadoHR.Count > 0 Then lstEstadoHR.Remove("todas")

        BuscarHojas()
    End Sub

    Private Sub lklLiquidadas_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklLiquidadas.LinkClicked
        'se usa para filtrar hojas ya liquidadas
        If parametro.GetValor("FILTROS NO EXCLUYENTES HR", 0, "Filtro Nuevas, Despachadas, Descargadas, etc NO excluyentes (como en OP)") = "1" Then
            ' Works like the Descargadas link, but for "liquidadas": in toggle mode a second click
            ' removes the entry, and in exclusive mode every other link is shown unselected.
            If lklLiquidadas.LinkVisited Then
                lklLiquidadas.LinkVisited = False
                lklLiquidadas.Font = New Font("Verdana", 8, FontStyle.Regular)
                If lstEstadoHR.Count > 0 Then lstEstadoHR.Remove("liquidadas")
            Else
                lklLiquidadas.LinkVisited = True
                lklLiquidadas.Font = New Font("Verdana", 9, FontStyle.Bold)
                lstEstadoHR.Add("liquidadas")
            End If
        Else
            lklLiquidadas.Font = New Font("Verdana", 9, FontStyle.Bold)
            lklTodas.Font = New Font("Verdana", 8, FontStyle.Regular)
            lklNuevas.Font = New Font("Verdana", 8, FontStyle.Regular)
            lklDespachadas.Font = New Font("Verdana", 8, FontStyle.Regular)
            lklDescargadas.Font = New Font("Verdana", 8, FontStyle.Regular)
            lstEstadoHR.Clear()
            lstEstadoHR.Add("liquidadas")
        End If
        If lstEstadoHR.Count > 0 Then lstEstadoHR.Remove("todas")
        BuscarHojas()
    End Sub

    Private Sub dgvHojaRuta_SelectionChanged(sender As Object, e As EventArgs) Handles dgvHojaRuta.SelectionChanged
        ' The guard covers both an empty grid and a grid with no current row; in either case the
        ' two dependent grids are cleared instead of left showing the last sheet.
        If dgvHojaRuta.RowCount <> 0 AndAlso Not dgvHojaRuta.CurrentRow Is Nothing Then
            CargarGrillaComprobantesHoja(DirectCast(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).v_ComprobantesHojaRuta)
            ' The detail grid is built only when at least one voucher has a remito, because
            ' ArmarHRC works from the remito-backed vouchers.
            If DirectCast(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).lstHojaRutaComprobante.Exists(Function(x) x.remito_id > 0) Then
                dgvDetalle.DataSource = Cls.ArmarHRC(DirectCast(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).lstHojaRutaComprobante)
                ' Loading can start only if some remito line still has quantity pending, meaning
                ' cantidad minus faltante_acumulado is above zero. For example, cantidad 10 with
                ' faltante_acumulado 10 gives 0, so that line does not count.
                btnIniciarCarga.Enabled = DirectCast(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).lstHojaRutaComprobante.Exists(Function(hrc) hrc.remito_id > 0 AndAlso hrc.Remito.lst_RemitoLinea.Exists(Function(det) det.cantidad - det.faltante_acumulado > 0))
            Else
                btnIniciarCarga.Enabled = False
                dgvDetalle.DataSource = Nothing
            End If
        Else
            dgvComprobantesHoja.DataSource = Nothing
            dgvDetalle.DataSource = Nothing
        End If
    End Sub

    Private Sub dgvComprobantesHoja_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvComprobantesHoja.DataBindingComplete
        ' The bold header font is created once, on the first grouped binding, and then reused. If
        ' grouped mode is off, fuenteCabecera may stay Nothing, and header rows then inherit the
        ' grid's font.
        If modoAgrupado AndAlso fuenteCabecera Is Nothing Then
            fuenteCabecera = New Font(dgvComprobantesHoja.Font, FontStyle.Bold)
        End If

        For Each row As DataGridViewRow In dgvComprobantesHoja.Rows
            Dim fila As ClsFilaLiquidacion = TryCast(row.DataBoundItem, ClsFilaLiquidacion)

            ' Header rows use the same colours for selected and unselected, so selecting them
            ' changes nothing visible. Continue For skips the vCargada lookup, which header items
            ' are not checked for.
            If fila IsNot Nothing AndAlso fila.EsCabecera Then
                'Estilo 
                With row.DefaultCellStyle
                    .BackColor = Color.Gainsboro
                    .ForeColor = Color.Black
                    .SelectionBackColor = Color.Gainsboro
                    .SelectionForeColor = Color.Black
                    .Font = fuenteCabecera
                End With
                row.Cells(colCargado.Index).Value = My.Resources.vacio
                Continue For
            End If
            ' Detail rows of a grouped list are indented 14px in the voucher number column, so
            ' they sit visually under their header.
            If fila IsNot Nothing Then row.Cells(colNtoOE.Index).Style.Padding = New Padding(14, 0, 0, 0)
            ' DataBoundItem is read late-bound here, so any bound type that exposes vCargada
            ' works, whether or not it is a ClsFilaLiquidacion.
            If row.DataBoundItem.vCargada Then
                row.Cells(colCargado.Index).Value = My.Resources.tilde_negra
            Else
                row.Cells(colCargado.Index).Value = My.Resources.vacio
            End If
        Next
        dgvComprobantesHoja.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)

    End Sub

    Private Sub dgvDetalle_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvDetalle.DataBindingComplete
        For Each row As DataGridViewRow In dgvDetalle.Rows
            ' Once the whole sheet is dispatched, every detail row shows as loaded, whatever the
            ' row's own vCargada value is.
            If dgvHojaRuta.CurrentRow.DataBoundItem.v_despachada OrElse row.DataBoundItem.vCargada Then
                row.Cells(colCargada.Index).Value = My.Resources.tilde_negra
            Else
                row.Cells(colCargada.Index).Value = My.Resources.vacio
            End If
        Next
        dgvDetalle.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
    End Sub
#End Region

#Region "Menues Contextuales"

    Private Sub cmsHojaRuta_Opening(sender As Object, e As CancelEventArgs) Handles cmsHojaRuta.Opening

        ' Every item is disabled first, and only the ones that match the sheet's state are turned
        ' back on below. Any item the code does not re-enable stays disabled for this opening.
        For Each item As ToolStripItem In cmsHojaRuta.Items
            item.Enabled = False
        Next

        AlreroToolStripMenuItem.Visible = False
        If Not dgvHojaRuta.CurrentRow Is Nothing AndAlso Not dgvHojaRuta.CurrentRow.DataBoundItem Is Nothing AndAlso Not DirectCast(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta) Is Nothing Then
            If parametro.GetValor("USA ALRERO", "0", "=1 Indica si el sistema trabaja en linea con el ALRERO", ClsEnumerados.Acceso.Usuario, "ALRERO") = "1" Then
                AlreroToolStripMenuItem.Visible = True
            End If
            AlreroToolStripMenuItem.Enabled = True
            With DirectCast(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta)
                ' The button captions are reset on every opening, because the same buttons change
                ' action with the sheet's state. btnDespachar_Click reads btnDespacharHR.Text to
                ' decide between dispatching and returning.
                btnDespacharHR.Text = "Despachar HR"
                btnLiquidarHR.Text = "Liquidar HR"
                btnHojaComprobantes.Enabled = .lstHojaRutaComprobante.Exists(Function(x) x.remito_id > 0 AndAlso x.Remito.lst_RemitoLinea.Exists(Function(hrcl) hrcl.cantidad - hrcl.faltante_acumulado > 0))
                ' Loading is allowed only on a sheet that is neither liquidated nor dispatched,
                ' has no invoice without a remito, and has at least one remito line with quantity
                ' pending.
                btnIniciarCarga.Enabled = Not (.v_liquidada Or .v_despachada) AndAlso Not .lstHojaRutaComprobante.Exists(Function(hrc) hrc.factura_id > 0 AndAlso hrc.remito_id = 0) AndAlso .lstHojaRutaComprobante.Exists(Function(hrc) hrc.remito_id > 0 AndAlso hrc.Remito.lst_RemitoLinea.Exists(Function(det) det.cantidad - det.faltante_acumulado > 0))
                ' In this check, OrElse stops at remito_id = 0, so Remito is never read for
                ' vouchers that have no remito.
                btnModifUsuarioResp.Enabled = .lstHojaRutaComprobante.Exists(Function(hrc) (hrc.remito_id = 0) OrElse (hrc.Remito.lst_RemitoLinea.Exists(Function(det) det.cantidad - det.faltante_acumulado > 0) AndAlso hrc.estado <> "NO ENTREGADO"))
                If Not .v_liquidada Then
                    btnModificarHoja.Enabled = Not .v_despachada AndAlso Not .lstHojaRutaComprobante.Exists(Function(hrc) hrc.remito_id > 0 AndAlso hrc.Remito.lst_RemitoLinea.Exists(Function(det) det.cantidad - det.faltante_acumulado > 0))
                    btnHojaCarga.Enabled = True
                    ' Dispatch requires every voucher to have a remito, and each one must be
                    ' loaded or marked "NO ENTREGADO". For example, with one loaded voucher and
                    ' one unloaded "NO ENTREGADO" voucher, the button is enabled.
                    btnDespacharHR.Enabled = Not .lstHojaRutaComprobante.Exists(Function(x) x.remito_id = 0) AndAlso Not .lstHojaRutaComprobante.Exists(Function(hrc As hoja_ruta_comprobante) hrc.vCargada = False AndAlso hrc.estado <> "NO ENTREGADO")
                    ' On a dispatched sheet, the dispatch button becomes "Retornar HR" and editing
                    ' is blocked. After the unload is validated, the unload button turns into
                    ' "Liquidar HR" and returning is also blocked.
                    If .v_despachada Then
                        btnLiquidarHR.Enabled = True
                        btnDescargarHR.Enabled = True
                        btnModificarHoja.Enabled = False
                        btnDespacharHR.Text = "Retornar HR"
                        btnDescargarHR.Text = "Descargar HR"
                    End If
                    If .v_descargaValidada Then
                        btnDescargarHR.Text = "Liquidar HR"
                        btnDespacharHR.Enabled = False
                        btnModificarHoja.Enabled = False
                    End If

                Else
                    'Opciones de hoja liquidada:
                    btnIniciarCarga.Enabled = False
                    ' A liquidated sheet offers only viewing actions, returned products and the
                    ' liquidation voucher. Loading and dispatch remain off.
                    btnProductosDevueltos.Enabled = True

                    btnLiquidarHR.Enabled = True

                    btnLiquidarHR.Text = "Ver liquidación"
                    btnDescargarHR.Text = "Ver Liquidación"
                    btnDescargarHR.Enabled = True
                    btnDespacharHR.Enabled = False

                    btnComprobanteLiquidacionHR.Enabled = True
                End If

                ' With picking on, the loading sheet, returned products and liquidation voucher
                ' entries are hidden. Printing is allowed on a dispatched or liquidated sheet, or
                ' on a sheet where every voucher has a remito with no pending quantity.
                If parametro.GetValor("USA PICKEO", 0, "Determina si la empresa usa Pickeo para determinar ciertos comportamientos relacionados a la misma") = "1" Then
                    'Si la empresa usa pickeo, no se deben ver las siguientes opciones
                    btnHojaCarga.Visible = False
                    btnProductosDevueltos.Visible = False
                    btnComprobanteLiquidacionHR.Visible = False

                    If .v_despachada Or .v_liquidada Then
                        btnImprimirComprobantes.Enabled = True
                    ElseIf Not .v_despachada Then
                        btnImprimirComprobantes.Enabled = Not .lstHojaRutaComprobante.Exists(Function(hrc) hrc.remito_id = 0 OrElse hrc.Remito.lst_RemitoLinea.Exists(Function(det) det.cantidad - det.faltante_acumulado > 0))
                    End If
                End If
            End With

        End If
    End Sub

    Private Sub cmsHRCDetalle_Opening(sender As Object, e As CancelEventArgs) Handles cmsHRCDetalle.Opening
        ' btnDescargarBolsa is recalculated only while btnIniciarCarga shows "Iniciar Carga". In
        ' every other case it keeps whatever enabled state it had before.
        If dgvDetalle.RowCount <> 0 AndAlso Not dgvDetalle.CurrentRow.DataBoundItem Is Nothing AndAlso btnIniciarCarga.Text = "Iniciar Carga" Then
            ' A bag can be unloaded only from a detail row that is already loaded on a sheet that
            ' has not been dispatched. Both values are read late-bound.
            btnDescargarBolsa.Enabled = Not dgvHojaRuta.CurrentRow.DataBoundItem.v_despachada AndAlso
                                        dgvDetalle.CurrentRow.DataBoundItem.vCargada
        End If
    End Sub

    Private Sub cmsComprobantes_Opening(sender As Object, e As CancelEventArgs) Handles cmsComprobantes.Opening
        If Not dgvHojaRuta.CurrentRow Is Nothing AndAlso Not dgvHojaRuta.CurrentRow.DataBoundItem Is Nothing AndAlso Not DirectCast(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta) Is Nothing Then
            If Not dgvComprobantesHoja.CurrentRow Is Nothing AndAlso Not dgvComprobantesHoja.CurrentRow.DataBoundItem Is Nothing Then
                ' Picking mode checks each selected row. Rows for which HRCDeFila gives Nothing
                ' are skipped. The first voucher without a remito, or with a pending line,
                ' disables printing and ends the handler. If no row is checked, the button keeps
                ' its earlier state.
                If parametro.GetValor("USA PICKEO", 0, "Determina si la empresa usa Pickeo para determinar ciertos comportamientos relacionados a la misma") = "1" Then
                    If dgvComprobantesHoja.RowCount <> 0 AndAlso Not dgvComprobantesHoja.CurrentRow.DataBoundItem Is Nothing Then
                        For Each row As DataGridViewRow In dgvComprobantesHoja.SelectedRows
                            Dim hrc As hoja_ruta_comprobante = HRCDeFila(row)
                            If Not hrc Is Nothing Then
                                If hrc.remito_id = 0 OrElse hrc.Remito.lst_RemitoLinea.Exists(Function(det) det.cantidad - det.faltante_acumulado > 0) Then
                                    btnImprimirComprobantes1.Enabled = False
                                    Exit Sub
                                Else
                                    btnImprimirComprobantes1.Enabled = True
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        End If

    End Sub

#End Region

#Region "Funciones de Menu Contextual"

    Private Sub btnBuscarHoja_Click(sender As Object, e As EventArgs) Handles btnBuscarHoja.Click
        BuscarHojas()
    End Sub

    Private Sub btnModificarHoja_Click(sender As Object, e As EventArgs) Handles btnModificarHoja.Click
        If ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "MODIFICAR HOJA DE RUTA", True, "", "Creado dinamicamente, agregar descripcion") Then
            ' MdiParent is cleared because ShowDialog cannot show a form that is an MDI child.
            Dim frm As Form = ClsPermisos.loadForm(New FrmHojaDeRuta(DirectCast(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta), True), True)
            frm.MdiParent = Nothing
            frm.ShowDialog()
            frm.Dispose()

            BuscarHojas()
        End If
    End Sub

    Private Sub btnLiquidarHoja_Click(sender As Object, e As EventArgs) Handles btnLiquidarHR.Click
        ' Unlike edit and unload, this handler checks no permission before opening the liquidation
        ' form. The list is refreshed afterwards so the new state shows.
        Dim frmLiqHR As Form = ClsPermisos.loadForm(New FrmHojaRutaLiquidar(DirectCast(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta), ClsVariablesSesion.Instancia), True)
        frmLiqHR.ShowDialog()
        frmLiqHR.Dispose()
        BuscarHojas()
    End Sub

    Private Sub btnDescargarHR_Click(sender As Object, e As EventArgs) Handles btnDescargarHR.Click
        If Not dgvHojaRuta.CurrentRow.DataBoundItem Is Nothing Then
            Dim frmDesHR As FrmAdmLiqHojaRuta
            ' The same FrmAdmLiqHojaRuta handles both steps. Before validation it needs the unload
            ' permission, and after validation the liquidate permission. If the permission is
            ' denied, the handler exits without refreshing.
            If Not DirectCast(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).v_descargaValidada Then
                If ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "DESCARGAR HOJA DE RUTA", True, "", "Creado dinamicamente, agregar descripcion") Then
                    frmDesHR = New FrmAdmLiqHojaRuta(DirectCast(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta), ClsVariablesSesion.Instancia)
                    frmDesHR.ShowDialog()
                    frmDesHR.Dispose()
                Else : Exit Sub
                End If
            Else
                If ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "LIQUIDAR HOJA DE RUTA", True, "", "Creado dinamicamente, agregar descripcion") Then
                    frmDesHR = New FrmAdmLiqHojaRuta(DirectCast(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta), ClsVariablesSesion.Instancia)
                    frmDesHR.ShowDialog()
                    frmDesHR.Dispose()
                Else : Exit Sub
                End If
            End If
        End If
        ' This refresh also runs when the current row has no bound item, because only the
        ' form-opening branch sits inside the guard.
        BuscarHojas()
    End Sub

    Private Sub btnDespachar_Click(sender As Object, e As EventArgs) Handles btnDespacharHR.Click

        Dim mostrarPopups As Boolean = False
        ' The update runs in its own transaction. Any exception rolls it back, and no
        ' notifications are sent because the Catch sets mostrarPopups back to False.
        Cls.IniciarTrn()
        Try
            ' The caption picks the direction: "Despachar HR" passes True, and "Retornar HR"
            ' passes False. The commit below runs even when ActualizarHojaRuta returns False, and
            ' in that case no notifications are sent.
            If Cls.ActualizarHojaRuta(DirectCast(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta), IIf(btnDespacharHR.Text = "Despachar HR", True, False), True) Then
                mostrarPopups = IIf(btnDespacharHR.Text = "Despachar HR", True, False)
            End If
            Cls.gettrn.Commit()
        Catch ex As Exception
            mostrarPopups = False
            Cls.gettrn.Rollback()
            MessageBox.Show("Ha ocurrido un error al intentar guardar los datos", "Error al Guardar", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        ' Notifications run only after a committed dispatch, never after a return. Each has its
        ' own Try, so a failed notice shows a message but does not undo the saved update.
        If mostrarPopups Then
            Try
                avisarHREnCamino()
            Catch ex As Exception
                MessageBox.Show("Ha ocurrido un error. " & ex.Message, "Error al Guardar", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

            ' cambiarEstadoPago runs only for the NEW_GARDETRO project configuration.
            If ClsVariablesSesion.Instancia.cfg.proyecto = cfg_Configuracion.cfg_proyecto.NEW_GARDETRO Then 'ojoooooo es el cliente
                Try
                    cambiarEstadoPago()
                Catch ex As Exception
                    MessageBox.Show("Ha ocurrido un error. " & ex.Message, "Error al Guardar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            End If

        End If

        ' The list is refreshed through the search button handler, whatever the outcome above.
        btnBuscarHoja_Click(Nothing, Nothing)

    End Sub

    Private Sub EnviarSMS(hr As hoja_ruta)
        ' Passes the whole sheet to sms_yugoo.EnviarSMSHojaRuta, which sends the text.
        Dim sms As New sms_yugoo
        sms.EnviarSMSHojaRuta(hr)
    End Sub

    ''' <summary>
    ''' Sends the "PEDIDO EN CAMINO" template to each voucher's invoice customer, passing
    ''' hrc.Factura as the context. seEnvio is handed to every call. When hr is Nothing, nothing is
    ''' sent and seEnvio is left unchanged.
    ''' </summary>
    Private Sub EnviarMail(hr As hoja_ruta, ByRef seEnvio As Boolean)
        If Not hr Is Nothing Then
            For Each hrc As hoja_ruta_comprobante In hr.lstHojaRutaComprobante
                ClsCampaniaComunicacion.EnviarPlantilla(hrc.Factura.entidad_id, "PEDIDO EN CAMINO", Nothing, Nothing, seEnvio, False, hrc.Factura, False, 0)
            Next
        End If
    End Sub

#End Region

End Class
