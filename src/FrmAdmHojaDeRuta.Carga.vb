' Runs the loading and dispatch stage for the route sheet (hoja_ruta) bound to the current row of
' dgvHojaRuta. Starting a load opens the bag detail panel and the responsible-user combo. Scanning
' a bag code in txtBuscarBolsa stamps delivery dates on the matching remito lines, and
' btnDescargarBolsa clears them again. Saving writes the sheet and its lines in one transaction
' and can dispatch it. After a committed dispatch, avisarHREnCamino and, for one configured
' project, cambiarEstadoPago run outside the transaction. The remaining buttons open reports for
' the sheet or print its invoices.
Imports modEntities
Imports modReportes
Imports modPermisos
Imports modFunciones
Partial Public Class FrmAdmHojaDeRuta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Offers up to three notifications for the selected sheet. Each one is switched on by a system
    ''' parameter and confirmed by the user, and an exception in one is shown without stopping the
    ''' next. It is only called after btnGuardarCarga_Click has committed a dispatch.
    ''' </summary>
    Private Sub avisarHREnCamino()
        ' The success message at the end depends on this flag's value after EnviarMail runs.
        Dim mailEnviado As Boolean = False
        Dim HR As hoja_ruta = CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta)

        ' Only a returned value of exactly "1" enables the upload; the default "0" or any other
        ' value skips it without asking.
        If parametro.GetValor("USA ALRERO", "0", "=1 Indica si el sistema trabaja en linea con el ALRERO", ClsEnumerados.Acceso.Sistema, "ALRERO") = "1" Then

            If MessageBox.Show("¿Desea subir la hoja de ruta al ALRERO?", "Atencion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Try
                    modWebServices.Alrero.ClsAlrero.SubirHojaRutaAlrero(HR)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            End If

        End If

        ' The SMS switch is read with the same trailing "ALRERO" argument as the upload switch
        ' above.
        If parametro.GetValor("USA_SMS_HOJA_RUTA", "0", "=1 Indica si utiliza el servicio de envios de sms.", ClsEnumerados.Acceso.Sistema, "ALRERO") = "1" Then
            If MessageBox.Show("¿Desea enviar el mensaje de aviso de 'Compra en Camimo' a los clientes?", "Atencion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Try
                    EnviarSMS(HR)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            End If
        End If


        If parametro.GetValor("USA MAIL PEDIDO EN CAMINO", "0", "1-Se envía un mail avisando al cliente que su pedido está en camino. 0=No se avisa.", ClsEnumerados.Acceso.Sistema) = "1" Then
            If MessageBox.Show("¿Desea enviar el mail de aviso de 'Compra en Camimo' a los clientes?", "Atencion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Try
                    EnviarMail(HR, mailEnviado)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            End If

            ' Only checked inside the mail branch, so the success message never shows when the
            ' mail parameter is off.
            If mailEnviado Then
                MessageBox.Show("El mail se envió correctamente a los clientes", "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Calls CambiarEstadoOrderDespachada once per comprobante with its Factura. There is no
    ''' handler inside the loop, so an exception stops it partway and reaches the caller, which
    ''' shows it.
    ''' </summary>
    Private Sub cambiarEstadoPago()
        Dim HR As hoja_ruta = CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta)
        If HR IsNot Nothing Then
            For Each i In HR.lstHojaRutaComprobante
                modWebServices.ClsZalritix.CambiarEstadoOrderDespachada(i.Factura)
            Next
        End If
    End Sub

