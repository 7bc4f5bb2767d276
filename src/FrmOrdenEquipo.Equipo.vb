' Handles the equipment, discount, image and line-order parts of the work-order form, all working
' on the order held in Cls.Orden. An equipment code is looked up on each key release in txtEquipo,
' and Enter or Tab hands it to Cls.getEquipo. MostrarEquipo and MostrarCliente then repaint the
' labels, and the equipment-state link handler is run again. Discounts are added to the order as
' extra work lines. The up and down buttons swap the "nro_orden" value carried by the line lists
' stored in each grid row, and each change to those lists is followed by ActualizarSource so the
' grid shows it.
Imports modComunicacion.ClsComunicacion
Imports modEntidad.ClsEntidades
Imports modEntities
Imports modEntities.ClsVariablesSesion
Imports modEstilos.ClsEstilo
Imports modFunciones
Imports modFunciones.ClsFunciones
Imports modImagenes
Imports modImagenes.ClsImagenFoto
Imports modLogistica.ClsFormatos
Imports modPermisos.ClsPermisos
Imports modVentas
Imports MySql.Data.MySqlClient
Imports Telerik.WinControls.UI

Partial Public Class FrmOrdenEquipo
    Inherits System.Windows.Forms.Form

#Region "Botonera Factura"

#Region "Promociones"

    Private Sub btnAgregarDescuentos_Click(sender As Object, e As EventArgs) Handles btnAgregarDescuentos.Click
        ' The total is read before the dialog opens, so a percentage discount is worked out on the
        ' total as it stood when the button was pressed.
        Dim precioTotal As Decimal = Cls.Orden.v_precioTotal
        Dim frmPromocion As Form = loadForm(New DlgPromocion("FACTURA CLIENTE", 0, Cls.Orden.v_precioTotal, Nothing, True, False, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, False), False)
        frmPromocion.MdiParent = Nothing
        If frmPromocion.ShowDialog() = DialogResult.OK Then
            Dim regDescuento = frmPromocion.Tag
            ' The discount goes in as a work line with no price id and a zero agreed price, so its
            ' only effect on the order is the customer bonification.
            Dim descuento As New orden_trabajo
            descuento.observacion = regDescuento.descripcion
            descuento.trabajo_precio_id = 0
            descuento.precio_pactado = 0
            descuento.bonificacion_cliente = regDescuento.descuento
            descuento.promocion_linea_cliente_id = regDescuento.id

            If regDescuento.tipo.ToUpper = "PORCENTAJE" Then
                ' A percentage promotion becomes an amount, for example 10 on a total of 2500
                ' gives (10 * 2500) / 100 = 250. Any other type uses the promotion value as a
                ' fixed amount.
                descuento.bonificacion_cliente = (regDescuento.descuento * precioTotal) / 100
            Else
                descuento.bonificacion_cliente = regDescuento.descuento
            End If

            Cls.Orden.lst_OrdenTrabajo.Add(descuento)
            ' The new line is only in Cls.Orden until ActualizarSource rebuilds the grid's data
            ' from the order.
            ActualizarSource()
            Me.dgvLineas.Refresh()
        End If

    End Sub


#End Region

#Region "Imagenes"

    Private Sub btnImportarFoto_Click(sender As Object, e As EventArgs) Handles btnImportarFoto.Click

        Dim imgproducto As New ClsImagenFoto
        imgproducto.PermiteImagen = True
        ' The dialog edits Cls.Orden directly, so the photo count is read from the order once the
        ' dialog has closed.
        Dim dlgImagenOrden As New FrmImagenesOrden(Cls.Orden, True, True, "ORDEN.CARACTERISTICA", False, False)
        dlgImagenOrden.FrmImagenesLoad()
        dlgImagenOrden.ShowDialog()
        ' The label is only rewritten when photos exist, so with zero photos it keeps whatever
        ' text it had before.
        If Cls.Orden.lst_Foto.Count <> 0 Then
            Me.lblCantImagenesAdjuntadas.Text = "Cantidad de imágenes  # " & Cls.Orden.lst_Foto.Count.ToString
        End If

    End Sub

