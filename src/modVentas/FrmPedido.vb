Imports modEntities

''' <summary>
''' An order taken on a route sheet: the client, one product, its quantity and price. Aceptar saves it as a sales
''' invoice on the client's account (process, lines, payment, ledger) carried by a new stop of the sheet; Tag
''' returns that stop (hoja_ruta_comprobante).
''' </summary>
Public Class FrmPedido
    Inherits Form

    Friend WithEvents cbxCliente As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .DisplayMember = "ApeyNom", .Dock = DockStyle.Top}
    Friend WithEvents cbxProducto As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .DisplayMember = "descripcion", .Dock = DockStyle.Top}
    Friend WithEvents txtCantidad As New TextBox With {.Text = "1", .Dock = DockStyle.Top}
    Friend WithEvents txtPrecio As New TextBox With {.Dock = DockStyle.Top}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Bottom}
    Private ReadOnly _sesion As ClsVariablesSesion, _hr As hoja_ruta

    Public Sub New(sesion As ClsVariablesSesion, hr As hoja_ruta)
        _sesion = sesion : _hr = hr
        Text = "Pedido para la hoja de ruta " & hr.nro
        cbxCliente.DataSource = EntidadBase.FillList(Of cliente)("SELECT * FROM cliente ORDER BY ApeyNom", sesion.getConn, sesion.getTrn)
        cbxProducto.DataSource = EntidadBase.FillList(Of producto)("SELECT * FROM producto ORDER BY descripcion", sesion.getConn, sesion.getTrn)
        ' Docked controls are laid out starting from the last one added, so with Dock Top this
        ' order shows client, product, quantity and price from the top down, with the button
        ' docked at the bottom.
        Controls.AddRange({txtPrecio, txtCantidad, cbxProducto, cbxCliente, btnAceptar})
    End Sub

    Private Sub cbxProducto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxProducto.SelectedIndexChanged
        ' Choosing a product copies its list price into txtPrecio, but the user can still change
        ' it, and the order line takes whatever text is in the box.
        If cbxProducto.SelectedItem IsNot Nothing Then txtPrecio.Text = CType(cbxProducto.SelectedItem, producto).precio.ToString
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim cli = TryCast(cbxCliente.SelectedItem, cliente), prod = TryCast(cbxProducto.SelectedItem, producto)
        ' Val reads only the leading number, so "abc" gives 0 and is refused, and "2,5" gives 2
        ' because Val stops at the comma.
        If cli Is Nothing OrElse prod Is Nothing OrElse Val(txtCantidad.Text) <= 0 Then
            MessageBox.Show("Elija el cliente, el producto y la cantidad.", "Pedido", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The order is charged to the client's account: the payment form whose tipo is "CTA CTE"
        ' in any letter case, and the branch's first point of sale.
        Dim ctaCte = ClsEnumerados.Instancia.Formas_Pago.Find(Function(x) x.tipo.ToUpper = "CTA CTE")
        Dim pto = ClsEnumerados.Instancia.lstPtoVtaSucursal.FirstOrDefault
        If ctaCte Is Nothing OrElse pto Is Nothing Then
            MessageBox.Show("Falta la forma de pago CTA CTE o el punto de venta de la sucursal.", "Pedido", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim cls As New ClsFacturaVta
        cls.IniciarTrn()
        ' Every insert in this block goes through cls's connection and transaction, so either the
        ' whole order is committed or all of it is rolled back by the Catch.
        Try
            Dim f As New factura With {.entidad_id = cli.id, .sucursal_id = _sesion.Sucursal.id, .usuario_id = _sesion.Usuario.id, .pto_vta_id = pto.id, .Pto_vta = pto,
                                       .conciliado = pto.conciliado, .fecha = _sesion.FechaHoy, .vencimiento = _sesion.FechaHoy, .observacion = "Pedido en la hoja de ruta " & _hr.nro}
            ' The invoice type comes from the company's and the client's IVA conditions; if no
            ' type results, First throws, and the order is rolled back.
            f.tipo = factura.getTipoDeFactura(_sesion.Empresa.condicion_iva, cli.Entidad.iva, False, False, False, False).First
            f.nro_factura = New ClsVentaAgilProdCant With {.Factura = f}.GetPrefijoNroFactura(f.tipo, pto)
            ' The process row is inserted first because the invoice stores its proceso_id, taken
            ' from what Insert returns.
            f.proceso_id = New proceso("FACTURA VENTA", f.nro_factura, _sesion.FechaHora, f.observacion).Insert(cls.getConn, cls.gettrn)
            f.Insert(cls.getConn, cls.gettrn)
            ' The line needs f.id, so the invoice must be inserted first; a price typed as "12,50"
            ' is read by Val as 12.
            Dim l As New factura_linea With {.factura_id = f.id, .Factura = f, .producto_id = prod.id, .cod_bar = prod.cod_bar, .descripcion = prod.descripcion,
                                             .cantidad = CDec(Val(txtCantidad.Text)), .precio = CDec(Val(txtPrecio.Text)), .iva = prod.iva}
            l.Insert(cls.getConn, cls.gettrn)
            f.lst_FacturaLinea = New List(Of factura_linea) From {l}
            ' A single payment charges the whole invoice total to the account; it is built after
            ' the line list is attached.
            f.lst_Pago = New List(Of pago) From {New pago With {.forma_pago_id = ctaCte.id, .Forma_pago = ctaCte, .importe = f.v_TotalFactura}}
            cls.Factura = f
            cls.PersistirPagos()
            ClsVentaContable.VentaContable(f, ClsEnumerados.Instancia.lst_Moneda.First, _sesion, Nothing)
            Dim hrc As New hoja_ruta_comprobante With {.hoja_ruta_id = _hr.id, .factura_id = f.id, .Factura = f, .cliente_sucursal_id = f.cliente_sucursal_id, .Hoja_ruta = _hr}
            ' The new stop's nro_orden is one more than the highest order among the sheet's
            ' current stops: with stops 1, 2 and 5 it gets 6, and on an empty sheet DefaultIfEmpty
            ' gives 0, so it gets 1.
            hrc.setAdicional("nro_orden", _hr.lstHojaRutaComprobante.Select(Function(x) x.vOrdenAdic).DefaultIfEmpty(0).Max + 1)
            hrc.Insert(cls.getConn, cls.gettrn)
            ' The commit comes before Tag and DialogResult, so the caller receives the stop only
            ' once it is stored; setting DialogResult closes the modal form.
            cls.gettrn.Commit()
            Tag = hrc
            DialogResult = DialogResult.OK
        Catch ex As Exception
            cls.gettrn.Rollback()
            MessageBox.Show("No se pudo guardar el pedido. " & ex.Message, "Pedido", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
