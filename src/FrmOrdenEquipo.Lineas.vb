' Handles the lines of a service order: it adds work items and products, annuls lines with a
' required reason, and saves the order. The grid's selection handler copies the selected row's
' bound work and product objects into Cls.orden_trabajo and Cls.orden_producto_stk. The context
' menu and the annul handler then read those fields, so a row must be selected before they run.
' Adding or annulling changes the lists held on Cls.Orden and then calls ActualizarSource to
' rebuild the grid. Saving validates the child controls, copies header fields into Cls.Orden, and
' persists the equipment and the order in one transaction before printing and closing.
Imports modEntities
Imports modEntidad
Imports modEstilos
Imports modFunciones
Imports modPermisos
Imports modServicios
Imports modStock
Imports modVentas

Partial Public Class FrmOrdenEquipo
    Inherits System.Windows.Forms.Form

#Region "Trabajos y productos"
    ''' <summary>
    ''' Annuls the selected line instead of removing it. Work lines and stock-product lines stamp
    ''' the first N entries of the row with the time and reason. A non-stock product line is split
    ''' instead: a cloned entry holding the annulled quantity is appended, and the original keeps
    ''' the rest.
    ''' </summary>
    Private Sub btnAnularTrabajo_Click(sender As Object, e As EventArgs) Handles btnAnularTrabajo.Click
        ' The reason dialog is built once here and shown in whichever branch runs, after the
        ' quantity is chosen; its Tag carries the text the user entered.
        Dim v As New FrmIngresar("Indique el motivo de la anulación.", "Motivo", "", "V"c, 0D, True, True)
        ClsEstilo.AplicarEstilo(v, ClsVariablesSesion.Instancia)
        ' A trabajo_precio_id above zero marks the selected row as a work line; the value comes
        ' from dgvLineas_SelectionChanged.
        If Cls.orden_trabajo.trabajo_precio_id > 0 Then
            'el trabajo no se quita, se anula
            'para mantener un historial de lo que se valora, se estima y se factura
            'es necesario que el motivo de la anulación se pida SI O SI, por lo que el trabajo solo se puede anular
            'de a uno a la vez
            Dim s As Integer = 0
            If Cls.Orden.lst_OrdenTrabajo.Any Then
                ' The group number is one above the highest vOrdenAdic in use, so units split off
                ' from their row get their own group; with no work lines it starts at 1.
                s = Cls.Orden.lst_OrdenTrabajo.Max(Function(x) x.vOrdenAdic) + 1
            Else
                s = 1
            End If
            ' The colLstOT cell of the row holds the individual work entries grouped into this
            ' grid row.
            Dim lst = CType(dgvLineas.CurrentRow.Cells(colLstOT.Index).Value, List(Of orden_trabajo))
            ' getCantidad returns how many entries to annul; the loop below indexes lst by
            ' position, so it annuls the first cant entries.
            Dim cant As Integer = ClsFacturaVta.getCantidad(lst, "Anular", "Indique cuántas unidades de la línea desea anular")
            If v.ShowDialog = DialogResult.OK Then
                Dim motivo As String = v.Tag
                Dim ahora = modEntities.ClsMain.FechaHora
                ' For example, a row grouping 3 entries with 2 annulled marks lst(0) and lst(1)
                ' and, because 2 differs from 3, tags them with nro_orden s so they show apart
                ' from the remaining entry; annulling all 3 adds no nro_orden.
                For i As Integer = 1 To cant
                    With lst(i - 1)
                        .anulado = ahora
                        .setAdicional("anulado_motivo", motivo)
                        If cant <> lst.Count Then
                            .setAdicional("nro_orden", s)
                        End If
                    End With
                Next
                ' Rebuilds the grid from the order lists so the annulled entries show their new
                ' state.
                ActualizarSource()
            End If
        Else
            ' Stock branch: either a catalog product flagged es_producto_stk or a line that
            ' already has a specific stock unit assigned.
            If Cls.orden_producto_stk.producto_id > 0 AndAlso Cls.orden_producto_stk.Producto.es_producto_stk Or Cls.orden_producto_stk.producto_stk_id > 0 Then
                'producto stk
                If Cls.orden_producto_stk.producto_stk_id > 0 Then
                    ' A line bound to a concrete stock unit can be annulled only if the user
                    ' agrees to release it and holds the QUITAR STOCK ORDEN permission; declining
                    ' or lacking the permission exits with no change.
                    If MessageBox.Show("La línea tiene asignado un producto del stock. ¿Desea desasignarlo para poder anular la línea?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        If Not ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "QUITAR STOCK ORDEN", True, "", "Creado dinamicamente, agregar descripcion") Then
                            Exit Sub
                        End If
                    Else
                        MessageBox.Show("No se puede anular la línea porque tiene asignado un producto del stock.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
                ' The colLstOP cell holds the product entries grouped into this row.
                Dim lst = CType(dgvLineas.CurrentRow.Cells(colLstOP.Index).Value, List(Of orden_producto_stk))
                Dim cant As Integer = ClsFacturaVta.getCantidad(lst, "Anular", "Indique cuántas unidades de la línea desea anular")

                Dim s As Integer = 0
                If Cls.Orden.lst_OrdenProducto_stk.Any Then
                    s = Cls.Orden.lst_OrdenProducto_stk.Max(Function(x) x.vOrdenAdic) + 1
                Else
                    s = 1
                End If

                If v.ShowDialog = DialogResult.OK Then
                    Dim motivo As String = v.Tag
                    Dim ahora = modEntities.ClsMain.FechaHora
                    For i As Integer = 1 To cant
                        With lst(i - 1)
                            .anulado = ahora
                            .setAdicional("anulado_motivo", motivo)
                            ' This partial test compares cant against the summed cantidad of the
                            ' entries, not their count; when the amount equals the row total, no
                            ' nro_orden is set.
                            If cant <> lst.Sum(Function(x) x.cantidad) Then
                                .setAdicional("nro_orden", s)
                            End If
                        End With
                    Next
                    ActualizarSource()
                End If
            ElseIf Cls.orden_producto_stk.producto_id > 0 And Not Cls.orden_producto_stk.Producto.es_producto_stk Then
                'producto no stock
                If Cls.orden_producto_stk.deposito_id > 0 Then
                    ' Same release prompt and permission check, applied when the non-stock line
                    ' has a deposit assigned.
                    If MessageBox.Show("La línea tiene asignado un producto del stock. ¿Desea desasignarlo para poder anular la línea?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        If Not ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "QUITAR STOCK ORDEN", True, "", "Creado dinamicamente, agregar descripcion") Then
                            Exit Sub
                        End If
                    Else
                        MessageBox.Show("No se puede anular la línea porque tiene asignado un producto del stock.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If

                ' The quantity offered by default is the line's current amount, or 0 when that
                ' amount is not positive.
                Dim def As Decimal = 0
                If Cls.orden_producto_stk.cantidad > 0 Then
                    def = Cls.orden_producto_stk.cantidad
                End If

                Dim tipo_cantidad As String = "I"
                ' The system parameter decides whether the quantity input takes decimals ("D") or
                ' only integers ("I"); any value other than exactly "SI" keeps integers.
                Dim producto_decimal As String = parametro.GetValor("PRODUCTO CANTIDAD CON DECIMALES", "NO", "SI: si es sistema maneja cantidades de productos con decimales, NO: si solo maneja cantidades entera")
                If producto_decimal.Equals("SI") Then
                    tipo_cantidad = "D"
                End If

                ' Here s is the quantity dialog, unlike the integer s in the other branches; it is
                ' prefilled with the whole line quantity.
                Dim s As New FrmIngresar("Indique cuántas unidades de la línea desea anular", "Cantidad", def, tipo_cantidad, def, True, True)
                ClsEstilo.AplicarEstilo(s, ClsVariablesSesion.Instancia)
                If s.ShowDialog = DialogResult.OK Then
                    Dim cant As Decimal = CType(s.Tag, Decimal)
                    Dim lst = CType(dgvLineas.CurrentRow.Cells(colLstOP.Index).Value, List(Of orden_producto_stk))
                    ' Non-stock product rows are split by quantity rather than by entry, so only
                    ' the first entry is read and changed.
                    Dim cantOriginal As Decimal = lst.First.cantidad
                    ' The clone becomes a new entry carrying the annulled amount; id 0 marks it as
                    ' not yet saved.
                    Dim val As orden_producto_stk = lst.First.Clone
                    val.cantidad = cant
                    val.id = 0
                    val.vDeshacerMovPC = True
                    ' The split below runs only when a reason is entered. Cancelling leaves the
                    ' line untouched.
                    If v.ShowDialog <> DialogResult.OK Then
                        Exit Sub
                    End If
                    Dim motivo As String = v.Tag
                    Dim ahora = modEntities.ClsMain.FechaHora
                    val.anulado = ahora
                    val.setAdicional("anulado_motivo", motivo)

                    ' For example, a line of 5 with 2 annulled keeps 3 on the original and gains
                    ' an annulled clone of 2; annulling all 5 leaves 0, and the original is
                    ' flagged with EstadoFila "D".
                    lst.First.cantidad = cantOriginal - cant
                    If lst.First.cantidad = 0 Then
                        lst.First.EstadoFila = "D"
                    End If

                    ' The annulled clone is appended to the order's list, so it appears as its own
                    ' row after ActualizarSource.
                    Cls.orden.lst_OrdenProducto_stk.Add(val)
                    ActualizarSource()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps Cls.orden_trabajo and Cls.orden_producto_stk in step with the current grid row, and
    ''' sets both to Nothing when no row is current. DataBoundItem is typed as Object, so
    ''' OrdenTrabajo and OrdenProducto are resolved late, at run time.
    ''' </summary>
    Private Sub dgvLineas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLineas.SelectionChanged
        If dgvLineas.CurrentRow Is Nothing Then
            Cls.orden_trabajo = Nothing
            Cls.orden_producto_stk = Nothing
        Else
            Cls.orden_trabajo = dgvLineas.CurrentRow.DataBoundItem.OrdenTrabajo
            Cls.orden_producto_stk = dgvLineas.CurrentRow.DataBoundItem.OrdenProducto
        End If
    End Sub

    ''' <summary>
    ''' Cancels the menu when no row is current. Otherwise it enables or shows each action based on
    ''' the selected line's kind, annulled state, price, promotion and the user's permissions. It
    ''' reads both selected objects directly, so the bound row must supply both.
    ''' </summary>
    Private Sub cmsLineas_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsLineas.Opening
        If dgvLineas.CurrentRow Is Nothing Then
            e.Cancel = True
        Else
            Dim esTrabajo As Boolean = Cls.orden_trabajo.trabajo_precio_id > 0
            Dim esProducto As Boolean = Cls.orden_producto_stk.producto_id > 0 Or Cls.orden_producto_stk.producto_stk_id > 0
            ' A line counts as annulled only through the object that matches its kind.
            Dim estaAnulado As Boolean = (esTrabajo And Cls.orden_trabajo.vAnulado) Or (esProducto And Cls.orden_producto_stk.vAnulado)
            Dim precio As Decimal

            If esTrabajo Then
                precio = Cls.orden_trabajo.precio_pactado
            ElseIf esProducto Then
                precio = Cls.orden_producto_stk.precio_pactado
            End If

            'que el producto exista en todos los modelos
            Dim prod_modificable As Boolean = esProducto AndAlso ClsPresupuesto.ProductoModificable(IIf(Cls.orden_producto_stk.producto_stk_id > 0, Cls.orden_producto_stk.Producto_stk.Producto, Cls.orden_producto_stk.Producto))


            ' Description editing is allowed for work items whose price marca contains
            ' "DESCRIPCION MODIFICABLE", for modifiable products, and for lines that come from a
            ' client promotion.
            btnModificarDescripcion.Enabled = (esTrabajo AndAlso Cls.orden_trabajo.Trabajo_precio.marca.ToUpper.Contains("DESCRIPCION MODIFICABLE")) _
                                            OrElse (esProducto AndAlso prod_modificable) _
                                            OrElse Cls.orden_trabajo.promocion_linea_cliente_id > 0

            'El producto stk solo se puede cambiar SI NO MOVIO EL STOCK, EN CASO QUE HAYA MOVIDO EL STOCK, como no se puede devolver la misma unidad que se tomó, no es posible cambiar el producto por otro
            Dim prod_puede_cambiar As Boolean = esProducto AndAlso Cls.orden_producto_stk.producto_stk_id = 0 AndAlso Cls.orden_producto_stk.deposito_id = 0
            ' Changing the product requires no stock unit and no deposit assigned, a line that is
            ' not annulled, and the permission named in the button's Tag.
            btnProductoStk.Enabled = prod_puede_cambiar AndAlso Not estaAnulado AndAlso ClsVariablesSesion.Instancia.Usuario.vTienePermiso(btnProductoStk.Tag)

            Dim precio_modificable As Boolean = esTrabajo AndAlso Cls.orden_trabajo.Trabajo_precio.marca.ToUpper.Contains("PRECIO MODIFICABLE")
            btnModificarPrecio.Visible = (prod_modificable Or precio_modificable) And Not estaAnulado

            Dim con_promo As Boolean = (esTrabajo AndAlso Cls.orden_trabajo.promocion_linea_cliente_id > 0) Or (esProducto AndAlso Cls.orden_producto_stk.promocion_linea_id > 0)

            ' Discount and surcharge appear only for lines with a positive price that are not
            ' price-modifiable, not in a promotion and not annulled; a line priced 0 hides both.
            btnDescuento.Visible = Not precio_modificable And Not con_promo And Not estaAnulado And precio > 0
            btnRecargo.Visible = Not precio_modificable And Not con_promo And Not estaAnulado And precio > 0

            btnQuitarPromo.Visible = con_promo

            ' The sign of the bonus picks the label: zero or positive reads "Descuento", negative
            ' reads "Recargo".
            Dim valor = IIf(esTrabajo, Cls.orden_trabajo.bonificacion_cliente, Cls.orden_producto_stk.bonificacion)
            btnQuitarPromo.Text = "Quitar " & IIf(valor >= 0, "Descuento", "Recargo")

            'solo se puede quitar si no se guardó
            btnQuitar.Enabled = Cls.orden_trabajo.id = 0 And Cls.orden_producto_stk.id = 0

            'solo se pede destildar si no se guardó
            btnModificarCantidad.Enabled = Not Cls.orden_producto_stk.Producto.es_producto_stk And Not esTrabajo AndAlso Cls.orden_producto_stk.id = 0

            'habilita "anular" solo si tiene permisos y la linea no esta anulada
            btnAnularTrabajo.Enabled = Not estaAnulado AndAlso ClsVariablesSesion.Instancia.Usuario.vTienePermiso(btnAnularTrabajo.Tag) And (esTrabajo Or esProducto)
        End If
    End Sub

    ''' <summary>
    ''' Opens the work search with the typed text and the client's price list. On OK the chosen item
    ''' is added with the next vOrdenAdic group number, or 0 when the order has no work lines yet.
    ''' </summary>
    Private Sub btnBuscarTrabajos_Click(sender As Object, e As EventArgs) Handles btnBuscarTrabajos.Click
        Dim dlg As New DlgTrabajos(txtTrabajo.Text, True, mostrarCostos, Nothing, Cls.Orden.Cliente.lista_precio_id, Nothing)
        If dlg.ShowDialog = DialogResult.OK Then
            Dim s As Integer = 0
            If Cls.Orden.lst_OrdenTrabajo.Any Then
                s = Cls.Orden.lst_OrdenTrabajo.Max(Function(x) x.vOrdenAdic) + 1
            Else
                s = 0
            End If

            Cls.AgregarLinea(dlg.Tag, Nothing, Nothing, Cls.Orden.Cliente.lista_precio_id, Nothing, Nothing, s)
            ActualizarSource()
        End If
    End Sub

    ''' <summary>
    ''' Enter looks up the typed code. A match is added directly with group 0; otherwise the search
    ''' dialog opens.
    ''' </summary>
    Private Sub txtTrabajo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTrabajo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim trabajo = Cls.getTrabajoPrecio(txtTrabajo.Text)
            If trabajo IsNot Nothing Then
                Cls.AgregarLinea(trabajo, Nothing, Nothing, Cls.Orden.Cliente.lista_precio_id, Nothing, Nothing, 0)
                ActualizarSource()
            Else
                btnBuscarTrabajos_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The black list built from the current order is passed to the search dialog. Each selection
    ''' is added as a specific stock unit, a stock-flagged product, or a product-quantity entry
    ''' carrying the chosen cantidad, checked in that order. Selections that match none of these are
    ''' skipped, and all added lines share the group number s.
    ''' </summary>
    Private Sub btnBuscarProductoStk_Click(sender As Object, e As EventArgs) Handles btnBuscarProductoStk.Click
        Dim blackItems As List(Of npProductoExistencia) = npProductoExistencia.GetBlackList(Cls.Orden)

        Dim dlg As New DlgProductoExistencias(blackItems, True, txtProducto.Text, True, Nothing, True, mostrarCostos, False, False, False, 0, Cls.Orden.Vehiculo, False, False, Cls.Orden.Equipo, Cls.Orden.Cliente.lista_precio_id, False, False, "", False)
        If dlg.ShowDialog = DialogResult.OK Then
            Dim s As Integer
            If Cls.Orden.lst_OrdenProducto_stk.Any Then
                s = Cls.Orden.lst_OrdenProducto_stk.Max(Function(x) x.vOrdenAdic) + 1
            Else
                s = 0
            End If
            For Each pe As npProductoExistencia In CType(dlg.Tag, List(Of npProductoExistencia))
                If pe.producto_stk_id > 0 Then
                    Cls.AgregarLinea(Nothing, Nothing, pe.ProductoStk, Cls.Orden.Cliente.lista_precio_id, Nothing, Nothing, s)
                ElseIf pe.Producto.es_producto_stk Then
                    Cls.AgregarLinea(Nothing, pe.Producto, Nothing, Cls.Orden.Cliente.lista_precio_id, Nothing, Nothing, s)
                ElseIf pe.ProductoCantidad.producto_id > 0 Then
                    pe.ProductoCantidad.cantidad = pe.cantidad
                    Cls.AgregarLinea(Nothing, Nothing, Nothing, Cls.Orden.Cliente.lista_precio_id, pe.ProductoCantidad, Nothing, s)
                End If
            Next
            ActualizarSource()
        End If
    End Sub

    ''' <summary>
    ''' Enter first tries a direct existence lookup, with the quantity set to 1 on the stock unit or
    ''' on the product-quantity entry. If nothing matches, the text is tried as a line product code,
    ''' and only then does the search dialog open.
    ''' </summary>
    Private Sub txtProducto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProducto.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim blackItems As List(Of npProductoExistencia) = npProductoExistencia.GetBlackList(Cls.orden)
            Dim productoExistencia = ClsPE.GetProductosExistencias(txtProducto.Text, "", 0, blackItems, "", True, False)
            If productoExistencia IsNot Nothing Then
                If productoExistencia.producto_stk_id > 0 AndAlso productoExistencia.ProductoStk.es_producto_stk Then
                    productoExistencia.ProductoStk.cantidad = 1
                Else
                    productoExistencia.ProductoCantidad.cantidad = 1
                End If
                ' The plain product is passed only when the result has neither a stock unit nor a
                ' product-quantity id; otherwise it is Nothing and the other arguments carry the
                ' line.
                Cls.AgregarLinea(Nothing, IIf(productoExistencia.producto_stk_id = 0 And productoExistencia.ProductoCantidad.producto_id = 0, productoExistencia.Producto, Nothing),
                                              productoExistencia.ProductoStk, Cls.Orden.Cliente.lista_precio_id,
                                 productoExistencia.ProductoCantidad, Nothing, 0)
                ActualizarSource()
            Else
                'PRODUCTO DE STOCK NO ENCONTRADO, :el usario ingreso el codigo del producto de la linea de orden?
                Dim prod = Cls.getProductoByCodigo(txtProducto.Text.Trim)

                If prod IsNot Nothing AndAlso prod.id > 0 Then
                    Cls.AgregarLinea(Nothing, prod, Nothing, Cls.Orden.Cliente.lista_precio_id, Nothing, Nothing, 0)
                    ActualizarSource()
                Else
                    btnBuscarProductoStk_Click(Nothing, Nothing)
                End If

            End If
        End If
    End Sub

#End Region
#Region "Validaciones"

    Private Sub txtProducto_Enter(sender As Object, e As EventArgs) Handles txtProducto.Enter
        ' Shows the box's own tooltip text as soon as it gains focus.
        ToolTip1.Show(ToolTip1.GetToolTip(CType(sender, Control)), CType(sender, IWin32Window))
    End Sub

    ''' <summary>
    ''' Cancels validation while the grid has no lines, which also makes ValidateChildren in
    ''' btnAceptar_Click fail.
    ''' </summary>
    Private Sub dgvLineas_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles dgvLineas.Validating
        If dgvLineas.RowCount = 0 Then
            erpAdvertencia.SetError(CType(sender, Control), "Agregue al menos una línea")
            e.Cancel = True

        Else
            erpAdvertencia.SetError(CType(sender, Control), Nothing)
        End If
    End Sub

    Private Sub btnBuscarCliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles btnBuscarCliente.Validating
        ' A client is required unless the order's equipment data is already loaded.
        If Cls.orden.Cliente.id = 0 And Not Cls.orden.Equipo.vDatosCargados Then
            erpAdvertencia.SetError(CType(sender, Control), "Indique el cliente")
            e.Cancel = True
        Else
            erpAdvertencia.SetError(CType(sender, Control), Nothing)
        End If
    End Sub

    Private Function NuevoEquipo() As Boolean
        Return Cls.Equipo.id = 0 And Cls.Orden.Equipo.vCodigoMarcaModelo.Trim.Length
    End Function

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' ValidateChildren runs the Validating handlers in this region, and a cancel from any of
        ' them stops the save.
        If ValidateChildren() Then
            Dim es_orden_nueva As Boolean = Cls.Orden.id = 0
            If permiteSinEquipo(sender) Then
                ' If the equipment state was not loaded, the state link handler runs first to
                ' collect it.
                If Not Cls.Orden.EquipoEstadoOrden.Equipo_estado.vDatosCargados Then
                    lklEstadoEquipo_LinkClicked(sender, Nothing)
                End If
                With Cls.Orden
                    .nro_orden = lblNroOrden.Text
                    .fecha_compromiso = dtpFechaFin.Value
                    .observaciones = txtObservaciones.Text
                    .cliente_id = .Cliente.id
                End With

                Dim pudo_guardar As Boolean = False
                ' Both persist steps share the transaction opened by IniciarTrn. Any exception
                ' rolls back both and shows the message, and the form stays open.
                Cls.IniciarTrn()
                Try
                    Cls.PersistirEquipoOrden()
                    Cls.PersistirOrdenBasica()

                    Cls.gettrn.Commit()
                    pudo_guardar = True
                Catch ex As Exception
                    Cls.gettrn.Rollback()
                    MessageBox.Show(My.Resources.Resources.ERROR_GUARDAR & vbCrLf & ex.Message)
                End Try

                If pudo_guardar Then
                    MessageBox.Show(My.Resources.Resources.EXITO_GUARDAR & vbCrLf &
                                    "Orden de Trabajo Nro:  " & Cls.Orden.nro_orden & ".", "Éxito",
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Tag hands the saved order back to the caller along with DialogResult OK.
                    Me.Tag = Cls.Orden

                    Cls.ImprimirOrdenSimpleClima(False, True)

                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                End If
            End If
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' A new order with no lines closes without asking; otherwise the user must confirm, and
        ' the default button is No.
        If (Cls.Orden.id = 0 And dgvLineas.RowCount = 0) OrElse MessageBox.Show(My.Resources.Resources.CONFIRMACION_SALIR, My.Resources.Resources.ATENCION, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only shows a warning and never sets e.Cancel, so it does not block saving. It is also called
    ''' directly with Nothing arguments.
    ''' </summary>
    Private Sub lblCliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles lblCliente.Validating
        erpAdvertencia.SetError(CType(sender, Control), Nothing)
        Dim error_mensaje As String = ""
        If Cls.Orden.Cliente.id > 0 Then
            If Not cliente.TieneDatosObligatorios(Cls.orden.Cliente, error_mensaje) Then
                erpAdvertencia.SetError(CType(sender, Control), error_mensaje)
                Exit Sub
            End If
        Else
            erpAdvertencia.SetError(CType(sender, Control), Nothing)
            Exit Sub
        End If

    End Sub

    Private Sub btnModificarCliente_Click(sender As Object, e As EventArgs) Handles btnModificarCliente.Click
        If Cls.Orden.Cliente.id > 0 Then

            ' Opens the client editor through ClsPermisos.loadForm as a modal dialog rather than
            ' an MDI child.
            Dim frm As Form = ClsPermisos.loadForm(New FrmAsociado(Cls.Orden.Cliente), False)
            frm.MdiParent = Nothing
            If frm.ShowDialog = DialogResult.OK Then
                ' On OK the edited client from the form's Tag replaces the order's client, and the
                ' validation reruns to refresh the warning.
                Cls.Orden.Cliente.lstEntidadCaracteristica = Nothing
                Cls.Orden.Cliente = Nothing
                Cls.Orden.Cliente = CType(frm.Tag, cliente)
                lblCliente_Validating(Me.lblCliente, Nothing)
            End If
        End If
    End Sub

#End Region

End Class