#Region "Botonera Superior"

    Private Sub btnHojaCarga_Click(sender As Object, e As EventArgs) Handles btnHojaCarga.Click
        Dim frm As New FrmConsultaReports
        Dim r As New rptHojaRutaCargaDalvoRo(ClsVariablesSesion.Instancia)
        r.CargarDatos(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta))
        frm.ReportViewer1.Report = r
        frm.ReportViewer1.RefreshReport()
        frm.Show()
    End Sub

    ''' <summary>
    ''' Opens the new-sheet form through ClsPermisos.loadForm. After it closes, BuscarHojas reloads
    ''' the grid so the new sheet appears.
    ''' </summary>
    Private Sub btnNuevaHR_Click(sender As Object, e As EventArgs) Handles btnNuevaHR.Click
        Dim mhoja As Form = ClsPermisos.loadForm(New FrmHojaDeRuta(), True)
        ' An MDI child cannot be shown modally, so the parent link is cleared before ShowDialog.
        mhoja.MdiParent = Nothing
        mhoja.ShowDialog()
        mhoja.Dispose()
        BuscarHojas()
    End Sub

    Private Sub btnIniciarCarga_Click(sender As Object, e As EventArgs) Handles btnIniciarCarga.Click

        ' The RowCount guard must come first, because every step below reads CurrentRow.
        If dgvHojaRuta.RowCount = 0 Then Exit Sub

        ' Loading only starts when at least one comprobante already has a remito (remito_id > 0);
        ' otherwise the click does nothing.
        If CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).lstHojaRutaComprobante.Exists(Function(x) x.remito_id > 0) Then ' Chequear si hay por lo menos un remito

            ' Expands the bag detail and responsible panels; btnCancelarCarga and btnGuardarCarga
            ' collapse them again.
            spcDchaAbajo.Panel1Collapsed = False
            spcDetalleBulto.Panel2Collapsed = False

            Dim lstin As List(Of Integer) = New List(Of Integer)
            lstin.Add(dgvDetalle.Rows(0).Cells(colNroCodBolsa.Name).ColumnIndex)
            ' No bag row starts selected, because btnDescargarBolsa acts on the selected rows.
            dgvDetalle.ClearSelection()

            With cbxUsuarioResp
                .DisplayMember = "ApeyNom"
                .ValueMember = "id"
                .DataSource = ClsEnumerados.Instancia.lst_Usuario
            End With
            cbxUsuarioResp.SelectedValue = CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).usuario_responsable_id

            ' The responsible user is locked once any remito has lines, so changing it then
            ' requires the permission check in btnModificarResp_Click. The else branch unlocks the
            ' combo but does not change the button's visibility.
            If CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).lstHojaRutaComprobante.Exists(Function(x) x.remito_id > 0 AndAlso x.Remito.lst_RemitoLinea.Count > 0) Then
                cbxUsuarioResp.Enabled = False
                btnModificarResp.Visible = True
                btnModificarResp.Image = My.Resources.Resources.lock
            Else
                cbxUsuarioResp.Enabled = True
                btnModificarResp.Image = My.Resources.Resources.lock_open
            End If

        End If

    End Sub

    ''' <summary>
    ''' Undoes scans in memory: for each selected detail row, every remito line with that bag code
    ''' gets fecha_entrega reset to the default value for FechaHora's type. Nothing is saved until
    ''' btnGuardarCarga.
    ''' </summary>
    Private Sub btnDescargarBolsa_Click(sender As Object, e As EventArgs) Handles btnDescargarBolsa.Click

        If dgvDetalle.RowCount = 0 Then Return

        If dgvDetalle.SelectedCells.Count > 0 Then
            For Each dgvrDetalle As DataGridViewRow In dgvDetalle.SelectedRows
                ' vNroCodBolsa is read late-bound from the row's bound object.
                Dim bolsa As String = dgvrDetalle.DataBoundItem.vNroCodBolsa
                For Each i In CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).vListRemitoLinea.Where(Function(x) x.vBolsa.vCodigo = bolsa).ToList
                    i.fecha_entrega = CType(dbCOLUMNS.getDefaultValue(ClsVariablesSesion.Instancia.FechaHora.GetType), Date)
                Next
            Next
        End If

        ' Rebuilding the grid from the comprobantes recomputes each row's loaded state after the
        ' date changes.
        dgvDetalle.DataSource = Cls.ArmarHRC(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).lstHojaRutaComprobante)

    End Sub

    Private Sub btnHojaComprobantes_Click(sender As Object, e As EventArgs) Handles btnHojaComprobantes.Click

        ' When picking is in use, a sheet with any comprobante still at remito_id = 0 asks for
        ' confirmation first, and answering No cancels the print. Without picking,
        ' rptHojaComprobantes prints with no check.
        If parametro.GetValor("USA PICKEO", 0, "Determina si la empresa usa Pickeo para determinar ciertos comportamientos relacionados a la misma") = "1" Then

            If CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).lstHojaRutaComprobante.Exists(Function(x) x.remito_id = 0) Then ' Chequear si hay por lo menos un remito sin carga
                If MessageBox.Show("La HR seleccionada posee comprobantes sin cargar. ¿Desea imprimirla de todas formas?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            Dim frm As New FrmConsultaReports
            Dim r As New rptComprobanteHojaDeRuta
            r.CargarDatos(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta))
            frm.ReportViewer1.Report = r
            frm.ReportViewer1.RefreshReport()
            frm.Show()

        Else
            Dim frm As New FrmConsultaReports
            Dim r As New rptHojaComprobantes(ClsVariablesSesion.Instancia)
            r.CargarDatos(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta))
            frm.ReportViewer1.Report = r
            frm.ReportViewer1.RefreshReport()
            frm.Show()
        End If
    End Sub

    Private Sub btnProductosDevueltos_Click(sender As Object, e As EventArgs) Handles btnProductosDevueltos.Click
        Dim frm As New FrmConsultaReports
        Dim r As New rptHojaRutaLiquidacionProductosDevueltos(ClsVariablesSesion.Instancia)
        r.CargarDatos(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta))
        frm.ReportViewer1.Report = r
        frm.ReportViewer1.RefreshReport()
        frm.Show()
    End Sub


    ''' <summary>
    ''' This only unlocks the combo for a user authorised for "MODIFICAR RESPONSABLE CARGA"; the new
    ''' value is written later by btnGuardarCarga_Click.
    ''' </summary>
    Private Sub btnModificarResp_Click(sender As Object, e As EventArgs) Handles btnModificarResp.Click
        If ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "MODIFICAR RESPONSABLE CARGA", True, "", "Creado dinamicamente, agregar descripcion") Then
            btnModificarResp.Image = My.Resources.Resources.lock_open
            cbxUsuarioResp.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Changes the responsible user straight away in its own transaction, independent of the load
    ''' panel. FrmIngresar returns the chosen user in its Tag, and id is read late-bound.
    ''' </summary>
    Private Sub btnModifUsuarioResp_Click(sender As Object, e As EventArgs) Handles btnModifUsuarioResp.Click

        If dgvHojaRuta.CurrentRow Is Nothing Then Return

        If ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "MODIFICAR RESPONSABLE CARGA", True, "", "Creado dinamicamente, agregar descripcion") Then

            Dim lstIn = ClsEnumerados.Instancia.lst_Usuario
            Dim frm As New FrmIngresar("Indique responsable de la carga", "Responsable", lstIn, "id", "ApeyNom", "")
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim bln As Boolean = False
                Cls.IniciarTrn()
                Try
                    With CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta)
                        .usuario_responsable_id = CInt(frm.Tag.id)
                        .InsertUpdate(ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
                    End With
                    Cls.gettrn.Commit()
                    bln = True
                Catch ex As Exception
                    ' A failed save is rolled back and reported; the success message is then
                    ' skipped through bln.
                    Cls.gettrn.Rollback()
                    MessageBox.Show("Ha ocurrido un error al intentar guardar los datos.", "Error al Guardar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try

                If bln Then MessageBox.Show("Los datos se guardaron correctamente." + vbCrLf, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' The sheets are reloaded whether the save succeeded or not.
                btnBuscarHoja_Click(Nothing, Nothing)
            End If
        End If

    End Sub

    Private Sub btnComprobanteLiquidacionHR_Click(sender As Object, e As EventArgs) Handles btnComprobanteLiquidacionHR.Click
        Dim HojaRuta As hoja_ruta
        HojaRuta = dgvHojaRuta.CurrentRow.DataBoundItem
        Dim frm As New FrmConsultaReports
        Dim r As New rptHojaRutaLiquidar(ClsVariablesSesion.Instancia)
        r.CargarDatos(HojaRuta)
        frm.ReportViewer1.Report = r
        frm.ReportViewer1.RefreshReport()
        frm.Show()
    End Sub

    ''' <summary>
    ''' Enter in either date picker runs the same search as the search button.
    ''' </summary>
    Private Sub dtpDesdeHoja_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpDesdeHoja.KeyPress, dtpHastaHoja.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            btnBuscarHoja_Click(Nothing, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' Prints every comprobante of the sheet, not only the selected one. incluirTodo is True only
    ''' the first time a factura_id appears: if factura 15 is on three comprobantes, the first
    ''' prints with True and the other two with False.
    ''' </summary>
    Private Sub btnImprimirComprobantes_Click(sender As Object, e As EventArgs) Handles btnImprimirComprobantes.Click
        If dgvComprobantesHoja.CurrentRow Is Nothing Then Return
        If dgvDetalle.CurrentRow Is Nothing Then Return
        Dim hr As hoja_ruta = CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta)
        Dim lstFact As New List(Of Integer)
        For Each b As hoja_ruta_comprobante In hr.lstHojaRutaComprobante
            ' The lambdas below capture this local copy of the loop item.
            Dim hrc As hoja_ruta_comprobante = b
            Dim incluirTodo As Boolean = Not lstFact.Exists(Function(x) x = hrc.factura_id)
            imprimirHRC(b, incluirTodo)
            If Not lstFact.Exists(Function(y) y = hrc.factura_id) Then
                lstFact.Add(hrc.factura_id)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prints only the comprobantes returned by HRCsSeleccionados, each with incluirTodo left at
    ''' its default of True.
    ''' </summary>
    Private Sub btnImprimirComprobantes1_Click(sender As Object, e As EventArgs) Handles btnImprimirComprobantes1.Click
        If dgvDetalle.CurrentRow Is Nothing Then Return

        For Each b In HRCsSeleccionados()
            imprimirHRC(b)
        Next

    End Sub

    ''' <summary>
    ''' With a remito, the report gets Clone() results of the factura and remito and the caller's
    ''' incluirTodo. Without one, it gets the bound factura only, and incluirTodo is forced to True.
    ''' </summary>
    Private Sub imprimirHRC(hrc As hoja_ruta_comprobante, Optional incluirTodo As Boolean = True)
        If hrc Is Nothing Then Return

        Dim frm As New FrmConsultaReports
        Dim r As New rptFacturaRemito()

        If hrc.remito_id > 0 Then

            r.CargarDatos(hrc.Factura.Clone, hrc.Remito.Clone, True, incluirTodo, Nothing)
        Else
            r.CargarDatos(hrc.Factura, Nothing, True, True, Nothing)
        End If

        frm.ReportViewer1.Report = r
        frm.ReportViewer1.RefreshReport()
        ' ShowDialog blocks, so when called in a loop each report must be closed before the next
        ' one opens.
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Nothing is saved here; the reload replaces the grid data, leaving any unsaved scans
    ''' unwritten.
    ''' </summary>
    Private Sub btnCancelarCarga_Click(sender As Object, e As EventArgs) Handles btnCancelarCarga.Click
        spcDchaAbajo.Panel1Collapsed = True
        spcDetalleBulto.Panel2Collapsed = True
        btnBuscarHoja_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Saving needs a responsible user with id &gt; 0. In one transaction it writes the sheet, then
    ''' every remito line (which stores the scanned fecha_entrega values), and then may dispatch the
    ''' sheet.
    ''' </summary>
    Private Sub btnGuardarCarga_Click(sender As Object, e As EventArgs) Handles btnGuardarCarga.Click

        If cbxUsuarioResp.SelectedValue IsNot Nothing AndAlso cbxUsuarioResp.SelectedValue > 0 Then
            spcDchaAbajo.Panel1Collapsed = True
            spcDetalleBulto.Panel2Collapsed = True

            Dim Hoja As hoja_ruta = CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta)
            Dim blnDespachar As Boolean = False

            Cls.IniciarTrn()
            Try
                With Hoja
                    .usuario_responsable_id = CInt(cbxUsuarioResp.SelectedValue)
                    .InsertUpdate(ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)

                    For Each li In .vListRemitoLinea
                        li.Update(ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
                    Next

                    ' Dispatch is only offered when no comprobante lacks a remito and all are
                    ' marked vCargada. The question defaults to No.
                    If Not .lstHojaRutaComprobante.Exists(Function(x) x.remito_id = 0) Then 'si todos están cargados
                        If Not .lstHojaRutaComprobante.Exists(Function(x) x.vCargada = False) Then
                            If MessageBox.Show("¿Desea despachar la Hoja de Ruta?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                ' ActualizarHojaRuta runs inside the open transaction, so a later
                                ' exception also rolls back the dispatch.
                                If Cls.ActualizarHojaRuta(dgvHojaRuta.CurrentRow.DataBoundItem, True, True) Then
                                    blnDespachar = True
                                End If
                            End If
                        End If
                    End If

                End With
                Cls.gettrn.Commit()

            Catch ex As Exception
                ' Clearing the flag on error ensures no notifications are sent for a rolled-back
                ' dispatch.
                blnDespachar = False
                Cls.gettrn.Rollback()

                MessageBox.Show("Ha ocurrido un error al intentar guardar los datos.", "Error al Guardar", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

            ' Notifications run after the commit, so their failures cannot undo the saved
            ' dispatch; each block reports its own error.
            If blnDespachar Then

                Try
                    avisarHREnCamino()
                Catch ex As Exception
                    MessageBox.Show("Ha ocurrido un error. " & ex.Message, "Error al Guardar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try


                ' The order status update runs only when the session's configured project is
                ' elravan.
                If ClsVariablesSesion.Instancia.cfg.proyecto = cfg_Configuracion.cfg_proyecto.elravan Then
                    Try
                        cambiarEstadoPago()
                    Catch ex As Exception
                        MessageBox.Show("Ha ocurrido un error. " & ex.Message, "Error al Guardar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Try
                End If

            End If

            ' The reload runs after both success and error, collapsing to the refreshed sheet
            ' list.
            btnBuscarHoja_Click(Nothing, Nothing)


        Else
            MessageBox.Show("Debe indicar el usuario responsable de carga.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    Private Sub SubirHojaDeRutaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SubirHojaDeRutaToolStripMenuItem.Click
        ' Uploads straight away, with no parameter check or confirmation, and no handler for
        ' exceptions in this method.
        modWebServices.Alrero.ClsAlrero.SubirHojaRutaAlrero(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta))
    End Sub

    ''' <summary>
    ''' Enter scans a bag code: the first matching row (compared case-insensitively) that is not yet
    ''' loaded has every remito line with that bag code stamped with the session's FechaHora, then
    ''' the grid is rebuilt.
    ''' </summary>
    Private Sub txtBuscarBolsa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBuscarBolsa.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Then

            If dgvDetalle.RowCount > 0 AndAlso Not String.IsNullOrEmpty(txtBuscarBolsa.Text) Then

                Dim col As Integer = dgvDetalle.Columns(colNroCodBolsa.Name).Index
                ' ultimaPos stays 0, so every row passes the position test and only the code match
                ' matters.
                Dim ultimaPos As Integer = 0 ' Hago para buscar igual que en bulto
                Dim lider As Boolean = False


                ' The label text depends on the rows scanned. With no match, it reads "not found".
                ' With a match that is already loaded, it switches to "already loaded". If a later
                ' duplicate row is unloaded, that row is loaded and the label is hidden instead.
                Dim msgError As String = "* Bolsa no encontrada."

                For Each dgvrDetalle As DataGridViewRow In dgvDetalle.Rows
                    Try

                        If dgvrDetalle.Index >= ultimaPos AndAlso dgvrDetalle.Cells(col).Value IsNot Nothing AndAlso dgvrDetalle.Cells(col).Value.ToString.ToLower = txtBuscarBolsa.Text.ToLower Then
                            If Not dgvrDetalle.DataBoundItem.vCargada Then ' Si ya fue cargado no se vuelve  a cargar 

                                Dim bolsa = dgvrDetalle.DataBoundItem.vNroCodBolsa
                                For Each i In CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).vListRemitoLinea.Where(Function(x) x.vBolsa.vCodigo = bolsa).ToList
                                    i.fecha_entrega = ClsVariablesSesion.Instancia.FechaHora
                                Next

                                'Cargar a la lista VISIBLE del datagrid
                                dgvDetalle.DataSource = Cls.ArmarHRC(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).lstHojaRutaComprobante)
                                lider = True
                                lblProdNoEncontrado.Visible = False
                                ' The rebind has just replaced dgvDetalle's rows, so the loop must
                                ' not continue over the old collection.
                                Exit For ' importantisimo
                            Else
                                msgError = "* La bolsa ya se encuentra cargada."
                            End If

                        End If
                    Catch Exep As Exception
                        ' A failing row is reported and the scan goes on with the next row.
                        MessageBox.Show(Exep.Message)
                    End Try
                Next

                If Not lider Then
                    lblProdNoEncontrado.Visible = True
                    lblProdNoEncontrado.Text = msgError
                    lblProdNoEncontrado.ForeColor = Color.Red
                End If

                ' The box is cleared after every scan, found or not, ready for the next code.
                txtBuscarBolsa.Text = ""
            End If
        End If

    End Sub

    Private Sub EnviarSMSNotficacionesToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

#End Region

End Class