#End Region

#End Region

#Region "Equipo"

    Private Sub TxtEquipo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEquipo.KeyDown
        If (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab) Then

            ' abrirForm is true only when the event comes from a control other than txtEquipo.
            ' Data-loaded checks are always requested here.
            PedirDatosEquipo(sender IsNot Me.txtEquipo, True)

            txtTrabajo.Select()

            ' Suppressing the key keeps Enter or Tab from also taking its default action after
            ' focus has been moved to txtTrabajo.
            e.SuppressKeyPress = True
        End If

    End Sub

    Private Sub TxtEquipo_KeyUp(sender As Object, e As KeyEventArgs) Handles txtEquipo.KeyUp
        Dim lstEquipos As New equipo()
        ' Runs a database lookup by code on every key release, so the label follows the text as it
        ' is typed.
        lstEquipos.FillByCodigo(txtEquipo.Text, ClsVariablesSesion.Instancia.getConn)

        If lstEquipos.id <> 0 Then
            Cls.Orden.Equipo = lstEquipos
            Cls.Orden.equipo_id = lstEquipos.id
            MostrarEquipo()
            lklEstadoEquipo.Enabled = True
            ' The link handler is called with no sender to refresh the equipment-state display for
            ' the equipment just found.
            lklEstadoEquipo_LinkClicked(Nothing, Nothing)
            If EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "MODIFICAR DATOS EQUIPO", False, "", "Creado dinamicamente, agregar descripcion") Then
                btnModificarEquipo.Enabled = True
            End If
        Else
            ' No match in the database, but the text still equals the code already on the order,
            ' so the current equipment stays shown and editable.
            If lstEquipos.id = 0 And Me.txtEquipo.Text = Cls.Orden.Equipo.codigo Then
                btnModificarEquipo.Enabled = True
                Me.lblEquipo.Text = Cls.Orden.Equipo.vMarcaModelo
                lklEstadoEquipo.Enabled = True
            Else
                btnModificarEquipo.Enabled = False
                Me.lblEquipo.Text = ""
                lklEstadoEquipo.Enabled = False
            End If

        End If
    End Sub

    Private Sub txtEquipo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEquipo.Validating
        ' The error is cleared first and only set again for an empty code. Validation is never
        ' cancelled, so an order without equipment is still allowed.
        erpAdvertencia.SetError(sender, Nothing)
        If txtEquipo.Text.Trim.Length = 0 Then
            erpAdvertencia.SetError(sender, "Si la orden es para un equipo, indique el código.")
        End If

    End Sub

    Private Sub PedirDatosEquipo(abrirForm As Boolean, Optional controlarDatosCaragos As Boolean = True)
        ' Spaces are removed before the lookup, so codes typed with spaces still match.
        Me.txtEquipo.Text = Me.txtEquipo.Text.Replace(" ", "")
        Me.Cls.getEquipo(Me.txtEquipo.Text, abrirForm, controlarDatosCaragos)
        MostrarEquipo()
        MostrarCliente()
        lklEstadoEquipo_LinkClicked(Nothing, Nothing)
        If Me.txtTrabajo.Focused = False Then
            txtTrabajo.Select()
        End If
    End Sub

    Private Sub MostrarEquipo()
        ' An empty or blank code is treated as no equipment, which shows the placeholder text and
        ' disables the state link.
        If Cls.Orden.Equipo.codigo.Trim.Length > 0 Then
            Me.txtEquipo.Text = Cls.Orden.Equipo.codigo
            Me.lblEquipo.Text = Cls.Orden.Equipo.vMarcaModelo
            lklEstadoEquipo.Enabled = True
        Else
            Me.txtEquipo.Text = ""
            Me.lblEquipo.Text = "(Indique el código del equipo)"
            lklEstadoEquipo.Enabled = False
        End If
    End Sub

    Private Function permiteSinEquipo(sender As Object) As Boolean
        ' Asks for confirmation only when the equipment data is not loaded but a client is set.
        ' Otherwise it falls through to the generic save confirmation.
        If Not Cls.Orden.Equipo.vDatosCargados And CType((Cls.Orden.Cliente), entidad).id > 0 Then
            Dim pLocationMsg As New Point
            pLocationMsg = New Point
            ' Places the dialog near txtEquipo by adding the offsets of its parent and of the
            ' form, plus a fixed margin.
            pLocationMsg.X = Me.txtEquipo.Right + Me.txtEquipo.Parent.Left + Me.Left + 25
            pLocationMsg.Y = Me.txtEquipo.Bottom + Me.txtEquipo.Parent.Top + Me.Top + 60
            ' The parameter defaults to "0". A non-numeric value, or any number other than 1,
            ' saves without asking.
            Dim pregunta = parametro.GetValor("PREGUNTA SI GUARDA ORDEN SIN EQUIPO", "0", "Si el valor es 1 entonces antes de guardar un presupuesto sin equipo pide confirmación, 0 para no pedir confirmación")
            If IsNumeric(pregunta) Then
                If pregunta = 1 Then
                    ' The No button is the default, so pressing Enter in this dialog refuses the
                    ' save.
                    Dim dlgConfirmar As Form = New FrmConfirmar(pLocationMsg,
                                                                "¿Está seguro de que desea guardar la orden sin equipo?",
                                                                "Cliente: " & Cls.Orden.vClienteSucursal, MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, False)
                    Call AplicarEstilo(dlgConfirmar, ClsVariablesSesion.Instancia)
                    If dlgConfirmar.ShowDialog() <> DialogResult.Yes Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else
                Return True
            End If
        Else
            ' The If(False, ...) always picks "?", so the message never mentions an internal
            ' order.
            If MessageBox.Show("¿Está seguro de que desea guardar la orden" & If(False, " interna?", "?"), "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) <> DialogResult.Yes Then
                Return False
            End If
            Return True
        End If

    End Function

#End Region

#Region "Control de Lineas"

    Private Sub btnArriba_Click(sender As Object, e As EventArgs) Handles btnArriba.Click
        If dgvLineas.SelectedRows.Count > 0 Then
            ' Each grid row keeps its work lines and product lines in the colLstOT and colLstOP
            ' cells. These lists and the row index are what moverLineas renumbers.
            Dim lstot As List(Of orden_trabajo) = dgvLineas.CurrentRow.Cells(Me.colLstOT.Index).Value
            Dim lstop As List(Of orden_producto_stk) = dgvLineas.CurrentRow.Cells(Me.colLstOP.Index).Value
            Dim posicion As Integer = dgvLineas.CurrentRow.Index
            moverLineas(lstot, lstop, True, posicion)
        End If
    End Sub

    Private Sub btnAbajo_Click(sender As Object, e As EventArgs) Handles btnAbajo.Click
        If dgvLineas.SelectedRows.Count > 0 Then
            Dim lstot As List(Of orden_trabajo) = dgvLineas.CurrentRow.Cells(Me.colLstOT.Index).Value
            Dim lstop As List(Of orden_producto_stk) = dgvLineas.CurrentRow.Cells(Me.colLstOP.Index).Value
            Dim posicion As Integer = dgvLineas.CurrentRow.Index
            moverLineas(lstot, lstop, False, posicion)
        End If
    End Sub

    Private Sub moverLineas(ByVal lstot As List(Of orden_trabajo), ByVal lstop As List(Of orden_producto_stk), subir As Boolean, posicion As Integer)
        Dim row As Integer
        Dim siguienteNroLinea As Integer
        If lstot.Any Then
            ' The Exists lambda ignores its item, so this check is true when the order has any
            ' work line and the row is not already first (when moving up) or last (when moving
            ' down).
            If lstot.Exists(Function(x) x.trabajo_precio_id > 0) AndAlso Cls.Orden.lst_OrdenTrabajo.Exists(Function(x) If(subir, posicion <> 0, posicion <> dgvLineas.RowCount - 1)) Then
                row = posicion
                siguienteNroLinea = 0
                If subir Then
                    siguienteNroLinea = posicion - 1
                Else
                    siguienteNroLinea = posicion + 1
                End If

                Dim lstotSiguiente As List(Of orden_trabajo) = dgvLineas.Rows(siguienteNroLinea).Cells(Me.colLstOT.Index).Value
                Dim lstopSiguiente As List(Of orden_producto_stk) = dgvLineas.Rows(siguienteNroLinea).Cells(Me.colLstOP.Index).Value


                ' Actualizar el número de orden en el siguiente item 
                If lstopSiguiente.Any Then
                    ' The neighbour's lines are renumbered only if they hold a real product. A
                    ' neighbour that is only a discount line keeps its number.
                    If lstopSiguiente.Exists(Function(x) x.producto_id > 0 Or x.producto_stk_id > 0) Then
                        For Each ps In lstopSiguiente
                            ps.setAdicional("nro_orden", row)
                        Next
                    End If
                End If

                If lstotSiguiente.Any Then
                    ' Work lines count only when they have a price id, so a row holding just a
                    ' discount line (price id 0) is not moved by this block.
                    If lstotSiguiente.Exists(Function(x) x.trabajo_precio_id > 0) Then
                        For Each ps In lstotSiguiente
                            ps.setAdicional("nro_orden", row)
                        Next
                    End If
                End If

                ' Actualizar el número de orden en el item actual
                For Each ps In lstot
                    ps.setAdicional("nro_orden", siguienteNroLinea)
                Next

                ' actualizar  datasource
                ActualizarSource()
            End If
        End If

        ' Product lines go through the same swap on their own. A row holding both kinds of line
        ' can therefore be renumbered by both blocks.
        If lstop.Any Then

            ' As above, this is true when the order has any product line and the row is not at the
            ' edge of the grid in the chosen direction.
            If lstop.Exists(Function(x) x.producto_id > 0 Or x.producto_stk_id > 0) AndAlso Cls.Orden.lst_OrdenProducto_stk.Exists(Function(x) If(subir, posicion <> 0, posicion <> dgvLineas.RowCount - 1)) Then
                row = posicion
                siguienteNroLinea = 0
                If subir Then
                    siguienteNroLinea = posicion - 1
                Else
                    siguienteNroLinea = posicion + 1
                End If

                ' The neighbour's lists are read from the grid as it stands after any
                ' ActualizarSource call made by the work-line block.
                Dim lstotSiguiente As List(Of orden_trabajo) = dgvLineas.Rows(siguienteNroLinea).Cells(Me.colLstOT.Index).Value
                Dim lstopSiguiente As List(Of orden_producto_stk) = dgvLineas.Rows(siguienteNroLinea).Cells(Me.colLstOP.Index).Value


                ' Actualizar el número de orden en el siguiente item 
                If lstopSiguiente.Any Then
                    If lstopSiguiente.Exists(Function(x) x.producto_id > 0 Or x.producto_stk_id > 0) Then
                        For Each ps In lstopSiguiente
                            ps.setAdicional("nro_orden", row)
                        Next
                    End If
                End If

                If lstotSiguiente.Any Then
                    If lstotSiguiente.Exists(Function(x) x.trabajo_precio_id > 0) Then
                        For Each ps In lstotSiguiente
                            ps.setAdicional("nro_orden", row)
                        Next
                    End If
                End If

                ' Actualizar el número de orden en el item actual
                For Each ps In lstop
                    ps.setAdicional("nro_orden", siguienteNroLinea)
                Next

                ' actualizar  datasource
                ActualizarSource()
            End If
        End If

    End Sub

#End Region

End Class
