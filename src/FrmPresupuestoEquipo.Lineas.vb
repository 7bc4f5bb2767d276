' Handles the equipment code, the equipment state and the context-menu edits on the budget-line
' grid of the budget form. The shared working state lives in Cls: Cls.Presupuesto with its
' lstPresupuestoLinea, and Cls.PresupuestoLinea, the line selected in the grid, which the
' SelectionChanged handler keeps in step with bgsLineas. The description, price and discount
' actions ask for a quantity and may split the selected line. When fewer units than the whole are
' chosen, a clone holding the rest is appended as a new row with the next order number, and the
' selected line keeps the chosen units with the change. After each change
' RefrescarDgvPresupuestoLinea rebinds the grid from the list and resyncs the current line.
Imports System.ComponentModel
Imports System.Math
Imports modEntities
Imports modEstilos
Imports modFunciones
Imports modPermisos
Imports modStock
Imports modVentas
Imports Telerik.WinControls.UI


Partial Public Class FrmPresupuestoEquipo
    Inherits System.Windows.Forms.Form


    Private Sub txtEquipo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEquipo.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            ' abrirForm is False when the event comes from txtEquipo itself, and True only when
            ' this handler is invoked with some other sender.
            PedirDatosEquipo(sender IsNot txtEquipo)

            txtTrabajo.Select()
            ' Suppressing the key press keeps the Enter or Tab from being processed again after
            ' focus has already moved to txtTrabajo.
            e.SuppressKeyPress = True
        End If
        ' Runs on every key, not only Enter or Tab, and passes no event args, so txtEquipo_KeyUp
        ' must tolerate e being Nothing.
        txtEquipo_KeyUp(Me, Nothing)
    End Sub

    Private Sub btnEstadoEquipo_Click(sender As System.Object, e As System.EventArgs) Handles btnEstadoEquipo.Click

        ' The permission result only matters when the state being opened is already saved (id >
        ' 0).
        Dim SinPermiso = Not usuario_autorizado.EstaAutorizado("MODIFICAR ESTADO DEL EQUIPO", "Permite modificar un estado del equipo ya cargado.", 0)
        With Cls.Presupuesto

            Dim mostrarForm As Boolean = False
            ' A link counts as existing when it was saved (presupuesto_id > 0) or was set earlier
            ' in this session to point to this very budget object, which covers budgets not yet
            ' saved.
            If .EquipoEstadoPresupuesto.presupuesto_id > 0 OrElse .EquipoEstadoPresupuesto.Presupuesto Is Cls.Presupuesto Then
                'Existe
                Cls.EquipoEstado = .EquipoEstadoPresupuesto.Equipo_estado
                mostrarForm = True
            Else
                'No Existe
                Cls.EquipoEstado = Cls.getEquipoEstado(.Equipo, Nothing)
                Cls.EquipoEstado.EstadoFila = "N"
                Cls.EquipoEstado.id = 0
                Cls.EquipoEstado.fechahora = ClsMain.FechaHora
                mostrarForm = True
            End If

            If mostrarForm Then
                Dim frm As Form
                ' A saved state opened by a user without the permission uses the single-argument
                ' constructor; every other case passes an extra False.
                If Cls.EquipoEstado.id > 0 And SinPermiso Then
                    frm = ClsPermisos.loadForm(New FrmEquipoEstado(Cls.EquipoEstado), False)
                Else
                    frm = ClsPermisos.loadForm(New FrmEquipoEstado(Cls.EquipoEstado, False), False)
                End If

                ' WinForms does not allow ShowDialog on an MDI child, so the parent is cleared
                ' before showing the form modally.
                frm.MdiParent = Nothing

                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The next lines set members right after assigning Nothing, so they depend on
                    ' the property supplying a new link object when it is empty.
                    .EquipoEstadoPresupuesto = Nothing
                    .EquipoEstadoPresupuesto.Equipo_estado = Cls.EquipoEstado
                    .EquipoEstadoPresupuesto.Presupuesto = Cls.Presupuesto

                    ' A budget with id 0 has not been saved, so its state link is marked for
                    ' insert ("N"); otherwise it is marked for update ("U").
                    If Cls.Presupuesto.id = 0 Then
                        .EquipoEstadoPresupuesto.EstadoFila = "N"
                    Else
                        .EquipoEstadoPresupuesto.EstadoFila = "U"
                    End If
                End If
            End If

        End With

    End Sub

    Private Sub PedirDatosEquipo(ByVal abrirForm As Boolean, Optional ByVal controlarDatosCaragos As Boolean = True)

        ' All spaces are removed, not just the outer ones; for example "AB 12 3" is looked up as
        ' "AB123".
        txtEquipo.Text = txtEquipo.Text.Replace(" ", "")

        Cls.getEquipo(txtEquipo.Text, abrirForm, controlarDatosCaragos)

        MostrarEquipo()
        MostrarCliente()

        ' Selecting only when not already focused avoids firing focus events again when the caller
        ' has already moved there.
        If txtTrabajo.Focused = False Then
            txtTrabajo.Select()
        End If

    End Sub


    Private Sub dgvPresupuestoLinea_SelectionChanged(sender As Object, e As EventArgs) Handles dgvPresupuestoLinea.SelectionChanged
        ' A position outside 0..Count-1, such as -1 on an empty grid, clears the current line, so
        ' handlers that read Cls.PresupuestoLinea check the grid's CurrentRow first.
        If bgsLineas.Position > -1 AndAlso bgsLineas.Position < bgsLineas.Count Then
            Cls.PresupuestoLinea = bgsLineas(bgsLineas.Position)
        Else
            Cls.PresupuestoLinea = Nothing
        End If
    End Sub

    Private Sub cmsLineas_Opening(sender As Object, e As CancelEventArgs) Handles cmsLineas.Opening

        ' With no current row the menu does not open at all.
        If dgvPresupuestoLinea.CurrentRow Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If


        ' Every item starts disabled, so any item not re-enabled below stays off; when prices are
        ' hidden only the remove-line action is turned on.
        For Each it In cmsLineas.Items
            DirectCast(it, ToolStripItem).Enabled = False
        Next
        With Cls.PresupuestoLinea
            If mostrarPrecios Then
                ' Three ways a line's description can be edited: a product that
                ' ClsPresupuesto.ProductoModificable accepts, a price item whose marca contains
                ' "DESCRIPCION MODIFICABLE" in any case, or a promotion line with no product and
                ' no price item.
                Dim esProductoModificable As Boolean = .producto_id > 0 AndAlso modServicios.ClsPresupuesto.ProductoModificable(.Producto)
                Dim lpDescripcionModificable As Boolean = .trabajo_precio_id > 0 AndAlso .TrabajoPrecio.marca.ToUpper.Contains("DESCRIPCION MODIFICABLE")
                Dim promoLibre As Boolean = .promocion_linea_id > 0 AndAlso .producto_id = 0 AndAlso .trabajo_precio_id = 0

                ' A nonzero vOrden.id disables every editing action in this branch, whatever the
                ' flags say.
                btnModificarDescripcion.Enabled = .vOrden.id = 0 AndAlso (
                                                 lpDescripcionModificable Or promoLibre _
                                                  Or esProductoModificable)

                Dim esTrabajoModificable As Boolean = esProductoModificable OrElse (Cls.PresupuestoLinea.trabajo_precio_id > 0 AndAlso Cls.PresupuestoLinea.TrabajoPrecio.marca.ToUpper.Contains("PRECIO MODIFICABLE"))
                btnModificarPrecio.Enabled = If(.vOrden.id <> 0, False, esTrabajoModificable)
                ' The price action is hidden as well as disabled when it does not apply.
                btnModificarPrecio.Visible = btnModificarPrecio.Enabled
                btnQuitarLinea.Enabled = .vOrden.id = 0
                ' Discount and surcharge need a positive unit price.
                btnDescuento.Enabled = .vOrden.id = 0 And .precio > 0
                btnRecargo.Enabled = .vOrden.id = 0 And .precio > 0
                btnQuitarPromo.Enabled = .vOrden.id = 0

                ' A positive descuento is a discount and a negative one a surcharge; for example
                ' -50 labels the item "Quitar Recargo". A line that already has one offers only
                ' its removal, and only when the line has a product or a price item.
                If .descuento <> 0 Then
                    btnQuitarPromo.Visible = .trabajo_precio_id > 0 Or .producto_id > 0
                    btnQuitarPromo.Text = "Quitar " & IIf(.descuento > 0, "Descuento", "Recargo")
                    btnRecargo.Visible = False
                    btnDescuento.Visible = False
                Else
                    btnQuitarPromo.Visible = False
                    ' Without a discount or surcharge, both actions show for products and for
                    ' lines whose price cannot be edited.
                    btnRecargo.Visible = (.producto_id > 0 Or Not esTrabajoModificable)
                    btnDescuento.Visible = (.producto_id > 0 Or Not esTrabajoModificable)
                End If
            Else
                btnQuitarLinea.Enabled = True
            End If

        End With

    End Sub

    Private Sub btnModificarDescripcion_Click(sender As Object, e As EventArgs) Handles btnModificarDescripcion.Click
        With Cls.PresupuestoLinea
            ' The menu conditions are checked again here because the double-click handler calls
            ' this method directly, bypassing the menu.
            If Cls.SePuedeModificarLinea AndAlso ((.trabajo_precio_id > 0 AndAlso .TrabajoPrecio.marca.ToUpper.Contains("DESCRIPCION MODIFICABLE")) _
              Or (.promocion_linea_id > 0 AndAlso .producto_id = 0 AndAlso .trabajo_precio_id = 0) _
              Or modServicios.ClsPresupuesto.ProductoModificable(.Producto)) Then

                ' FrmIngresar returns the entered value in its Tag, which is read once both
                ' dialogs are accepted.
                Dim frmIngreso As New FrmIngresar("Indique la nueva descripción para:  " & Cls.PresupuestoLinea.vDescripcionOriginal & ".", "Descripción", Cls.PresupuestoLinea.descripcion, "S", Nothing, True, True)
                ClsEstilo.AplicarEstilo(frmIngreso, ClsVariablesSesion.Instancia)
                Application.DoEvents()

                If frmIngreso.ShowDialog = DialogResult.OK Then

                    Dim tipoIngreso = "I"
                    ' Quantity entry allows decimals ("D") only for non-stock products when the
                    ' parameter "PRODUCTO CANTIDAD CON DECIMALES" is "SI"; otherwise it takes
                    ' integers ("I").
                    If .producto_id > 0 AndAlso Not .Producto.es_producto_stk AndAlso parametro.GetValor("PRODUCTO CANTIDAD CON DECIMALES", "NO", "SI: si es sistema maneja cantidades de productos con decimales, NO: si solo maneja cantidades entera").Equals("SI") Then
                        tipoIngreso = "D"
                    End If

                    Dim frmIngresarCant As New FrmIngresar("Indique a cuántas unidades de la línea desea asignar esta descripción", "Indicar Descripción", Cls.PresupuestoLinea.cantidad, tipoIngreso, Cls.PresupuestoLinea.cantidad, True, True)
                    ClsEstilo.AplicarEstilo(frmIngresarCant, ClsVariablesSesion.Instancia)
                    Application.DoEvents()
                    If frmIngresarCant.ShowDialog = DialogResult.OK Then
                        ' Tag is an Object, so the comparisons and arithmetic with cant below are
                        ' late bound.
                        Dim cant = frmIngresarCant.Tag
                        If cant > 0 Then

                            ' Split example: a line of 5 units and cant 2 leaves a clone with 3
                            ' units and the old description as a new row (id 0, "N"), while the
                            ' selected line becomes 2 units with the new description.
                            If cant <> Cls.PresupuestoLinea.cantidad Then
                                Dim nroOrden As Integer = 0
                                If Cls.Presupuesto.lstPresupuestoLinea.Any Then
                                    ' The new row's order number is one past the highest
                                    ' vOrdenAdic in the whole list, rows marked "D" included, or 1
                                    ' when the list is empty.
                                    nroOrden = Cls.Presupuesto.lstPresupuestoLinea.Max(Function(x) x.vOrdenAdic) + 1
                                Else
                                    nroOrden = 1
                                End If

                                Dim plNew = Cls.PresupuestoLinea.Clone
                                plNew.cantidad -= cant
                                plNew.id = 0 : plNew.EstadoFila = "N"
                                plNew.setAdicional("nro_orden", nroOrden)

                                Cls.Presupuesto.lstPresupuestoLinea.Add(plNew)

                            End If
                            Cls.PresupuestoLinea.cantidad = cant

                            Cls.PresupuestoLinea.descripcion = frmIngreso.Tag

                            RefrescarDgvPresupuestoLinea()
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub btnModificarPrecio_Click(sender As Object, e As EventArgs) Handles btnModificarPrecio.Click

        With Cls.PresupuestoLinea
            If dgvPresupuestoLinea.CurrentRow Is Nothing Then
                'no hace nada
            ElseIf (.producto_id > 0 AndAlso modServicios.ClsPresupuesto.ProductoModificable(.Producto)) OrElse (.trabajo_precio_id > 0 AndAlso .TrabajoPrecio.marca.ToUpper.Contains("PRECIO MODIFICABLE")) Then

                ' The dialog opens with the current unit price rounded to 2 decimals and takes a
                ' decimal value.
                Dim frmIngreso As New FrmIngresar(.descripcion, "Precio Unitario", Math.Round(.precio, 2), "D", Nothing, False, False)
                ClsEstilo.AplicarEstilo(frmIngreso, ClsVariablesSesion.Instancia)
                Application.DoEvents()
                If frmIngreso.ShowDialog = DialogResult.OK Then
                    'Si se presupuesta un Producto sin control de Stock permite ingresar la cantidad con decimales
                    Dim tipoIngreso = "I"
                    ' Decimal quantities apply only to lines without a price item whose product is
                    ' not stock-controlled, as decided by
                    ' ClsProductoCantidad.UsaProductoCantidadDecimales.
                    If .trabajo_precio_id = 0 Then
                        If Not .Producto.es_producto_stk AndAlso ClsProductoCantidad.UsaProductoCantidadDecimales Then tipoIngreso = "D"
                    End If

                    Dim frmIngresarCant As New FrmIngresar("Indique a cuántas unidades de la línea desea asignar este precio", "Indicar Precio", Cls.PresupuestoLinea.cantidad, tipoIngreso, Cls.PresupuestoLinea.cantidad, True, True)
                    ClsEstilo.AplicarEstilo(frmIngresarCant, ClsVariablesSesion.Instancia)
                    Application.DoEvents()
                    If frmIngresarCant.ShowDialog = DialogResult.OK Then
                        Dim cant = frmIngresarCant.Tag
                        If cant > 0 Then

                            If cant <> Cls.PresupuestoLinea.cantidad Then
                                Dim nroOrden As Integer = 0
                                If Cls.Presupuesto.lstPresupuestoLinea.Any Then
                                    nroOrden = Cls.Presupuesto.lstPresupuestoLinea.Max(Function(x) x.vOrdenAdic) + 1
                                Else
                                    nroOrden = 1
                                End If

                                Dim plNew = Cls.PresupuestoLinea.Clone
                                plNew.cantidad -= cant
                                plNew.id = 0 : plNew.EstadoFila = "N"
                                plNew.setAdicional("nro_orden", nroOrden)

                                Cls.Presupuesto.lstPresupuestoLinea.Add(plNew)

                            End If
                            Cls.PresupuestoLinea.cantidad = cant

                            Cls.PresupuestoLinea.precio = frmIngreso.Tag
                        End If
                        ' The grid is refreshed once the quantity dialog is accepted, even when
                        ' the quantity entered was zero or less and nothing changed.
                        RefrescarDgvPresupuestoLinea()
                    End If
                End If
            End If
        End With

    End Sub

    Private Sub dgvPresupuestoLinea_DoubleClick(sender As Object, e As EventArgs) Handles dgvPresupuestoLinea.DoubleClick
        ' Double-click edits the description only while prices are shown; the called handler
        ' applies its own checks.
        If dgvPresupuestoLinea.CurrentRow IsNot Nothing AndAlso mostrarPrecios Then
            btnModificarDescripcion_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnDescuento_Click(sender As Object, e As EventArgs) Handles btnDescuento.Click
        AgregarPromocionLinea(True)
    End Sub

    Private Sub btnRecargo_Click(sender As Object, e As EventArgs) Handles btnRecargo.Click
        AgregarPromocionLinea(False)
    End Sub

    ''' <summary>
    ''' descuento True asks for a discount and False for a surcharge; the two flags passed to
    ''' DlgPromocion are always opposite. The chosen promocion_linea comes back in the dialog's Tag.
    ''' </summary>
    Private Sub AgregarPromocionLinea(ByVal descuento As Boolean)
        If Cls.SePuedeModificarLinea Then
            Dim frm As Form = ClsPermisos.loadForm(New DlgPromocion("FACTURA CLIENTE", Cls.PresupuestoLinea.vDescuentoUnitario, Cls.PresupuestoLinea.precio, Cls.PresupuestoLinea.PromocionLinea, descuento, Not descuento, Cls.PresupuestoLinea.Producto, Nothing, Cls.Presupuesto.Cliente.Entidad, Cls.PresupuestoLinea.Producto.MarKa, True, Nothing, Nothing, False), False)
            frm.MdiParent = Nothing
            If frm.ShowDialog = DialogResult.OK Then

                Dim canf = modVentas.ClsFacturaVta.getCantidad(Cls.PresupuestoLinea.cantidad, "Indicar Promoción", "Indique a cuántas unidades de la línea desea indicar " & IIf(descuento, "el descuento", "el recargo"))
                ' A quantity of zero or less leaves the line unchanged.
                If canf > 0 Then
                    Dim mismaCantidad = canf = Cls.PresupuestoLinea.cantidad
                    If Not mismaCantidad Then
                        Dim nroOrden As Integer = 0
                        If Cls.Presupuesto.lstPresupuestoLinea.Any Then
                            nroOrden = Cls.Presupuesto.lstPresupuestoLinea.Max(Function(x) x.vOrdenAdic) + 1
                        Else
                            nroOrden = 1
                        End If

                        ' Same split as in the description and price edits: the clone keeps the
                        ' remaining units without the new promotion.
                        Dim plNew = Cls.PresupuestoLinea.Clone
                        plNew.cantidad -= canf
                        plNew.id = 0 : plNew.EstadoFila = "N"
                        plNew.setAdicional("nro_orden", nroOrden)

                        Cls.Presupuesto.lstPresupuestoLinea.Add(plNew)
                    End If

                    With Cls.PresupuestoLinea
                        .cantidad = canf
                        .PromocionLinea = DirectCast(frm.Tag, promocion_linea)
                        .promocion_linea_id = .PromocionLinea.id

                        ' For "PORCENTAJE" the amount is rate × vTotalSinPromo / 100; for example
                        ' 10 on 2000 gives 200. Otherwise it is an amount per unit, so 15 on 4
                        ' units gives 60. Either way it is computed after cantidad is set, so it
                        ' covers only the units kept.
                        If .PromocionLinea.tipo.ToUpper = "PORCENTAJE" Then
                            .descuento = (.PromocionLinea.descuento * .vTotalSinPromo) / 100
                        Else
                            .descuento = (.PromocionLinea.descuento * .cantidad)
                        End If

                    End With

                    RefrescarDgvPresupuestoLinea()

                End If
            End If
        End If
    End Sub

    Private Sub btnQuitarPromo_Click(sender As Object, e As EventArgs) Handles btnQuitarPromo.Click
        With Cls.PresupuestoLinea

            ' The selected line carries a nonzero descuento here, so it can never match the
            ' undiscounted-line search below.
            If dgvPresupuestoLinea.CurrentRow IsNot Nothing AndAlso .descuento <> 0 Then

                Dim canf = modVentas.ClsFacturaVta.getCantidad(Cls.PresupuestoLinea.cantidad, "Indicar Cantidad", "Indique a cuántas unidades de la línea desea indicar " & IIf(.descuento > 0, "el descuento", "el recargo"))
                If canf > 0 Then
                    Dim mismaCantidad = canf = Cls.PresupuestoLinea.cantidad
                    ' A match needs the same product and price item and no discount; when several
                    ' lines match, Find takes the first one.
                    Dim yaExisteMismoProducto = Cls.Presupuesto.lstPresupuestoLinea.Exists(Function(x) x.producto_id = Cls.PresupuestoLinea.producto_id And x.trabajo_precio_id = Cls.PresupuestoLinea.trabajo_precio_id And x.descuento = 0)

                    If Not mismaCantidad Then
                        If yaExisteMismoProducto Then
                            ' The units taken off the promotion are merged into the existing
                            ' undiscounted line instead of starting a new row.
                            Cls.Presupuesto.lstPresupuestoLinea.Find(Function(x) x.producto_id = Cls.PresupuestoLinea.producto_id And x.trabajo_precio_id = Cls.PresupuestoLinea.trabajo_precio_id And x.descuento = 0).cantidad += canf

                        Else
                            Dim nroOrden As Integer = 0
                            If Cls.Presupuesto.lstPresupuestoLinea.Any Then
                                nroOrden = Cls.Presupuesto.lstPresupuestoLinea.Max(Function(x) x.vOrdenAdic) + 1
                            Else
                                nroOrden = 1
                            End If

                            Dim plNew = Cls.PresupuestoLinea.Clone
                            plNew.cantidad = canf
                            plNew.id = 0 : plNew.EstadoFila = "N"
                            plNew.PromocionLinea = Nothing : plNew.promocion_linea_id = 0
                            plNew.descuento = 0

                            plNew.setAdicional("nro_orden", nroOrden)

                            Cls.Presupuesto.lstPresupuestoLinea.Add(plNew)
                        End If

                        ' The units that stay keep the promotion, and its amount is recomputed for
                        ' them; for example 4 units at 15 each with 1 removed leaves 3 units and a
                        ' descuento of 45.
                        .cantidad -= canf

                        If .PromocionLinea.tipo.ToUpper = "PORCENTAJE" Then
                            .descuento = (.PromocionLinea.descuento * .vTotalSinPromo) / 100
                        Else
                            .descuento = (.PromocionLinea.descuento * .cantidad)
                        End If

                    ' When all units lose the promotion, they are either merged into the matching
                    ' line, with this line taken out of the list outright rather than marked "D",
                    ' or the promotion is cleared on the line itself.
                    ElseIf .cantidad = canf Then

                        If yaExisteMismoProducto Then
                            Cls.Presupuesto.lstPresupuestoLinea.Find(Function(x) x.producto_id = Cls.PresupuestoLinea.producto_id And x.trabajo_precio_id = Cls.PresupuestoLinea.trabajo_precio_id And x.descuento = 0).cantidad += .cantidad
                            Cls.Presupuesto.lstPresupuestoLinea.Remove(Cls.PresupuestoLinea)
                        Else
                            .descuento = 0
                            .PromocionLinea = Nothing : .promocion_linea_id = 0
                        End If
                    End If
                End If
                ' The grid is refreshed whenever the line had a discount, even if the quantity
                ' entered was zero or less.
                RefrescarDgvPresupuestoLinea()
            End If

        End With
    End Sub

    Private Sub btnQuitarLinea_Click(sender As Object, e As EventArgs) Handles btnQuitarLinea.Click
        With Cls.PresupuestoLinea
            ' Lines with a product or price item are removed through Cls.QuitarLinea, and the grid
            ' is refreshed only when it returns True. Other lines with a nonzero descuento are
            ' marked "D", which the refresh filter then hides.
            If .trabajo_precio_id > 0 Or .producto_id > 0 Then
                If Cls.QuitarLinea Then
                    RefrescarDgvPresupuestoLinea()
                End If
            Else
                If dgvPresupuestoLinea.CurrentRow IsNot Nothing AndAlso .descuento <> 0 Then
                    Cls.PresupuestoLinea.EstadoFila = "D"
                    RefrescarDgvPresupuestoLinea()
                End If
            End If
        End With
    End Sub

    Private Sub RefrescarDgvPresupuestoLinea()
        ' Each refresh binds a new list that leaves out rows marked "D" and is sorted by
        ' vOrdenAdic, so edits made directly to lstPresupuestoLinea appear only after this runs.
        bgsLineas.DataSource = _
             (From x In Cls.Presupuesto.lstPresupuestoLinea Where x.EstadoFila <> "D" Order By x.vOrdenAdic).ToList
        ' False because only the values changed, not the columns.
        bgsLineas.ResetBindings(False)
        ' Rebinding can move the position, so the current line is resynced at once.
        dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)
    End Sub

    Private Sub lblCliente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles lblCliente.Validating
        ' Both providers are cleared first so no stale message remains. Only a selected customer
        ' (id > 0) can raise an error, with the message filled in by TieneDatosObligatorios.
        ' e.Cancel is never set, so focus can still leave.
        ErrorProvider1.SetError(DirectCast(sender, Control), Nothing)
        erpAdvertencia.SetError(DirectCast(sender, Control), Nothing)

        Dim msgError As String = ""
        If Cls.Presupuesto.Cliente.id > 0 Then
            If Not cliente.TieneDatosObligatorios(Cls.Presupuesto.Cliente, msgError) Then
                ErrorProvider1.SetError(DirectCast(sender, Control), msgError)
                Exit Sub
            End If
        Else
            ErrorProvider1.SetError(DirectCast(sender, Control), Nothing)
        End If
    End Sub

    Private Sub txtEquipo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEquipo.Validating
        erpAdvertencia.SetError(DirectCast(sender, Control), Nothing)
        ' A blank or whitespace-only code gets a warning through erpAdvertencia, not an error, and
        ' validation is not cancelled.
        If txtEquipo.Text.Trim.Length = 0 Then
            erpAdvertencia.SetError(DirectCast(sender, Control), "Si el presupuesto es para un equipo, indique el código.")
        End If
    End Sub


End Class
