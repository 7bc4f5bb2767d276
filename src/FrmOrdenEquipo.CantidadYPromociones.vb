' Handles quantity and promotion edits for the order line selected in dgvLineas. Each grid row
' keeps its grouped units in a list column: orden_producto_stk for products and orden_trabajo for
' labour. Each action decides between product and labour from the ids on Cls.Orden_producto_stk
' and Cls.Orden_trabajo, asks how many units to affect, and then changes the first units of the
' row's list in order. Units split off from their group get a new nro_orden extra value, one above
' the order's highest vOrdenAdic. Unsaved units (id 0) are marked "D", while saved ones are left
' alone and reported, and the handlers refresh the grid through ActualizarSource after changing
' the lists.
Imports Telerik.WinControls
Imports modEntities
Imports modServicios.ClsServicios
Imports modFunciones.ClsFunciones
Imports modEntidad.ClsEntidad
Imports modComunicacion.ClsComunicacion
Imports modEstilos.ClsEstilo
Imports MySql.Data.MySqlClient
Imports modFunciones.ClsCampo
Imports modWebServices.ClsWebService
Imports modStock.ClsProductoExistencia
Imports modPermisos.ClsPermisos
Imports modVentas
Imports modStock
Imports modFunciones
Imports modEstilos

Partial Public Class FrmOrdenEquipo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies a promotion chosen in DlgPromocion to some units of the selected row, passing
    ''' descuento as one dialog flag and its negation as the next. Products are checked before
    ''' labour, so a row with both ids set is handled as a product. The chosen promotion comes back
    ''' through the dialog's Tag.
    ''' </summary>
    Private Sub AgregarPromocionLinea(ByVal descuento As Boolean)
        If Cls.Orden_producto_stk.producto_id > 0 Or Cls.Orden_producto_stk.producto_stk_id > 0 Then
            ' Stock products take their producto from Producto_stk, while other products use the
            ' line's own Producto.
            Dim prod As producto = IIf(Cls.Orden_producto_stk.producto_stk_id > 0, Cls.Orden_producto_stk.Producto_stk.Producto, Cls.Orden_producto_stk.Producto)
            Dim oFr = modPermisos.ClsPermisos.loadForm(New DlgPromocion("FACTURA CLIENTE", Cls.Orden_producto_stk.bonificacion, Cls.Orden_producto_stk.vSubTotal, Cls.Orden_producto_stk.PromocionLinea,
                                                descuento,
                                                Not descuento,
                                                prod,
                                                Nothing,
                                                Cls.Orden.Cliente.Entidad,
                                                prod.MarKa,
                                                True,
                                                Nothing,
                                                Nothing,
                                                False), False)
            ' Cleared so the form can be shown modally, since ShowDialog refuses a form that is an
            ' MDI child.
            oFr.MdiParent = Nothing

            If oFr.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The next group number is one above the highest vOrdenAdic among all product
                ' lines of the order, so units split off below form a new group. For example,
                ' existing values 1 and 3 give 4.
                Dim nro_orden As Integer = 0
                If Cls.Orden.lst_OrdenProducto_stk.Any Then
                    nro_orden = Cls.Orden.lst_OrdenProducto_stk.Max(Function(x) x.vOrdenAdic) + 1
                Else
                    nro_orden = 1
                End If

                ' The cell holds the units grouped behind the row, and these objects are changed
                ' directly.
                Dim lst As List(Of orden_producto_stk) = dgvLineas.CurrentRow.Cells(Me.colLstOP.Index).Value
                Dim cantidad As Integer = ClsFacturaVta.getCantidad(lst, "Promoción", "Indique a cuántas unidades de la línea desea agregar la promoción")
                ' Only the first cantidad units of the list receive the promotion, in list order.
                For i As Integer = 1 To cantidad
                    With lst(i - 1)
                        .PromocionLinea = oFr.Tag
                        .promocion_linea_id = .PromocionLinea.id

                        ' The percentage is taken from the agreed price times the quantity. For
                        ' example, 2 at 200 at 15 gives 60. Other types use descuento as a fixed amount.
                        If .PromocionLinea.tipo.ToUpper = "PORCENTAJE" Then
                            .bonificacion = 0
                            .bonificacion = .precio_pactado * .cantidad * .PromocionLinea.descuento / 100
                        Else
                            .bonificacion = .PromocionLinea.descuento
                        End If

                        'Si queda un solo producto se imputa el resto
                        If cantidad <> lst.Sum(Function(x) x.cantidad) Then
                            ' The tag is set only when part of the group is covered. With 3 units
                            ' of 1 each and cantidad 2, the two promoted units get nro_orden and
                            ' the third stays in its old group; with all 3 chosen, no tag is set.
                            .setAdicional("nro_orden", nro_orden)
                        End If
                    End With
                Next

                ActualizarSource()
            End If
        ElseIf Cls.Orden_trabajo.trabajo_precio_id > 0 Then
            ' For labour, no product, client or brand is passed to the dialog, and
            ' bonificacion_cliente and vSubTotalPrecio take the place of the product amounts.
            Dim oFr = modPermisos.ClsPermisos.loadForm(New DlgPromocion("FACTURA CLIENTE", Cls.Orden_trabajo.bonificacion_cliente, Cls.Orden_trabajo.vSubTotalPrecio, Cls.Orden_trabajo.PromocionLineaCliente,
                                                descuento,
                                                Not descuento,
                                                Nothing,
                                                Nothing,
                                                Nothing,
                                                Nothing,
                                                True,
                                                Nothing,
                                                Nothing,
                                                False), False)
            oFr.MdiParent = Nothing

            If oFr.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim nro_orden As Integer = 0
                ' Same numbering as for products, but taken over the order's labour lines.
                If Cls.Orden.lst_OrdenTrabajo.Any Then
                    nro_orden = Cls.Orden.lst_OrdenTrabajo.Max(Function(x) x.vOrdenAdic) + 1
                Else
                    nro_orden = 1
                End If

                Dim lst As List(Of orden_trabajo) = dgvLineas.CurrentRow.Cells(Me.colLstOT.Index).Value
                Dim cantidad As Integer = ClsFacturaVta.getCantidad(lst, "Promoción", "Indique a cuántas unidades de la línea desea agregar la promoción")
                For i As Integer = 1 To cantidad
                    With lst(i - 1)
                        .PromocionLineaCliente = oFr.Tag
                        .promocion_linea_cliente_id = .PromocionLineaCliente.id

                        ' For labour, the percentage is taken of vSubTotalPrecio. For example, 15 on
                        ' a subtotal of 300 gives 45.
                        If .PromocionLineaCliente.tipo.ToUpper = "PORCENTAJE" Then
                            .bonificacion_cliente = 0
                            .bonificacion_cliente = .PromocionLineaCliente.descuento * .vSubTotalPrecio / 100
                        Else
                            .bonificacion_cliente = .PromocionLineaCliente.descuento
                        End If

                        'Si queda un solo producto se imputa el resto
                        If cantidad <> lst.Count Then
                            ' Here the split test counts list entries instead of summing cantidad:
                            ' with 4 entries, choosing 2 tags them and choosing 4 does not.
                            .setAdicional("nro_orden", nro_orden)
                        End If
                    End With
                Next

                ActualizarSource()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the promotion from some units of the selected row by zeroing the amount and the
    ''' promotion id; the promotion object on each unit is not touched. Labour is checked before
    ''' products here, the reverse of AgregarPromocionLinea.
    ''' </summary>
    Private Sub btnQuitarPromo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuitarPromo.Click
        ' Without a selected row there is no unit list to change.
        If Me.dgvLineas.CurrentRow Is Nothing Then Exit Sub

        If Cls.Orden_trabajo.trabajo_precio_id > 0 Then
            Dim nro_orden As Integer = 0
            If Cls.Orden.lst_OrdenTrabajo.Any Then
                nro_orden = Cls.Orden.lst_OrdenTrabajo.Max(Function(x) x.vOrdenAdic) + 1
            Else
                nro_orden = 1
            End If

            Dim lst As List(Of orden_trabajo) = dgvLineas.CurrentRow.Cells(Me.colLstOT.Index).Value
            Dim cantidad As Integer = ClsFacturaVta.getCantidad(lst, "Promoción", "Indique a cuántas unidades de la línea desea quitar la promoción")
            For i As Integer = 1 To cantidad
                With lst(i - 1)
                    .bonificacion_cliente = 0
                    .promocion_linea_cliente_id = 0
                    If cantidad <> lst.Count Then
                        ' A partial removal regroups the cleared units under the new nro_orden,
                        ' the same way adding a promotion does.
                        .setAdicional("nro_orden", nro_orden)
                    End If
                End With
            Next

            ActualizarSource()
        ElseIf Cls.Orden_producto_stk.producto_stk_id > 0 Or Cls.Orden_producto_stk.producto_id > 0 Then
            Dim nro_orden As Integer = 0
            If Cls.Orden.lst_OrdenProducto_stk.Any Then
                nro_orden = Cls.Orden.lst_OrdenProducto_stk.Max(Function(x) x.vOrdenAdic) + 1
            Else
                nro_orden = 1
            End If

            Dim lst As List(Of orden_producto_stk) = dgvLineas.CurrentRow.Cells(Me.colLstOP.Index).Value
            Dim cantidad As Integer = ClsFacturaVta.getCantidad(lst, "Promoción", "Indique a cuántas unidades de la línea desea quitar la promoción")
            For i As Integer = 1 To cantidad
                With lst(i - 1)
                    .bonificacion = 0
                    .promocion_linea_id = 0
                    'Si queda un solo producto se imputa el resto
                    If cantidad <> lst.Sum(Function(x) x.cantidad) Then
                        .setAdicional("nro_orden", nro_orden)
                    End If
                End With
            Next

            ActualizarSource()
        End If
    End Sub

    ''' <summary>
    ''' Removes units from the selected row. Labour units are only marked, while product units may
    ''' be split so that exactly the requested quantity is removed. Saved units (id not 0) are never
    ''' marked; they only set a flag for the closing warning.
    ''' </summary>
    Private Sub btnQuitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitar.Click
        Dim hayQueLimpiar As Boolean = False
        Dim hayQueAnular As Boolean = False
        If Cls.Orden_trabajo.trabajo_precio_id > 0 Or Cls.Orden_trabajo.promocion_linea_cliente_id > 0 Then
            Dim lst As List(Of orden_trabajo) = dgvLineas.CurrentRow.Cells(Me.colLstOT.Index).Value
            Dim cantidad As Integer = ClsFacturaVta.getCantidad(lst, "Quitar", "Indique cuántas unidades de la línea desea quitar")
            For i As Integer = 1 To cantidad
                With lst(i - 1)
                    If .id = 0 Then
                        ' Unsaved units are flagged "D"; saved ones only set hayQueLimpiar.
                        .EstadoFila = "D"
                    Else
                        hayQueLimpiar = True
                    End If
                End With
            Next
        ElseIf Cls.Orden_producto_stk.producto_id > 0 Then
            Dim nro_orden As Integer = 0
            If Cls.Orden.lst_OrdenProducto_stk.Any Then
                nro_orden = Cls.Orden.lst_OrdenProducto_stk.Max(Function(x) x.vOrdenAdic) + 1
            Else
                nro_orden = 1
            End If

            ' The input type decides whether the quantity request below accepts decimals.
            Dim tipoInputLinea As String = GetTipoNumericoOTLinea()
            Dim cant As Decimal = dgvLineas.CurrentRow.Cells(colCantidad.Index).Value
            Dim npe As npProductoExistencia
            ' npe describes what can be removed: the stock product with the row's quantity, or a
            ' clone of the quantity product, so that setting cantidad leaves the line's own
            ' ProductoCantidad unchanged.
            If Cls.Orden_producto_stk.vProducto.es_producto_stk Then
                npe = New npProductoExistencia(Cls.Orden_producto_stk.Producto_stk, cant)
            Else
                Dim prodCant As producto_cantidad = Cls.Orden_producto_stk.ProductoCantidad.Clone
                prodCant.cantidad = cant
                npe = New npProductoExistencia(prodCant)
            End If

            'pedir cantidades
            Dim cantidad As Decimal = 0
            ' A row whose quantity is exactly 1 is removed whole without asking.
            If cant <> 1 Then
                cantidad = ClsProductoExistencia.SolicitarCantidades(npe, tipoInputLinea, True, cant, "Indique la cantidad a quitar:")
            Else
                cantidad = cant
            End If

            Dim lst As List(Of orden_producto_stk) = dgvLineas.CurrentRow.Cells(Me.colLstOP.Index).Value

            ' Consumes units from the front of the list until the requested quantity is covered.
            ' For example, one unit of 5 and a request of 2: a new "N" clone of 3 is added to the
            ' order, the first unit shrinks to 2 and is marked, cantidad drops to 0 and the loop
            ' ends. With units 1, 1, 1 and a request of 2, the first two are marked.
            While cantidad > 0 AndAlso lst.Any
                With lst.First
                    If .cantidad > cantidad Then 'agregar cantidades para desagrupar
                        Dim lineaEnteroNueva As orden_producto_stk = .Clone
                        lineaEnteroNueva.EstadoFila = "N"
                        lineaEnteroNueva.cantidad = .cantidad - cantidad
                        .cantidad = cantidad
                        .setAdicional("nro_orden", nro_orden)
                        Cls.Orden.lst_OrdenProducto_stk.Add(lineaEnteroNueva)
                    End If

                    If .id = 0 Then
                        .EstadoFila = "D"
                    Else
                        hayQueAnular = True
                    End If
                    cantidad -= .cantidad
                    ' The head is removed from lst so the next pass handles the following unit;
                    ' the state set on that unit stays on the object.
                    lst.Remove(lst.First)
                End With
            End While
        End If

        If hayQueLimpiar Or hayQueAnular Then
            ' The text names trabajos, productos or both, depending on which branch met saved
            ' units.
            MessageBox.Show("Quedaron " & IIf(hayQueLimpiar, "trabajos ", "") & IIf(hayQueAnular, "productos ", "") & "sin quitar porque ya fueron guardados. Deberá anularlos.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ActualizarSource()
    End Sub

    ''' <summary>
    ''' Returns "D" only for a product line whose product is not a stock product and when
    ''' PRODUCTO_CANTIDAD_CON_DECIMALES is "SI". Every other case, labour rows included, returns
    ''' "I". The result is the input type passed to SolicitarCantidades.
    ''' </summary>
    Private Function GetTipoNumericoOTLinea() As String
        Dim res As String = "I"

        If Cls.Orden_producto_stk.producto_id > 0 Or Cls.Orden_producto_stk.producto_stk_id > 0 Then
            Dim tipoInput As Boolean = "SI" = cfg_Configuracion.Param_PRODUCTO_CANTIDAD_CON_DECIMALES
            If Cls.Orden_producto_stk.vProducto.es_producto_stk Then
                'no se permite
                'no se valida porque siempre se trata de unidades completas

            Else    'es producto cantidad
                If tipoInput Then
                    res = "D"

                End If
            End If
        End If
        Return res
    End Function

    ''' <summary>
    ''' Reduces the quantity of a non-stock product row by splitting its first unit: the remainder
    ''' stays on the unit, and the removed part becomes a cloned line marked "D". Stock products and
    ''' labour rows skip the dialog, though ActualizarSource still runs.
    ''' </summary>
    Private Sub btnModificarCantidad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificarCantidad.Click
        Dim entero As Boolean = True
        If Cls.Orden_producto_stk.producto_id > 0 AndAlso Not Cls.Orden_producto_stk.Producto.es_producto_stk Then
            Dim cantidadInicial As Decimal = 1
            ' The dialog starts at the line's quantity, or at 1 when that quantity is 0 or less.
            If Cls.Orden_producto_stk.cantidad > 0 Then cantidadInicial = Cls.Orden_producto_stk.cantidad

            Dim tipo_libre As String = "I"
            If ClsProductoCantidad.UsaProductoCantidadDecimales Then tipo_libre = "D"

            Dim dlg As New FrmIngresar("Indique la cantidad a quitar", "Cantidad", cantidadInicial, tipo_libre, cantidadInicial, True, True)

            ClsEstilo.AplicarEstilo(dlg, modEntities.ClsVariablesSesion.Instancia)
            If dlg.ShowDialog = DialogResult.OK Then
                ' The dialog returns the entered amount through Tag.
                Dim cantidad_quitar As Decimal = dlg.Tag
                Dim lst As List(Of orden_producto_stk) = dgvLineas.CurrentRow.Cells(Me.colLstOP.Index).Value
                Dim cantidadActual As Decimal = lst.First.cantidad

                ' The clone carries the first unit's id, so testing it shows whether that unit was
                ' already saved.
                Dim tempOpValstk As orden_producto_stk = lst.First.Clone
                tempOpValstk.cantidad = cantidad_quitar

                ' Only the removed part is marked "D", and only when the unit was never saved. A
                ' saved unit is left as it is and clears entero, which raises the warning.
                With tempOpValstk
                    If .id = 0 Then
                        .EstadoFila = "D"
                    Else
                        entero = False
                    End If
                End With

                If entero Then
                    ' For example, 5 with 2 removed leaves 3 on the unit and adds a "D" clone of 2
                    ' to the order. Removing all 5 leaves 0, so the unit itself is marked as well.
                    ' ProductoCantidad is kept equal to the new quantity.
                    lst.First.cantidad = cantidadActual - cantidad_quitar 'para que quede lo que no se le quita
                    lst.First.ProductoCantidad.cantidad = lst.First.cantidad
                    If lst.First.cantidad = 0 Then
                        lst.First.EstadoFila = "D"
                    End If


                    Cls.Orden.lst_OrdenProducto_stk.Add(tempOpValstk) 'lo que se quita y no se quiere
                End If
            End If
        End If

        ' entero turns false only for a saved unit, so the warning, with its product wording
        ' always included, appears only in that case.
        If Not entero Then
            MessageBox.Show("Quedaron " & IIf(Not entero, "productos ", "") & "sin quitar porque ya fueron guardados. Deberá anularlos.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ActualizarSource()
    End Sub
End Class
