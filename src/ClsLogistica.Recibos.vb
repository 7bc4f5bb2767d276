' Turns the invoice or credit note held in FacturaNC into double-entry journal lines, and saves
' the receipts and current-account flags for a route sheet's vouchers. VentaContable debits each
' payment and credits VAT, the bonus and income lines. It scales those amounts by the share of the
' invoice the payments cover, and adds an unscaled cost pair for each product line. The list goes
' to libro_diario.AsientoContable with getConn and gettrn, and only after that are the cheque
' movements built during the payment pass inserted. SaveRecibo and SaveResponsableCtaCte both walk
' HojaDeRuta.lstHojaRutaComprobante, skipping vouchers whose invoice type is "COMPRA", and write
' through the same connection and transaction.
Imports modEntities
Imports modFunciones
Imports MySql.Data.MySqlClient
Partial Public Class ClsLogistica
    Inherits ClsMain

    ''' <summary>
    ''' Asentamiento contable de factura de venta en libro diario.
    ''' No persiste, solo genera el asentamiento
    ''' </summary>
    Public Sub VentaContable()
        ' Every entry built here takes the id of the first currency in the enumerated list,
        ' whatever currency the payments use.
        Dim moneda_id As Integer = modEntities.ClsEnumerados.Instancia.lst_Moneda.First.id
        Dim libro As modEntities.libro_diario
        Dim lstLibros As New List(Of modEntities.libro_diario)
        ' Sum of the full amounts of the payments shown in the journal, used later as the
        ' numerator of conversionCuotas.
        Dim totalPago As Decimal = 0
        'Pago
        For Each pago In FacturaNC.lst_Pago.Where(Function(x) x.Forma_pago.MuestraLibroDiario).ToList()
            libro = New modEntities.libro_diario
            With libro
                .cuenta_id = pago.Forma_pago.cuenta_id
                .debe = pago.importe
                .haber = 0
                .proceso_id = FacturaNC.proceso_id
                .sucursal_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.id
                .entidad_id = FacturaNC.entidad_id
                .moneda_id = moneda_id
                .conciliado = FacturaNC.conciliado
                .comprobante = FacturaNC.nro_factura
                .vencimiento = FacturaNC.fecha
                ' Added before the card, cheque and current-account branches, so a current-account
                ' payment counts at its full importe even though its entries are later split into
                ' instalments.
                totalPago += .debe
                'Para las tarjetas
                If pago.Forma_pago.tipo = "TARJETA" Then
                    ' Card payments move the debit to the card's own account and take its
                    ' collection date as the due date.
                    .cuenta_id = pago.PagoTarjeta.Tarjeta_Cobro.Tarjeta.cuenta_id
                    .vencimiento = pago.PagoTarjeta.FechadeCobro
                    .cuotas = pago.PagoTarjeta.cuotas
                End If
                'Para los cheques
                If pago.Forma_pago.tipo = "CHEQUE TERCERO" OrElse pago.Forma_pago.tipo = "E-CHEQ CHEQUE TERCERO" Then
                    .vencimiento = pago.Cheque.vencimiento
                    ' The movement holds a reference to the same libro object that the Else branch
                    ' below adds to lstLibros. The last loop reads that entry's id through this
                    ' link.
                    Dim cheque_movimiento As New modEntities.cheque_movimiento
                    cheque_movimiento.Cheque = pago.Cheque
                    cheque_movimiento.cheque_id = pago.Cheque.id
                    ' Each cheque received is recorded with the INGRESO/INGRESO movement status
                    ' and appended to the cheque's own movement list.
                    cheque_movimiento.movimiento_estado_id = modEntities.movimiento_estado.getIdEstado("INGRESO", "INGRESO")
                    cheque_movimiento.sucursal_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.id
                    cheque_movimiento.pago_id = pago.id
                    cheque_movimiento.LibroDiario = libro
                    pago.Cheque.lstChequeMovimiento.Add(cheque_movimiento)
                End If
                If pago.Forma_pago.tipo = "CTA CTE" Then
                    ' One cloned entry per instalment. If cuotas is 0 the loop never runs, so that
                    ' payment adds no entry at all.
                    For i As Short = 1 To CShort(pago.PagoCtaCte.cuotas)
                        .debe = pago.v_importe_cuota
                        If i = 1 Then
                            ' The first instalment uses PrimerCuota() instead of the regular
                            ' instalment amount, so the two may differ.
                            .debe = pago.PrimerCuota()
                        End If
                        .cuota = i
                        .cuotas = pago.PagoCtaCte.cuotas
                        ' Instalment i falls due i-1 months after the base date, e.g. 3
                        ' instalments from 10 March fall on 10 March, 10 April and 10 May.
                        .vencimiento = pago.PagoCtaCte.vencimiento.AddMonths(i - 1)
                        If FacturaNC.tipo_factura = "NOTA DE CREDITO" Then
                            ' For a credit note the voucher number is that of the invoice reached
                            ' from the first line's CredDeb, not the note's own number.
                            .comprobante = FacturaNC.lst_FacturaLinea.First.CredDeb.Factura_linea.Factura.nro_factura
                        End If
                        ' The same libro object is changed on every pass, so a clone is stored
                        ' each time. Without it, every instalment would show the last one's
                        ' values.
                        lstLibros.Add(libro.Clone)
                    Next
                Else
                    lstLibros.Add(libro)
                End If
            End With
        Next
        ' Share of the invoice covered by the counted payments, e.g. 600 paid on a 1000 total
        ' gives 0.6. A zero total falls back to 1 to avoid dividing by zero.
        Dim conversionCuotas As Decimal
        If FacturaNC.v_TotalFactura <> 0 Then
            conversionCuotas = totalPago / FacturaNC.v_TotalFactura
        Else
            conversionCuotas = 1
        End If
        If FacturaNC.conciliado Then
            ' Only reconciled invoices post VAT. Lines are grouped by VAT rate, and each group's
            ' peso VAT is summed into one credit per rate.
            For Each grupoIva In FacturaNC.lst_FacturaLinea.GroupBy(Function(l) l.iva, Function(iva, c) New With {.iva = iva, .Group = c}) _
                                .Select(Function(c) New With {.totiva = c.Group.Sum(Function(x) x.v_montoIvaPeso), .iva = c.Group.First.iva}).ToList()
                If grupoIva.totiva <> 0 Then
                    libro = New modEntities.libro_diario
                    libro.cuenta_id = modEntities.impuesto.getCuentaId("IVA", "DEBITO", grupoIva.iva)
                    libro.debe = 0
                    ' Scaled by conversionCuotas, e.g. 105 + 42 of VAT at one rate with 0.6
                    ' coverage gives a credit of 88.2.
                    libro.haber = grupoIva.totiva * conversionCuotas
                    libro.proceso_id = FacturaNC.proceso_id
                    libro.sucursal_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.id
                    libro.entidad_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.entidad_id
                    libro.moneda_id = moneda_id
                    libro.conciliado = FacturaNC.conciliado
                    libro.comprobante = FacturaNC.nro_factura
                    libro.vencimiento = FacturaNC.fecha
                    lstLibros.Add(libro)
                End If
            Next
        End If
        '-----------------------------------------------------------------------------------
        '--------------------INICIO IVA PARA EMPRESAS DE REPARTO-----------------------------
        '-----------------------------------------------------------------------------------
        'Se graba lo de la bonificacion
        If FacturaNC.v_TotalBonificacion <> 0 Then
            ' ivaBonificacion sums the bonus VAT before scaling, and ivaBono is never changed
            ' here, so it subtracts nothing.
            Dim ivaBonificacion As Decimal = 0
            Dim ivaBono As Decimal = 0
            If FacturaNC.conciliado Then
                ' Only lines with a non-zero bonus take part, grouped by VAT rate like the VAT
                ' credits above.
                For Each grupoBono In FacturaNC.lst_FacturaLinea.Where(Function(l) l.bonificacion <> 0).GroupBy(Function(l) l.iva, Function(iva, c) New With {.iva = iva, .Group = c}) _
                                .Select(Function(c) New With {.totIva = c.Group.Sum(Function(x) x.v_iva_bonificacion), .totBono = c.Group.Sum(Function(x) x.v_bonificacion), .porcIva = c.Group.First.iva}).ToList()

                    If grupoBono.totIva <> 0 Then
                        libro = New modEntities.libro_diario
                        With libro
                            .cuenta_id = modEntities.impuesto.getCuentaId("IVA", "DEBITO", grupoBono.porcIva)
                            ' The bonus VAT is a debit to the same per-rate VAT account that the
                            ' sales VAT credits.
                            .debe = grupoBono.totIva * conversionCuotas
                            .haber = 0
                            .proceso_id = FacturaNC.proceso_id
                            .sucursal_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.id
                            .entidad_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.entidad_id
                            .moneda_id = moneda_id
                            .conciliado = FacturaNC.conciliado
                            .vencimiento = FacturaNC.fecha
                            ' These entries are given no comprobante, unlike most others in the
                            ' list.
                            lstLibros.Add(libro)
                            ivaBonificacion += grupoBono.totIva
                        End With
                    End If
                Next
            End If
            libro = New modEntities.libro_diario
            ' The bonus net of its VAT is debited to this fixed account.
            libro.cuenta_id = 62200006
            ' e.g. a total bonus of 121 with 21 of bonus VAT and 0.6 coverage gives (121 - 21 - 0)
            ' * 0.6 = 60.
            libro.debe = (FacturaNC.v_TotalBonificacion - ivaBonificacion - ivaBono) * conversionCuotas
            libro.haber = 0
            libro.proceso_id = FacturaNC.proceso_id
            libro.sucursal_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.id
            libro.entidad_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.entidad_id
            libro.moneda_id = moneda_id
            libro.conciliado = FacturaNC.conciliado
            libro.vencimiento = FacturaNC.fecha
            libro.comprobante = FacturaNC.nro_factura
            lstLibros.Add(libro)
        End If

        For Each fact_linea In FacturaNC.lst_FacturaLinea
            'En el libro asiento por linea
            libro = New modEntities.libro_diario
            With libro
                'Para los productos de stock
                If fact_linea.producto_stk_id > 0 Then
                    ' The income account is taken in this order: stock product, then the pending
                    ' invoice's product, then the line's product. Lines with none of these use the
                    ' account of the rubro named for credit notes.
                    .cuenta_id = fact_linea.Producto_stk.Rubro.Cuenta.ingreso
                    'Para los servicios productos que no son de stock
                ElseIf fact_linea.FacturaPendiente.producto_id > 0 Then
                    .cuenta_id = fact_linea.FacturaPendiente.Producto.Rubro.Cuenta.ingreso
                ElseIf fact_linea.producto_id > 0 Then
                    .cuenta_id = fact_linea.Producto.Rubro.Cuenta.ingreso
                Else
                    'Para las lineas de las notas que no son de producto
                    .cuenta_id = modEntities.ClsEnumerados.Instancia.lst_Rubro.Find(Function(a) a.descripcion = modEntities.rubro.NombresRubro.Notas_de_Credito).cuenta_id
                End If
                .debe = 0
                ' Net of VAT and scaled, e.g. a subtotal of 121 with 21 VAT and 0.6 coverage
                ' credits 60.
                .haber = (fact_linea.v_SubtotalSinBonificacion - fact_linea.v_montoIvaPeso) * conversionCuotas
                .proceso_id = FacturaNC.proceso_id
                .sucursal_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.id
                .entidad_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.entidad_id
                .moneda_id = moneda_id
                .conciliado = FacturaNC.conciliado
                .vencimiento = FacturaNC.fecha
                .comprobante = FacturaNC.nro_factura
                lstLibros.Add(libro)
            End With
            ' Product lines also post a cost pair: a debit to the rubro's acobrar account and a
            ' credit to the rubro's cuenta_id.
            If fact_linea.producto_id > 0 Then
                libro = New modEntities.libro_diario
                With libro
                    .cuenta_id = fact_linea.Producto.Rubro.Cuenta.acobrar
                    .haber = 0
                    ' The cost is vCostoBruto times quantity, not scaled by conversionCuotas, so
                    ' both sides of the pair match, e.g. 50 × 3 = 150 each.
                    .debe = fact_linea.Producto.vCostoBruto * fact_linea.cantidad
                    .proceso_id = FacturaNC.proceso_id
                    .sucursal_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.id
                    .entidad_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.entidad_id
                    .moneda_id = moneda_id
                    .conciliado = FacturaNC.conciliado
                    .vencimiento = FacturaNC.fecha
                    lstLibros.Add(libro)
                End With
                libro = New modEntities.libro_diario
                With libro
                    .cuenta_id = fact_linea.Producto.Rubro.cuenta_id
                    .debe = 0
                    .haber = fact_linea.Producto.vCostoBruto * fact_linea.cantidad
                    .proceso_id = FacturaNC.proceso_id
                    .sucursal_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.id
                    .entidad_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.entidad_id
                    .moneda_id = moneda_id
                    .conciliado = FacturaNC.conciliado
                    .vencimiento = FacturaNC.fecha
                    .comprobante = FacturaNC.nro_factura
                    lstLibros.Add(libro)
                End With
            End If
        Next
        '-----------------------------------------------------------------------------------------
        '--------------------FIN IVA PARA EMPRESAS DE REPARTO-----------------------------
        '-----------------------------------------------------------------------------------------
        modEntities.libro_diario.AsientoContable(lstLibros, getConn, gettrn)

        ' Runs after AsientoContable so that the id read from each linked journal entry is taken
        ' once that call has handled the list.
        For Each pgo In FacturaNC.lst_Pago.Where(Function(pg) pg.Forma_pago.tipo = "CHEQUE TERCERO" OrElse pg.Forma_pago.tipo = "E-CHEQ CHEQUE TERCERO").ToList()
            ' Last() takes the movement most recently appended to the cheque, which is the one
            ' built in the payment loop of this same call.
            Dim ch_mov As modEntities.cheque_movimiento = pgo.Cheque.lstChequeMovimiento.Last()
            If ch_mov IsNot Nothing Then
                ch_mov.libro_diario_id = ch_mov.LibroDiario.id
                Call ch_mov.Insert(getConn, gettrn)
            End If
        Next

    End Sub
    Private Sub SaveRecibo()


        ' The progress form is replaced by the one FuncUtiles.FormularioProgreso builds around
        ' these bar and label objects.
        Dim progressForm As New Form
        Dim progressBar = New ProgressBar
        Dim label = New Label
        progressForm = FuncUtiles.FormularioProgreso(progressBar, label)

        progressBar.Value = 0
        ' The maximum counts every voucher on the sheet, including the "COMPRA" ones the loop
        ' skips.
        progressBar.Maximum = HojaDeRuta.lstHojaRutaComprobante.Count
        progressForm.Show()
        Try
        ' Several vouchers can point to one receipt, and this list records the receipts already
        ' saved in this run.
        Dim lstReciboYaGuardado As New List(Of recibo)
        Dim pto_vta As New pto_vta
        For Each hojacomp In HojaDeRuta.lstHojaRutaComprobante.FindAll(Function(x) x.Factura.tipo_factura.ToUpper <> "COMPRA")

            progressBar.Value = progressBar.Value + 1
            ' e.g. the 3rd of 4 vouchers shows "Guardando Recibos...75%".
            label.Text = "Guardando Recibos..." & Math.Round((progressBar.Value * 100) / progressBar.Maximum).ToString & "%"
            progressForm.Refresh()
            ' A receipt is skipped when one with the same id has already been saved in this run.
            If Not lstReciboYaGuardado.Exists(Function(x) x.id = hojacomp.Recibo.id) Then
                ' A receipt is saved only if it has lines and at least one line has a non-zero
                ' amount.
                If hojacomp.Recibo.lst_ReciboLinea.Count > 0 And hojacomp.Recibo.lst_ReciboLinea.Exists(Function(x) x.importe <> 0) Then

                    ClsCobr.Recibo = hojacomp.Recibo
                    ClsCobr.Cliente = hojacomp.Recibo.lst_ReciboLinea.First.Factura.Cliente
                    ' Takes the first point of sale whose Sucursal is the session branch object
                    ' itself (reference comparison). First() throws if none matches.
                    pto_vta = modEntities.ClsEnumerados.Instancia.lstPtoVtaSucursal.Where(Function(x) x.Sucursal Is modEntities.ClsVariablesSesion.Instancia.Sucursal).ToList.First
                    ClsCobr.Recibo.cliente_id = hojacomp.Recibo.lst_ReciboLinea.First.Factura.Cliente.id
                    ClsCobr.Recibo.Cliente = hojacomp.Recibo.lst_ReciboLinea.First.Factura.Cliente
                    ClsCobr.Recibo.fechahora = modEntities.ClsVariablesSesion.Instancia.FechaHora
                    ClsCobr.Recibo.Sucursal = modEntities.ClsVariablesSesion.Instancia.Sucursal
                    ClsCobr.Recibo.sucursal_id = modEntities.ClsVariablesSesion.Instancia.Sucursal.id
                    ClsCobr.Recibo.observaciones = "Recibo generado por liquidación de la hoja de ruta"
                    ClsCobr.Recibo.usuario_id = modEntities.ClsVariablesSesion.Instancia.Usuario.id
                    ClsCobr.Recibo.Usuario = modEntities.ClsVariablesSesion.Instancia.Usuario
                    ClsCobr.Recibo.tipo_recibo = "COBRANZA"
                    ClsCobr.Recibo.tipo = "X"
                    ClsCobr.Recibo.conciliado = True
                    ClsCobr.Recibo.pto_vta_id = pto_vta.id
                    ' The number is the point of sale's vNro, a dash, then ReturnLastNro() passed
                    ' through CerosAIzq with width 8 and "0".
                    ClsCobr.Recibo.nro_recibo = pto_vta.vNro & "-" & FuncUtiles.CerosAIzq(CStr(ClsCobr.Recibo.ReturnLastNro()), 8, "0", True)
                    For Each rcl As recibo_linea In ClsCobr.Recibo.lst_ReciboLinea
                        Dim pago As New modEntities.pago
                        pago.importe = rcl.importe
                        ' Each receipt line becomes a cash payment of the same amount, using the
                        ' form named "EFECTIVO" and no current-account data.
                        pago.Forma_pago = modEntities.ClsEnumerados.Instancia.Formas_Pago.Find(Function(x) x.nombre.Equals("EFECTIVO"))
                        pago.forma_pago_id = modEntities.ClsEnumerados.Instancia.Formas_Pago.Find(Function(x) x.nombre.Equals("EFECTIVO")).id
                        pago.recargo = 0
                        pago.PagoCtaCte = Nothing
                        ClsCobr.Recibo.lst_Pago.Add(pago)
                    Next
                    ' Shared ClsCobr state (Recibo and Cliente) is set just above and must be
                    ' complete before this call.
                    ClsCobr.PersistirCobranza(True)
                    lstReciboYaGuardado.Add(hojacomp.Recibo)
                    ' Every voucher holding this same receipt object gets the saved receipt id and
                    ' is updated in the current transaction.
                    For Each c In HojaDeRuta.lstHojaRutaComprobante.FindAll(Function(x) x.Recibo Is ClsCobr.Recibo)
                        c.recibo_id = ClsCobr.Recibo.id
                        c.Update(getConn, gettrn)
                    Next
                End If
            End If
        Next
        Finally
            ' The progress form is closed even when a save throws.
            progressForm.Close()
        End Try
    End Sub

    Private Sub SaveResponsableCtaCte()
        ' Marks sales invoices left on current account that the route sheet's receipt does not
        ' cover.
        For Each hojacomp In HojaDeRuta.lstHojaRutaComprobante.FindAll(Function(x) x.Factura.tipo_factura.ToUpper <> "COMPRA")
            Dim MichTraerlaCtaCte As Boolean = False
            If hojacomp.Recibo IsNot Nothing Then
                ' The invoice counts as covered when some line of its voucher's receipt has fv_id
                ' equal to the invoice id.
                MichTraerlaCtaCte = hojacomp.Recibo.lst_ReciboLinea.Exists(Function(x) x.fv_id = hojacomp.Factura.id)
            End If
            If hojacomp.v_ACtaCte AndAlso Not MichTraerlaCtaCte Then
                ' vResponsable is saved before Refresh and written back after it, so the update
                ' carries the value held in memory rather than whatever Refresh leaves.
                Dim vResponsable As String = hojacomp.Factura.vResponsable
                hojacomp.Factura.Refresh()
                hojacomp.Factura.vResponsable = vResponsable
                ' Such invoices are flagged with marcado and updated through the shared connection
                ' and transaction.
                hojacomp.Factura.marcado = True
                hojacomp.Factura.Update(getConn, gettrn)
            End If
        Next

    End Sub

End Class
