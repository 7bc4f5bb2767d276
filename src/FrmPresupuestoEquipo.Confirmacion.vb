' Drives the confirmation side of the equipment quote form: validating the lines, the client and
' the equipment, then saving the quote inside one transaction. On the chosen button, the save can
' also generate a work order or a supervised agile order. `btnConfirmar_Click` is the main path:
' it runs `ValidateChildren`, asks for confirmation through `permiteSinEquipo`, fills
' `Cls.Presupuesto` from the controls, persists, commits or rolls back, then prints and either
' resets or closes the form. The other handlers edit the same shared `Cls.Presupuesto` (discount
' lines, line order, client data, expiry date lock, photo viewer) before that save.
Imports System.ComponentModel
Imports modEntidad
Imports modEstilos
Imports modEntities
Imports modFunciones
Imports modPermisos
Imports modImagenes
Imports modWebServices
Imports Telerik.ReportViewer.WinForms
Imports Telerik.Reporting
Imports modRecursos
Imports modServicios
Imports modVentas

Partial Public Class FrmPresupuestoEquipo
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

#End Region
#Region "Funciones"
    Private Sub dgvPresupuestoLinea_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles dgvPresupuestoLinea.Validating
        ' Fails validation when the quote has no lines, so `ValidateChildren` in the confirm
        ' handler returns False and nothing is saved.
        If Cls.Presupuesto.lstPresupuestoLinea.Count = 0 Then
            ErrorProvider1.SetError(dgvPresupuestoLinea, "Agregue al menos una línea")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(dgvPresupuestoLinea, Nothing)
        End If
    End Sub

    Private Sub btnBuscarCliente_Validating(sender As Object, e As CancelEventArgs) Handles btnBuscarCliente.Validating
        ' Fails only when there is neither a client nor loaded equipment; either one alone is
        ' enough to pass.
        If Cls.Presupuesto.Cliente.id = 0 And Cls.Presupuesto.Equipo.vDatosCargados = False Then
            ErrorProvider1.SetError(sender, "Indique el cliente")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(sender, Nothing)
        End If
    End Sub

    Private Sub btnModificarEquipo_Validating(sender As Object, e As CancelEventArgs) Handles btnModificarEquipo.Validating
        ' Same rule as the client button, checked from the equipment side, so each of the two
        ' buttons shows its own error icon when both are missing.
        If Not Cls.Presupuesto.Equipo.vDatosCargados And Cls.Presupuesto.Cliente.id = 0 Then
            ErrorProvider1.SetError(sender, "Cargue los datos del equipo")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(sender, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the user may go ahead with the save. With a client but no equipment, it
    ''' asks only if the parameter is 1 and otherwise allows the save directly. In every other case
    ''' it shows a general Yes/No prompt whose text depends on which button was pressed.
    ''' </summary>
    Private Function permiteSinEquipo(ByVal sender As Object) As Boolean
        'Si estamos en presupuesto de pos venta, primero permite buscar el cliente.
        'Si no tiene equipo y se vence el btnBuscarCliente, muestra la pantalla 
        '¿Est[a seguro de que desea generar el presupuesto sin equipo?
        'Si continua con si, continua, si no vuelve a la pantalla para seleccionar o cargar un equipo
        If Not Cls.Presupuesto.Equipo.vDatosCargados And Cls.Presupuesto.Cliente.id > 0 Then
            Dim posControl As New Point
            ' Positions the confirmation near the equipment textbox in screen terms by adding the
            ' parent's and the form's offsets, plus a fixed margin of 25 and 60 pixels.
            posControl.X = txtEquipo.Right + txtEquipo.Parent.Left + Me.Left + 25
            posControl.Y = txtEquipo.Bottom + txtEquipo.Parent.Top + Me.Top + 60
            Dim ParamConfirmacionSinEquipo As String = parametro.GetValor("PREGUNTA SI GUARDA PRESUPUESTO SIN EQUIPO", "0", "Si el valor es 1 entonces antes de guardar un presupuesto sin equipo pide confirmación, 0 para no pedir confirmación")
            ' `IsNumeric` guards the comparison of the string parameter with the number 1, so a
            ' non-numeric value skips the question and the save is allowed.
            If IsNumeric(ParamConfirmacionSinEquipo) AndAlso ParamConfirmacionSinEquipo = 1 Then
                Dim frmConfirmar As Form = _
                New FrmConfirmar(posControl, _
                                 "¿Está seguro de que desea guardar el presupuesto sin equipo?", _
                                 "Cliente: " & Cls.Presupuesto.vCliente, _
                                 MessageBoxButtons.YesNo, _
                                 MessageBoxDefaultButton.Button2, _
                                 False)
                ClsEstilo.AplicarEstilo(frmConfirmar, ClsVariablesSesion.Instancia)
                ' Any answer other than Yes falls through to the final `Return False`.
                If CType(frmConfirmar, FrmConfirmar).ShowDialog() = Windows.Forms.DialogResult.Yes Then
                    Return True
                End If
            Else
                Return True
            End If
        Else
            Dim mensaje As String = "¿Está seguro de que desea guardar el presupuesto"
            ' Example: from `btnGenerarOrden` the prompt reads "¿Está seguro de que desea guardar
            ' el presupuesto y generar ahora mismo la orden de trabajo?".
            If sender Is btnGenerarOrden Then mensaje += " y generar ahora mismo la orden de trabajo"
            If sender Is btnGenerarOrdenAgil Then mensaje += ", generar ahora mismo la orden de trabajo y colocarla como SUPERVISADA"
            mensaje += "?"
            If MessageBox.Show(mensaje, "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                Return True
            End If
        End If
        Return False
    End Function

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnAceptar.ButtonClick, _
                                                                             btnGenerarOrdenAgil.Click, btnGenerarOrden.Click

        'AutoLogin para presupuestos
        Dim objAutorizar As FrmAutorizar

        ' Captured before persisting, so the printing step further down knows whether this save
        ' created the quote.
        Dim EsNuevo As Boolean = Cls.Presupuesto.id = 0

        PedirDatosEquipo(False, False)

        'Valida control por control para todos los objetos que tengan asociado un validating event
        If ValidateChildren() AndAlso permiteSinEquipo(sender) Then
            Dim GuardaOTeMuestra As Boolean = (sender Is btnGenerarOrden) Or (sender Is btnGenerarOrdenAgil)
            'Mintis 16434
            'Solo lo pide si se activa el parametro (forzar que cargue el estado del equipo solo cuando se genere la orden)
            'o si esta mostrando precios
            If (cargarEstadoEquipo Or GuardaOTeMuestra) AndAlso Cls.Presupuesto.Equipo.vDatosCargados AndAlso _
                Not Cls.Presupuesto.EquipoEstadoPresupuesto.Equipo_estado.vDatosCargados AndAlso mostrarPrecios Then
                btnEstadoEquipo_Click(Nothing, Nothing)
            End If


            Dim clsSrv As New ClsServicios
            Dim validacion As Boolean = False
            ' Agile orders need extra checks before anything is written; each failure exits
            ' without opening a transaction.
            If sender Is btnGenerarOrdenAgil Then 'Mintis 16669 - Si la orden es AGIL, pedir o chequear que haya algun usuario 
                'que tenga el permiso recorriendo los menores jerarquias
                'Si no escanearon desde el sistema, entonces pide que escaneen
                objAutorizar = New FrmAutorizar(ClsVariablesSesion.Instancia, "ORDEN AGIL DESDE PRESUPUESTO", "")
                validacion = usuario_autorizado.EstaAutorizado("ORDEN AGIL DESDE PRESUPUESTO", 0)

                ' When the session user lacks the permission, the authorization dialog must return
                ' OK. Its `Tag` later supplies the supervising user.
                If Not validacion AndAlso objAutorizar.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                If Cls.Presupuesto.Cliente.id = 0 Then
                    MessageBox.Show("El Presupuesto para Orden Ágil requiere que se seleccione el cliente. Por favor seleccione uno.", "Falta Indicar Cliente", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If Cls.Presupuesto.lstPresupuestoLinea.Exists(Function(x) x.producto_id > 0) Then
                    ' Only lines tied to a product (`producto_id > 0`) are checked for stock;
                    ' discount lines and other lines without a product are ignored.
                    If Not Cls.CargarProductoStock(Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.producto_id > 0)) Then
                        MessageBox.Show("No puede aceptar el presupuesto y generar la orden agil porque no hay stock de algunos productos." & vbCrLf & "Revise el presupuesto por favor.", "Falta Stock", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            End If

            'Llena objeto a persistir
            With Cls.Presupuesto
                .nro_presupuesto = lblNroPresup.Text.Trim
                .observaciones = txtObservaciones.Text
                .entidad_id = .Cliente.id
                ' The payment method is taken from the selected combo item and its id copied,
                ' overriding any id set earlier by `SelectedIndexChanged`.
                .Forma_pago = cbxFormaPago.SelectedItem
                .forma_pago_id = .Forma_pago.id
                .fechahora = ClsMain.FechaHora
                ' The expiry date is stored as a "dd/MM/yyyy" text extra value rather than as a
                ' typed field.
                .setAdicional("vencimiento", Format(dtpFechaVencimiento.Value, "dd/MM/yyyy"))
                'Mintis 16520 para que no pierda el cliente sucursal asociado
                If (CDbl(parametro.GetValor("USA CLIENTE SUCURSAL", "0", "Si el sistema maneja sucursales para clientes")) = 1) Then
                    .cliente_sucursal_id = Cls.Presupuesto.cliente_sucursal_id
                End If
            End With

            Dim generoPre As Boolean = False
            Dim mensajeAdicional As String = ""

            ' Persisting the quote, generating the order and the optional SMS all share this
            ' transaction. An exception in any of them rolls everything back, and `generoPre`
            ' stays False.
            Cls.IniciarTrn()
            Try
                ' When `persistir` is False, the quote is not saved here, but orders can still be
                ' generated from it.
                If persistir Then
                    Cls.PersistirPresupuestoEquipo()
                End If

                If sender Is btnGenerarOrden Then
                    clsSrv.GenerarOrdenTrabajoDirecta(Cls.Presupuesto)
                End If


                If sender Is btnGenerarOrdenAgil Then

                    If validacion Then
                        ' The supervising user is the session user when already authorized,
                        ' otherwise the user who authorized through the dialog.
                        clsSrv.GenerarOrdenTrabajoDirectaYSupervisar(Cls.Presupuesto, ClsVariablesSesion.Instancia.Usuario)
                    Else
                        clsSrv.GenerarOrdenTrabajoDirectaYSupervisar(Cls.Presupuesto, objAutorizar.Tag.Usuario)
                    End If

                    If parametro.GetValor("USA_SMS_ORDEN_SUPERVISADA", "NO", "Indica si utiliza el servicio de envios de SMS. (Valors SI/NO") = "SI" Then
                        If MessageBox.Show("Desea enviar SMS de aviso de Orden Supervisada a el/los Cliente/s?", _
                                           "Mensaje OT Supervisada", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                            clsSrv.lst_Orden = Nothing
                            clsSrv.lst_Orden.Add(clsSrv.Orden)
                            ' The text returned from sending the SMS is appended to the success
                            ' message shown after the commit.
                            mensajeAdicional = clsSrv.EnviarSMSOrdenSupervisada(clsSrv.lst_Orden)
                        End If
                    End If

                End If

                Cls.gettrn.Commit()

                generoPre = True
                'el tag del form se usa para devolver el valor generado
                Me.Tag = Cls.Presupuesto
            Catch ex As Exception
                Cls.gettrn.Rollback()
                MessageBox.Show(My.Resources.ERROR_GUARDAR & vbCrLf & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

            If generoPre Then
                MessageBox.Show(My.Resources.EXITO_GUARDAR & vbCrLf & "Presupuesto Nro: " & Cls.Presupuesto.nro_presupuesto & IIf(mensajeAdicional.Length <> 0, mensajeAdicional, ""), "Éxito", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' Printing happens only for newly created quotes. A direct order prints the work
                ' order; the other two buttons print the quote only when prices are visible.
                If EsNuevo Then
                    If sender Is btnGenerarOrden Then
                        clsSrv.ImprimirOrdenEquipo(Me)
                    Else
                        If mostrarPrecios Then
                            Cls.ImprimirPresupuestoEquipo(Me, False, True)
                        End If
                    End If
                End If

                ' A non-modal form stays open for the next quote; a modal one returns OK to its
                ' caller.
                If Not Modal Then 'Si no es modal
                    ReiniciarPantalla()
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If

            End If
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        If MessageBox.Show("¿Está seguro de que desea salir?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            txtTrabajo.Select()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub ReiniciarPantalla()
        ' Replaces the whole quote state and reruns the Load handler so every control is refilled
        ' from the empty quote.
        Cls = New ClsPresupuesto

        FrmPresupuestoEquipo_Load(Me, New EventArgs)
    End Sub

    Private Sub FrmPresupuestoEquipo_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Forces closing to go ahead even if a Validating handler cancelled while focus left a
        ' control, so an invalid quote never traps the user in the form.
        e.Cancel = False
    End Sub

    Private Sub cbxFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxFormaPago.SelectedIndexChanged
        ' Keeps the id in step with the combo as the user changes it; the confirm handler sets it
        ' again from the selected item.
        Cls.Presupuesto.forma_pago_id = cbxFormaPago.SelectedValue

    End Sub

    Private Overloads Sub btnImagenes_Click(sender As Object, e As EventArgs) Handles btnImagenes.Click
        Dim fotos As List(Of foto)

        ' Pressing the button while the viewer is open closes it, so the button acts as a toggle.
        If sender Is btnImagenes AndAlso frmImg IsNot Nothing AndAlso frmImg.Visible Then
            frmImg.Close()
            frmImg = Nothing
            Exit Sub
        End If
        ' A new viewer opens only when the button itself is the sender; other callers only refresh
        ' a viewer that is already visible.
        If (frmImg Is Nothing OrElse Not frmImg.Visible) And sender Is btnImagenes Then
            frmImg = New modImagenes.FrmImagenes(True, False, "IMAGEN.", True, True, True, False, False, True)
            frmImg.Show()
        End If

        If frmImg IsNot Nothing AndAlso frmImg.Visible Then
            frmImg.Size = New Size(350, 250)
            fotos = New List(Of foto)

            ' Reloads the equipment from the textbox text so the photo matches what is currently
            ' typed.
            Cls.getEquipo(txtEquipo.Text, False, False)
            If Cls.Presupuesto.Equipo IsNot Nothing AndAlso Cls.Presupuesto.Equipo.modelo_id > 0 Then
                ' The model photo is fetched only when web service photos are enabled and the
                ' service is up; otherwise an empty list is loaded into the viewer.
                If fotosPorWebService And WebServiceFotosState Then
                    If Cls.Presupuesto.Equipo.Modelo.Foto IsNot Nothing Then
                        fotos.Add(Cls.Presupuesto.Equipo.Modelo.Foto)
                        ClsFoto.GetWsFotos(fotos, True)
                    End If
                End If

                frmImg.CargarImagenes(fotos)
            End If


        End If
    End Sub

    Private Sub btnModificarCliente_Click(sender As Object, e As EventArgs) Handles btnModificarCliente.Click
        'LLama al frmAsociado y si continta la ventana abierta con ok actualiza el nombre, sino sale
        Dim frmAsociadoCliente As FrmAsociado
        ' Editing is offered only once a client has been chosen.
        If Cls.Presupuesto.Cliente.id > 0 Then
            frmAsociadoCliente = New FrmAsociado(Cls.Presupuesto.Cliente)
            'Lo Carga En El Cliente Porque Este lo Carga Como Referencia
            Dim frmCliente As Form = ClsPermisos.loadForm(frmAsociadoCliente, False)
            frmCliente.MdiParent = Nothing
            If frmCliente.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The cached characteristic and phone lists are discarded after the edit so the
                ' old data is not reused, then the client label is validated again and
                ' redisplayed.
                Cls.Presupuesto.Cliente.lstEntidadCaracteristica = Nothing
                Cls.Presupuesto.Cliente.lst_Telefono = Nothing
                lblCliente_Validating(lblCliente, Nothing)
                MostrarCliente()
            End If
        End If
    End Sub
    Private Sub btnAgregarDescuentos_Click(sender As Object, e As EventArgs) Handles btnAgregarDescuentos.Click
        Dim PrecTot As Decimal = Cls.Presupuesto.vPrecioTotal
        Dim frmPromocion As Form
        ' The promotion dialog receives the current quote total so percentage discounts can be
        ' judged against it.
        frmPromocion = New DlgPromocion("FACTURA CLIENTE", 0.0, Cls.Presupuesto.vPrecioTotal, Nothing, True, False, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, False)
        frmPromocion = ClsPermisos.loadForm(frmPromocion, False)
        frmPromocion.MdiParent = Nothing
        If frmPromocion.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'Creo la nueva línea de presupuesto_linea cuyo id_producto es nulo y su promocion_linea_id tiene el detalle
            Dim npl As New presupuesto_linea
            With npl
                .Presupuesto = New presupuesto
                .cantidad = 1
                .PromocionLinea = frmPromocion.Tag
                .promocion_linea_id = .PromocionLinea.id
                .descripcion = .PromocionLinea.descripcion
                ' Example: a PORCENTAJE promotion of 10 on a total of 2500 gives a discount of
                ' 250. Any other type gives the fixed amount times quantity 1.
                If .PromocionLinea.tipo.ToUpper = "PORCENTAJE" Then
                    .descuento = (.PromocionLinea.descuento * Cls.Presupuesto.vPrecioTotal) / 100
                Else
                    .descuento = .PromocionLinea.descuento * .cantidad
                End If
            End With
            'Lo agrego en la lista de líneas para persistir y lo muestro
            Cls.Presupuesto.lstPresupuestoLinea.Add(npl)
            ' The grid shows every line except those marked "D", sorted by `vOrdenAdic`; the same
            ' rebinding is used after reordering.
            bgsLineas.DataSource = Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D").OrderBy(Function(x) x.vOrdenAdic).ToList
            bgsLineas.ResetBindings(False)
            dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)

        End If
    End Sub

    Private Sub LinkLblTelefono_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLblTelefono.LinkClicked

        If Cls.Presupuesto.Cliente.id > 0 Then

            Dim FrmTelefono As Form
            ' Opens the phone selection for the current client with the left panel collapsed and
            ' the send column hidden. The client display is refreshed after the dialog closes,
            ' whatever its result.
            FrmTelefono = New FrmTelefonoSeleccion(Cls.Presupuesto.Cliente.lst_Telefono, Cls.Presupuesto.Cliente.Entidad, True)
            ClsEstilo.AplicarEstilo(FrmTelefono, ClsVariablesSesion.Instancia)
            With CType(FrmTelefono, FrmTelefonoSeleccion)
                .SplitContainer1.Panel1Collapsed = True
                .dgvTelefonos.Columns("colSeleccionEnviar").Visible = False
                .ShowDialog()
                MostrarCliente()
            End With


        End If

    End Sub

    Private Sub DesbloquearFechaVencimiento(ByVal desbloquear As Boolean)
        If desbloquear Then
            ' Unlocking requires the "MODIFICAR VENCIMIENTO PRESUPUESTO" permission; locking never
            ' does. The icon always matches the picker's enabled state.
            If ClsPermisos.EstaAutorizadoPara _
                (ClsVariablesSesion.Instancia.Usuario, "MODIFICAR VENCIMIENTO PRESUPUESTO", True, "", "Creado dinamicamente, agregar descripcion") Then

                dtpFechaVencimiento.Enabled = True
                btnFechaVencimiento.Image = My.Resources.lock_open
            End If
        Else
            dtpFechaVencimiento.Enabled = False
            btnFechaVencimiento.Image = My.Resources.lock
        End If
    End Sub


    Private Sub btnFechaVencimiento_Click(sender As Object, e As EventArgs) Handles btnFechaVencimiento.Click
        ' Toggles by the picker's current state; if permission is refused, the date stays locked.
        If dtpFechaVencimiento.Enabled Then
            DesbloquearFechaVencimiento(False)
        Else
            DesbloquearFechaVencimiento(True)
        End If
    End Sub

    Private Sub btnArriba_Click(sender As Object, e As EventArgs) Handles btnArriba.Click
        If dgvPresupuestoLinea.SelectedRows.Count > 0 Then
            ' Moves the current line up, using the grid row index as its position.
            moverLineas(Cls.PresupuestoLinea, True, dgvPresupuestoLinea.CurrentRow.Index)
        End If
    End Sub

    Private Sub btnAbajo_Click(sender As Object, e As EventArgs) Handles btnAbajo.Click
        If dgvPresupuestoLinea.SelectedRows.Count > 0 Then
            ' Moves the current line down, using the grid row index as its position.
            moverLineas(Cls.PresupuestoLinea, False, dgvPresupuestoLinea.CurrentRow.Index)
        End If
    End Sub

    ''' <summary>
    ''' Swaps the current line's `nro_orden` with that of the lines at the neighbouring position.
    ''' This treats the grid row index as the `vOrdenAdic` value, so the displayed order must match
    ''' the stored order.
    ''' </summary>
    Private Sub moverLineas(ByVal pl As presupuesto_linea, ByVal subir As Boolean, ByVal posicion As Integer)
        If pl IsNot Nothing Then
            ' The predicate ignores the element, so this passes only when the list has lines and
            ' the row is not already first (moving up) or last (moving down).
            If Cls.Presupuesto.lstPresupuestoLinea.Exists(Function(x) If(subir, posicion <> 0, posicion <> dgvPresupuestoLinea.RowCount - 1)) Then
                Dim intOrdenDocumento As Integer = posicion
                Dim intOrdenIntercambiar As Integer = 0

                If subir Then
                    intOrdenIntercambiar = posicion - 1
                Else
                    intOrdenIntercambiar = posicion + 1
                End If

                'Intercambio el orden en la coleccion de docuemntos gestionados
                Dim coleccionPrese As List(Of presupuesto_linea) = _
                Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.vOrdenAdic = intOrdenIntercambiar)

                'Proceso la coleccion
                For Each item As presupuesto_linea In coleccionPrese
                    item.setAdicional("nro_orden", intOrdenDocumento)
                Next
                pl.setAdicional("nro_orden", intOrdenIntercambiar)

                bgsLineas.DataSource = Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D").OrderBy(Function(x) x.vOrdenAdic).ToList
                bgsLineas.ResetBindings(False)
                dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)
                txtProducto.SelectAll()
            End If
        End If
    End Sub
#End Region

End Class
