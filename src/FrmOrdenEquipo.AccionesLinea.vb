' Handles the line-level actions of the work-order form: editing the equipment state, bringing
' budget lines into the order, marking rows after each rebind, editing a line's description or
' unit price, assigning a stock product, and adding discounts or surcharges. Every handler reads
' and changes the shared Cls object, meaning its Orden and the currently selected Orden_trabajo
' and Orden_producto_stk. Handlers that change lines then call ActualizarSource so the grid
' rebinds. That rebind fires dgvLineas_DataBindingComplete, which recomputes the total and the row
' icons. When only part of a grouped row is edited, the edited items get a new "nro_orden"
' additional value, one above the highest vOrdenAdic in the list; a non-stock product line is
' instead split into two lines by quantity.
Imports modEntities
Imports modEstilos
Imports modFunciones
Imports modPermisos
Imports modServicios
Imports modVentas.ClsFacturaVta
Partial Public Class FrmOrdenEquipo
    Inherits System.Windows.Forms.Form

    Private Sub lklEstadoEquipo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklEstadoEquipo.LinkClicked
        ' The permission is asked for up front. It only matters later when the state already has
        ' an id, where it decides which FrmEquipoEstado constructor is used.
        Dim noAutorizado = Not usuario_autorizado.EstaAutorizado("MODIFICAR ESTADO DEL EQUIPO", "Permite modificar un estado del equipo ya cargado.", 0)
        With Cls.Orden
            Dim exito = False
            ' A state that comes from a budget (it has a presupuesto_id, or its Presupuesto is the
            ' current Cls.Presupuesto) is edited in place.
            If .EquipoEstadoOrden.presupuesto_id > 0 OrElse .EquipoEstadoOrden.Presupuesto Is Cls.Presupuesto Then
                Cls.EquipoEstado = .EquipoEstadoOrden.Equipo_estado
                exito = True
            Else
                ' Otherwise the state that Cls.getEquipoEstado returns for the equipment is turned
                ' into a new record: row state "N", id 0, and the current ClsMain.FechaHora, so
                ' saving inserts it instead of overwriting the earlier one.
                Cls.EquipoEstado = Cls.getEquipoEstado(.Equipo, Date.MinValue)
                Cls.EquipoEstado.EstadoFila = "N"c
                Cls.EquipoEstado.id = 0
                Cls.EquipoEstado.fechahora = ClsMain.FechaHora
                exito = True
            End If
            If exito Then
                Dim F As Form
                ' A saved state (id > 0) with no permission opens through the one-argument
                ' constructor. A new state, or an authorized user, gets the overload with False.
                If Cls.EquipoEstado.id > 0 And noAutorizado Then
                    F = ClsPermisos.loadForm(New FrmEquipoEstado(Cls.EquipoEstado), False)
                Else
                    F = ClsPermisos.loadForm(New FrmEquipoEstado(Cls.EquipoEstado, False), False)
                End If
                ' The MdiParent is cleared because ShowDialog can only show a top-level form as
                ' modal.
                F.MdiParent = Nothing
                If F.ShowDialog = DialogResult.OK Then
                    ' On OK, the order's state link is rebuilt to point at the edited state and
                    ' the current budget. It is flagged "N" while the order is unsaved (id 0) and
                    ' "U" once it exists.
                    .EquipoEstadoOrden = Nothing
                    .EquipoEstadoOrden.Equipo_estado = Cls.EquipoEstado
                    .EquipoEstadoOrden.Presupuesto = Cls.Presupuesto
                    If Cls.Orden.id = 0 Then
                        .EquipoEstadoOrden.EstadoFila = "N"c
                    Else
                        .EquipoEstadoOrden.EstadoFila = "U"c
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub btnTraerPresupuesto_Click(sender As Object, e As EventArgs) Handles btnTraerPresupuesto.Click
        Dim lst As New List(Of presupuesto_linea)
        ' Budget lines already used by work and product lines not flagged deleted ("D") are passed
        ' to the dialog. The lines the user chose come back in D.Tag and are added to the order.
        lst.AddRange(Cls.Orden.lst_OrdenTrabajo.FindAll(Function(x) x.EstadoFila <> "D").Select(Function(x) x.PresupuestoLinea).ToList)
        lst.AddRange(Cls.Orden.lst_OrdenProducto_stk.FindAll(Function(x) x.EstadoFila <> "D").Select(Function(x) x.PresupuestoLinea).ToList)
        Dim D As New DlgPresupuestosLineas(Cls.Orden.Equipo, Cls.Orden.Cliente, lst, True)
        If D.ShowDialog = DialogResult.OK Then
            Cls.AgregarLineasAOrden(D.Tag, True)
            ActualizarSource()
        End If
    End Sub

    Private Sub dgvLineas_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvLineas.DataBindingComplete
        ' Runs after every rebind, so the total and icons always reflect the current lists.
        lblTotal.Text = String.Format("{0:c}", Cls.Orden.v_precioTotal)
        ' A line counts as annulled when its anulado date differs from 1900-01-01 00:00:00. The
        ' column is shown only if at least one product or work line is annulled.
        colAnulado.Visible = Cls.Orden.lst_OrdenProducto_stk.Exists(Function(x) x.anulado <> "1900-01-01 00:00:00") Or
            Cls.Orden.lst_OrdenTrabajo.Exists(Function(x) x.anulado <> "1900-01-01 00:00:00")
        ' Each row's bound item exposes both an OrdenProducto and an OrdenTrabajo. The icon is
        ' reset first, and then both checks run.
        For Each R As DataGridViewRow In dgvLineas.Rows
            R.Cells(colProd.Index).Value = My.Resources.Resources.vacio
            R.Cells(colProd.Index).ToolTipText = ""
            Dim OP As orden_producto_stk = R.DataBoundItem.OrdenProducto
            If OP.producto_id > 0 AndAlso OP.producto_stk_id = 0 AndAlso OP.deposito_id = 0 AndAlso Not OP.vAnulado Then
                R.Cells(colProd.Index).Value = My.Resources.Resources.orden_falta_asignar_prod_stock
                R.Cells(colProd.Index).ToolTipText = "Falta indicar el producto del stock"
            End If
            ' This check runs after the product check, so on a row matching both, the
            ' missing-technician icon and tooltip win.
            Dim OT As orden_trabajo = R.DataBoundItem.OrdenTrabajo
            If OT.trabajo_precio_id > 0 AndAlso OT.usuario_id = 0 AndAlso Not OT.vAnulado Then
                R.Cells(colProd.Index).Value = My.Resources.Resources.orden_falta_asignar_mecanico
                R.Cells(colProd.Index).ToolTipText = "Falta asignar Técnico"
            End If
            If R.DataBoundItem.anulado <> "1900-01-01 00:00:00" Then
                R.Cells(colAnulado.Index).Value = My.Resources.Resources.cross
                ' The tooltip combines the annulment date and the reason, for example "date
                ' Anulado: reason".
                R.Cells(colAnulado.Index).ToolTipText = R.DataBoundItem.anulado.ToShortDateString & " Anulado: " & R.DataBoundItem.vMotivoAnulacion
            Else
                R.Cells(colAnulado.Index).Value = My.Resources.Resources.vacio
                R.Cells(colAnulado.Index).ToolTipText = ""
            End If
        Next
    End Sub

    Private Sub btnModificarDescripcion_Click(sender As Object, e As EventArgs) Handles btnModificarDescripcion.Click
        ' Or is used so a line counts as a product when either producto_id or producto_stk_id is
        ' set.
        Dim tieneProdStk = Cls.Orden_producto_stk.producto_id > 0 Or Cls.Orden_producto_stk.producto_stk_id > 0
        ' Whether the product can be changed is checked on the stock item's Producto when
        ' producto_stk_id is set, and otherwise on the line's own Producto.
        Dim productoModificable = tieneProdStk AndAlso ClsPresupuesto.ProductoModificable(IIf(Cls.Orden_producto_stk.producto_stk_id > 0, Cls.Orden_producto_stk.Producto_stk.Producto, Cls.Orden_producto_stk.Producto))
        If dgvLineas.CurrentRow IsNot Nothing Then
            ' Editing is allowed for work whose price marca contains "DESCRIPCION MODIFICABLE",
            ' for modifiable products, or for lines that come from a client promotion.
            If (Cls.Orden_trabajo.trabajo_precio_id > 0 AndAlso Cls.Orden_trabajo.Trabajo_precio.marca.ToUpper.Contains("DESCRIPCION MODIFICABLE")) OrElse
                (tieneProdStk AndAlso productoModificable) OrElse Cls.Orden_trabajo.promocion_linea_cliente_id > 0 Then
                Dim D As New FrmIngresar("Indique la descripción que desee mostrar para la línea: " & Cls.Orden_trabajo.vDescripcionOriginal, "Descripción", Cls.Orden_trabajo.observacion, "S"c, 0, True, True)
                ClsEstilo.AplicarEstilo(D, ClsVariablesSesion.Instancia)
                Application.DoEvents()
                If D.ShowDialog = DialogResult.OK Then
                    If tieneProdStk Then
                        ' For stock products, the grid row holds a list of per-unit items in
                        ' colLstOP, and the first cant of them get the new description. Example: a
                        ' group of 3 with cant 2 and a current highest vOrdenAdic of 4 gives the
                        ' first two items the description and nro_orden 5, and the third keeps its
                        ' old text.
                        If Cls.Orden_producto_stk.Producto.es_producto_stk Then
                            Dim lstOP As List(Of orden_producto_stk) = dgvLineas.CurrentRow.Cells(colLstOP.Index).Value
                            Dim cant = getCantidad(lstOP, "Indicar Descripción", "Indique a cuántas unidades de la línea desea asignar esta descripción")
                            Dim nro_orden As Integer = 0
                            If Cls.Orden.lst_OrdenProducto_stk.Any Then
                                nro_orden = Cls.Orden.lst_OrdenProducto_stk.Max(Function(x) x.vOrdenAdic) + 1
                            Else
                                nro_orden = 1
                            End If
                            For i = 1 To cant
                                With lstOP(i - 1)
                                    .descripcion = D.Tag
                                    ' The tag is added only when part of the group changes.
                                    ' Editing the whole group keeps it as one row.
                                    If cant <> lstOP.Count Then .setAdicional("nro_orden", nro_orden)
                                End With
                            Next
                        ElseIf Not Cls.Orden_producto_stk.Producto.es_producto_stk Then
                            Dim EsDecimal = "I"
                            ' Quantity input accepts decimals only when the "PRODUCTO CANTIDAD CON
                            ' DECIMALES" parameter is "SI".
                            With parametro.GetValor("PRODUCTO CANTIDAD CON DECIMALES", "NO", "SI: si es sistema maneja cantidades de productos con decimales, NO: si solo maneja cantidades entera")
                                If .Equals("SI") Then
                                    EsDecimal = "D"
                                End If
                            End With
                            Dim frmCant As New FrmIngresar("Indique a cuántas unidades de la línea desea asignar esta descripción", "Indicar Descripción", CStr(Cls.Orden_producto_stk.cantidad), CChar(EsDecimal), Cls.Orden_producto_stk.cantidad, True, True)
                            ClsEstilo.AplicarEstilo(frmCant, ClsVariablesSesion.Instancia)
                            Application.DoEvents()
                            If frmCant.ShowDialog = DialogResult.OK Then
                                Dim CantNueva = frmCant.Tag
                                ' If the user enters less than the full quantity, the line is
                                ' split. Example: cantidad 5 with 2 entered adds a clone of 3
                                ' units with a new nro_orden, and the original becomes 2 units
                                ' carrying the description.
                                If CantNueva <> Cls.Orden_producto_stk.cantidad Then
                                    Dim nro_orden As Integer = 0
                                    If Cls.Orden.lst_OrdenProducto_stk.Any Then
                                        nro_orden = Cls.Orden.lst_OrdenProducto_stk.Max(Function(x) x.vOrdenAdic) + 1
                                    Else
                                        nro_orden = 1
                                    End If
                                    Dim row = New orden_producto_stk
                                    row = Cls.Orden_producto_stk.Clone
                                    row.cantidad -= CantNueva
                                    ' The clone's ProductoCantidad is kept in step with its own
                                    ' cantidad, just as the original's is a few lines below.
                                    row.ProductoCantidad.cantidad = row.cantidad
                                    row.setAdicional("nro_orden", nro_orden)
                                    Cls.Orden.lst_OrdenProducto_stk.Add(row)
                                End If
                                Cls.Orden_producto_stk.cantidad = CantNueva
                                Cls.Orden_producto_stk.ProductoCantidad.cantidad = CantNueva
                                Cls.Orden_producto_stk.descripcion = D.Tag
                            End If
                        End If
                    Else
                        ' Work lines follow the same per-item scheme as stock products, storing
                        ' the text in observacion.
                        Dim lstOT As List(Of orden_trabajo) = dgvLineas.CurrentRow.Cells(colLstOT.Index).Value
                        Dim cant = getCantidad(lstOT, "Indicar Descripción", "Indique a cuántas unidades de la línea desea asignar esta descripción")
                        Dim nro_orden As Integer = 0
                        If Cls.Orden.lst_OrdenTrabajo.Any Then
                            nro_orden = Cls.Orden.lst_OrdenTrabajo.Max(Function(x) x.vOrdenAdic) + 1
                        Else
                            nro_orden = 1
                        End If
                        For i = 1 To cant
                            With lstOT(i - 1)
                                .observacion = D.Tag
                                If cant <> lstOT.Count Then .setAdicional("nro_orden", nro_orden)
                            End With
                        Next
                    End If
                    ActualizarSource()
                End If
            End If
        End If
    End Sub

    Private Sub btnProductoStk_Click(sender As Object, e As EventArgs) Handles btnProductoStk.Click
        ' The row's grouped product list is passed so the assignment can apply to the units of
        ' that row.
        Dim l As List(Of orden_producto_stk) = dgvLineas.CurrentRow.Cells(colLstOP.Index).Value
        Cls.AsignarProductoStk(Cls.Orden_producto_stk, False, l, Cls.Orden, True)
        ActualizarSource()
    End Sub

    Private Sub btnModificarPrecio_Click(sender As Object, e As EventArgs) Handles btnModificarPrecio.Click
        Dim tieneProdStk = Cls.Orden_producto_stk.producto_id > 0 Or Cls.Orden_producto_stk.producto_stk_id > 0
        Dim productoModificable = tieneProdStk AndAlso ClsPresupuesto.ProductoModificable(IIf(Cls.Orden_producto_stk.producto_stk_id > 0, Cls.Orden_producto_stk.Producto_stk.Producto, Cls.Orden_producto_stk.Producto))
        Dim esTrabajo = Cls.Orden_trabajo.trabajo_precio_id > 0
        ' Annulled work or product lines cannot have their price changed.
        Dim lineaAnulada = (esTrabajo And Cls.Orden_trabajo.vAnulado) Or (tieneProdStk And Cls.Orden_producto_stk.vAnulado)
        If dgvLineas.CurrentRow IsNot Nothing AndAlso Not lineaAnulada Then
            ' Allowed for modifiable products, or for work whose price marca contains "PRECIO
            ' MODIFICABLE".
            If productoModificable OrElse (esTrabajo AndAlso Cls.Orden_trabajo.Trabajo_precio.marca.ToUpper.Contains("PRECIO MODIFICABLE")) Then
                ' The prompt starts from the line's current unit price rounded to 2 decimals.
                Dim D As New FrmIngresar(If(esTrabajo, Cls.Orden_trabajo.v_trabajoObservacion, Cls.Orden_producto_stk.v_ProdDescripcion), "Precio Unitario", Math.Round(If(esTrabajo, Cls.Orden_trabajo.vSubTotalPrecio, Cls.Orden_producto_stk.precio_pactado), 2), "D"c, 0, False, True)
                ClsEstilo.AplicarEstilo(D, ClsVariablesSesion.Instancia)
                If D.ShowDialog = DialogResult.OK Then
                    If esTrabajo Then
                        Dim lstOT As List(Of orden_trabajo) = dgvLineas.CurrentRow.Cells(colLstOT.Index).Value
                        Dim cant = getCantidad(lstOT, "Indicar Precio", "Indique a cuántas unidades de la línea desea asignar este precio")
                        Dim nro_orden As Integer = 0
                        If Cls.Orden.lst_OrdenTrabajo.Any Then
                            nro_orden = Cls.Orden.lst_OrdenTrabajo.Max(Function(x) x.vOrdenAdic) + 1
                        Else
                            nro_orden = 1
                        End If
                        ' The first cant work items of the row get the new agreed price, and they
                        ' are tagged only when part of the group changes.
                        For i = 1 To cant
                            With lstOT(i - 1)
                                .precio_pactado = D.Tag
                                If cant <> lstOT.Count Then .setAdicional("nro_orden", nro_orden)
                            End With
                        Next
                    ElseIf tieneProdStk Then
                        ' The new group number is computed once here for both product branches.
                        Dim nro_orden As Integer = 0
                        If Cls.Orden.lst_OrdenProducto_stk.Any Then
                            nro_orden = Cls.Orden.lst_OrdenProducto_stk.Max(Function(x) x.vOrdenAdic) + 1
                        Else
                            nro_orden = 1
                        End If
                        If Cls.Orden_producto_stk.Producto.es_producto_stk Then
                            Dim lstOP As List(Of orden_producto_stk) = dgvLineas.CurrentRow.Cells(colLstOP.Index).Value
                            Dim cant = getCantidad(lstOP, "Indicar Precio", "Indique a cuántas unidades de la línea desea asignar este precio")
                            For i = 1 To cant
                                With lstOP(i - 1)
                                    .precio_pactado = D.Tag
                                    ' This compares against the summed cantidad of the group's
                                    ' items, not their count. Example: four items of cantidad 1
                                    ' with cant 4 give a sum of 4, so no tag is added.
                                    If cant <> lstOP.Sum(Function(x) x.cantidad) Then
                                        .setAdicional("nro_orden", nro_orden)
                                    End If
                                End With
                            Next
                        ElseIf Not Cls.Orden_producto_stk.Producto.es_producto_stk Then
                            Dim EsDecimal = "I"
                            With parametro.GetValor("PRODUCTO CANTIDAD CON DECIMALES", "NO", "SI: si es sistema maneja cantidades de productos con decimales, NO: si solo maneja cantidades entera")
                                If .Equals("SI") Then
                                    EsDecimal = "D"
                                End If
                            End With
                            Dim frmCant As New FrmIngresar("Indique a cuántas unidades de la línea desea asignar este precio", "Indicar Precio", CStr(Cls.Orden_producto_stk.cantidad), CChar(EsDecimal), Cls.Orden_producto_stk.cantidad, True, True)
                            ClsEstilo.AplicarEstilo(frmCant, ClsVariablesSesion.Instancia)
                            Application.DoEvents()
                            If frmCant.ShowDialog = DialogResult.OK Then
                                Dim CantNueva = frmCant.Tag
                                ' A non-stock line is split just as for a description change. The
                                ' remainder keeps the old price, and the original gets CantNueva
                                ' and the new price.
                                If CantNueva <> Cls.Orden_producto_stk.cantidad Then
                                    Dim row = New orden_producto_stk
                                    row = Cls.Orden_producto_stk.Clone
                                    row.cantidad -= CantNueva
                                    row.ProductoCantidad.cantidad = row.cantidad
                                    row.setAdicional("nro_orden", nro_orden)
                                    Cls.Orden.lst_OrdenProducto_stk.Add(row)
                                End If
                                Cls.Orden_producto_stk.cantidad = CantNueva
                                Cls.Orden_producto_stk.ProductoCantidad.cantidad = CantNueva
                                Cls.Orden_producto_stk.precio_pactado = D.Tag
                            End If
                        End If
                    End If
                    ActualizarSource()
                End If
            End If
        End If
    End Sub

    Private Sub btnDescuento_Click(sender As Object, e As EventArgs) Handles btnDescuento.Click
        ' Discount and surcharge share AgregarPromocionLinea. True selects a discount, and False,
        ' in btnRecargo_Click below, a surcharge.
        AgregarPromocionLinea(True)
    End Sub

    Private Sub btnRecargo_Click(sender As Object, e As EventArgs) Handles btnRecargo.Click
        AgregarPromocionLinea(False)
    End Sub
End Class
