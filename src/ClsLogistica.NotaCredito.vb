' For each route-sheet voucher whose invoice is live and has new credit/debit links on its lines,
' builds and saves a credit note. Each note gets its own proceso row, a header copied from the
' invoice, reversed copies of its payments, and one line per returned invoice line with prorated
' and negated amounts. Returned stock units get movement rows, and other products are gathered
' into quantity lists that update stock in one batch per note. Payments are then split over the
' note total and saved, and the note goes through accounting. After that, every voucher of the
' route sheet has its state advanced. All writes use the session connection and transaction from
' getConn and gettrn, and FacturaNC holds the note being built.
Imports System.Windows.Forms
Imports modEntities
Imports modEntities.ClsEnumerados
Imports modEntities.ClsVariablesSesion
Imports MySql.Data.MySqlClient
Imports Telerik.WinControls.UI
Imports modStock
Imports modVentas
Imports modVentas.ClsVentaVariables
Imports modEntities.ClsEnumerados.ModoEntregaEnum
Imports modFunciones.FuncUtiles
Imports modWebServices.wsDelicoinsHelper
Imports System.EventArgs
Imports System.Math

Partial Public Class ClsLogistica
    Inherits modEntities.ClsMain

    ''' <summary>
    ''' When lstFactNC is given, each created note is appended to it for the caller. Any exception
    ''' closes the progress form and is rethrown as a new Exception that carries only the original
    ''' message.
    ''' </summary>
    Public Sub GuardarNotaCredito(Optional ByRef lstFactNC As List(Of factura) = Nothing)
        Dim frmProgreso As New Form
        Dim pb As New ProgressBar
        Dim lbl As New Label
        Dim fechaActual = ClsMain.FechaHora
        frmProgreso = FormularioProgreso(pb, lbl)
        pb.Value = 0
        ' The maximum counts every voucher with the flag, but the loop below filters further. The
        ' bar can therefore stop short of 100%, but it never passes the maximum.
        pb.Maximum = HojaDeRuta.lstHojaRutaComprobante.Where(Function(c) c.Factura.v_isHaveNotaCreditoDeHojaRuta).Count
        frmProgreso.Show()

        Try
            ' A voucher is picked only if it has an invoice (factura_id > 0) that is not annulled
            ' and is flagged for a route-sheet note. At least one of its new lines (EstadoFila
            ' "N") must also carry a non-deleted credit/debit entry that points to an invoice
            ' line.
            For Each hrc As hoja_ruta_comprobante In HojaDeRuta.lstHojaRutaComprobante.Where(
                Function(c)
                    If c.factura_id > 0 AndAlso c.Factura.anulado = 0 AndAlso c.Factura.v_isHaveNotaCreditoDeHojaRuta Then
                        Return c.Factura.lst_FacturaLinea.Where(Function(facLn) facLn.lst_CredDeb.Exists(Function(x) x.EstadoFila <> "D" AndAlso x.factura_linea_id > 0)).ToList.Exists(Function(lf) lf.EstadoFila = "N")
                    End If
                    Return False
                End Function).ToList

                pb.Value += 1
                ' Example: after 3 of 4 vouchers, Round(3 * 100 / 4) gives "Guardando Notas de
                ' crédito...75%".
                lbl.Text = "Guardando Notas de crédito..." & Math.Round(pb.Value * 100 / pb.Maximum).ToString & "%"
                frmProgreso.Refresh()

                Dim lstProdCant As New List(Of producto_cantidad)
                Dim lstProdCantReservados As New List(Of producto_cantidad)

                ' A new proceso row is created for each note, and its id is stored on the header.
                ' Its operation date is the original invoice's date, not today.
                Dim proc As New proceso("DESCARGA HOJA DE RUTA NOTA DE CREDITO VENTA", "", DateTime.MinValue, "")
                proc.fecha_operacion = hrc.Factura.fecha
                proc.Insert(getConn, gettrn)

                ' FacturaNC is a class member that is replaced for every voucher, so after the
                ' loop it holds only the last note built.
                FacturaNC = New factura
                With FacturaNC
                    .conciliado = hrc.Factura.conciliado
                    .entidad_id = hrc.Factura.entidad_id
                    .sucursal_id = hrc.Factura.sucursal_id
                    .usuario_id = hrc.Factura.usuario_id
                    .proceso_id = proc.id
                    .tipo_factura = "NOTA DE CREDITO"
                    .tipo = hrc.Factura.tipo
                    .cliente_sucursal_id = hrc.Factura.cliente_sucursal_id
                    .pto_vta_id = hrc.Factura.Pto_vta.id
                    .Pto_vta = hrc.Factura.Pto_vta
                    Dim venta As New ClsVentaAgilProdCant
                    venta.Factura = FacturaNC
                    ' The number prefix comes from the note's type and point of sale, through a
                    ' ClsVentaAgilProdCant bound to the new note.
                    .nro_factura = venta.GetPrefijoNroFactura(.tipo, .Pto_vta)
                    .fecha = FechaHoy
                    ' If the first invoice line came from an order, that order's customer branch
                    ' replaces the one copied from the invoice.
                    If hrc.Factura.lst_FacturaLinea.Count > 0 AndAlso hrc.Factura.lst_FacturaLinea.First.Pedido_linea.pedido_id > 0 Then
                        .cliente_sucursal_id = hrc.Factura.lst_FacturaLinea.First.Pedido_linea.Pedido.cliente_sucursal_id
                    End If
                    .vIdClienteSucAdic = hrc.Factura.vIdClienteSucAdic
                    ' The invoice's payments are cloned and then reversed: each amount is negated,
                    ' and surcharge and current-account interest are set to zero.
                    .lst_Pago = hrc.Factura.lst_Pago.Select(Function(p) p.Clone).ToList

                    For Each pagoNC As pago In .lst_Pago
                        pagoNC.importe *= -1
                        pagoNC.recargo = 0
                        ' A payment that is not current-account is moved to the first form of
                        ' payment whose type contains ANTICIPO and whose applicability contains
                        ' CLIENTE. If no such form exists, the whole save fails.
                        If pagoNC.Forma_pago.tipo.ToUpper <> "CTA CTE" Then
                            If ClsEnumerados.Instancia.Formas_Pago.Exists(Function(x) x.tipo.ToUpper.Contains("ANTICIPO") AndAlso x.aplicable.ToUpper.Contains("CLIENTE")) Then
                                pagoNC.forma_pago_id = ClsEnumerados.Instancia.Formas_Pago.Where(Function(fp) fp.tipo.ToUpper.Contains("ANTICIPO") AndAlso fp.aplicable.ToUpper.Contains("CLIENTE")).ToList.First.id
                            Else
                                Throw New Exception("No existe la Forma de Pago ANTICIPO aplicable a CLIENTE.")
                            End If
                        End If
                        pagoNC.PagoCtaCte.interes = 0
                        pagoNC.Factura = FacturaNC
                    Next

                    ' A new line is returned when it has a credit/debit entry that is not deleted,
                    ' points to an invoice line and has no note line yet (cred_deb_linea_id = 0).
                    ' Lines that have such a list entry skip the check on the single CredDeb; all
                    ' other lines are tested through CredDeb under the same rules.
                    Dim lstLineas As New List(Of factura_linea)
                    For Each linea As factura_linea In hrc.Factura.lst_FacturaLinea
                        If linea.lst_CredDeb.Count > 0 Then
                            If linea.lst_CredDeb.Exists(Function(cd) cd.cred_deb_linea_id = 0 AndAlso cd.EstadoFila <> "D" AndAlso cd.factura_linea_id > 0) Then
                                If linea.EstadoFila = "N" Then
                                    lstLineas.Add(linea)
                                End If
                                Continue For
                            End If
                        End If
                        If linea.CredDeb.factura_linea_id > 0 AndAlso linea.CredDeb.cred_deb_linea_id = 0 AndAlso linea.EstadoFila = "N" Then
                            lstLineas.Add(linea)
                        End If
                    Next

                    ' The header is inserted only when there are lines to return. The voucher's
                    ' first note fills its nota_credito_id. A later note gets an extra voucher row
                    ' instead, whose nro_orden is one past vOrdenAdic.
                    If lstLineas.Any Then
                        .Insert(getConn, gettrn)
                        If hrc.nota_credito_id = 0 Then
                            hrc.nota_credito_id = .id
                            hrc.Update(getConn, gettrn)
                        Else
                            Dim hrcNC As New hoja_ruta_comprobante With {.hoja_ruta_id = hrc.hoja_ruta_id, .remito_id = 0, .factura_id = hrc.factura_id, .nota_credito_id = FacturaNC.id, .EstadoFila = "N"c, .estado = hrc.estado}
                            hrcNC.setAdicional("nro_orden", CInt(hrc.vOrdenAdic) + 1)
                            hrcNC.Insert(ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
                        End If
                    End If

                    For Each lineaFac As factura_linea In lstLineas
                        Dim esNueva As Boolean = False
                        If lineaFac.EstadoFila = "N" Then
                            ' If vFueDevuelta reports that the line was already returned against
                            ' this invoice, the whole save is aborted.
                            If FacturaNC.tipo_factura = "NOTA DE CREDITO" AndAlso lineaFac.vFueDevuelta(hrc.Factura) Then
                                Throw New Exception("Ya se ha devuelto un producto de esta Nota de Crédito" & hrc.Factura.vNroComprobante)
                            End If
                            esNueva = True
                        End If

                        If esNueva Then
                            Dim lineaNC As New factura_linea
                            ' The note line is cloned from the credit/debit line of the last entry
                            ' in the list, or from the single CredDeb when the list is empty.
                            If lineaFac.lst_CredDeb.Count > 0 Then
                                lineaNC = lineaFac.lst_CredDeb.Last.Cred_Deb_Linea.Clone
                            Else
                                lineaNC = lineaFac.CredDeb.Cred_Deb_Linea.Clone
                            End If
                            If lineaFac.producto_id > 0 Then
                                lineaNC.producto_id = lineaFac.producto_id
                            ElseIf lineaFac.servicio_id > 0 Then
                                lineaNC.servicio_id = lineaFac.servicio_id
                            End If
                            lineaNC.factura_id = FacturaNC.id
                            lineaNC.moneda_id = ClsEnumerados.Instancia.lst_Moneda.First.id
                            If String.IsNullOrWhiteSpace(lineaNC.adicionales) Then
                                lineaNC.adicionales = lineaFac.adicionales
                            End If

                            ' Discount, financed amount and interest are prorated by the returned
                            ' quantity and then negated. Example: a discount of 30 on 3 units,
                            ' returning 1, gives 30 / 3 * 1 = 10, stored as -10. An invoice line
                            ' with quantity 0 would divide by zero.
                            Dim bonif As Decimal = lineaFac.bonificacion / lineaFac.cantidad * lineaNC.cantidad
                            lineaNC.bonificacion = bonif * -1
                            lineaNC.setAdicional(factura_linea.vNombreAdicPorcPromocion, 0D)
                            Dim impFinanciado As Decimal = lineaFac.vAdicImporteFinanciado / lineaFac.cantidad * lineaNC.cantidad
                            lineaNC.setAdicional(factura_linea.vNombreAdicImporteFinanciado, impFinanciado * -1)

                            ' The parameter defaults to "1", which returns the prorated interest.
                            ' Any other value sets the interest and its percentage extra to zero.
                            If "1" = parametro.GetValor("NC DEVUELVE INTERESES CTA CTE", "1", "", Acceso.Empresa, "CONTABLE,VENTA") Then
                                Dim interesLinea As Decimal = lineaFac.interes / lineaFac.cantidad * lineaNC.cantidad
                                lineaNC.interes = interesLinea * -1
                            Else
                                lineaNC.interes = 0
                                lineaNC.setAdicional(factura_linea.vNombreAdicPorcInteres, 0D)
                            End If

                            FacturaNC.lst_FacturaLinea.Add(lineaNC)
                            lineaNC.Insert(getConn, gettrn)

                            ' The credit/debit entry with cred_deb_linea_id 0 is linked to the new
                            ' line's id, then found again by that id and inserted. This must
                            ' follow lineaNC.Insert so the id exists.
                            If lineaFac.lst_CredDeb.Any Then
                                lineaFac.lst_CredDeb.Find(Function(x) x.cred_deb_linea_id = 0).cred_deb_linea_id = lineaNC.id
                                lineaFac.lst_CredDeb.Find(Function(x) x.cred_deb_linea_id = lineaNC.id).Insert(getConn, gettrn)
                            Else
                                lineaFac.CredDeb.cred_deb_linea_id = lineaNC.id
                                lineaFac.CredDeb.Insert(getConn, gettrn)
                            End If

                            AnularOEyRemitos(lineaFac, lineaNC.cantidad)

                            ' For a stock unit, the deposito_devolucion_id extra of the invoice is
                            ' used when it is numeric and the line has no orden_id, and it is also
                            ' saved on the line. Otherwise the branch parameter DEPOSITO RECEPCION
                            ' PRODUCTOS is used. A zero or unknown depot aborts the save.
                            If lineaNC.producto_stk_id > 0 Then
                                Dim idDeposito As Integer
                                Dim mov As New movimiento
                                mov.fechahora = ClsMain.FechaHora
                                mov.movimiento_estado_id = movimiento_estado.getIdEstado("NC-INGRESO", "INGRESO")
                                mov.producto_stk_id = lineaNC.Producto_stk.id

                                Dim strDepDevolucion As String = hrc.Factura.getAdicional("deposito_devolucion_id")
                                If Not String.IsNullOrWhiteSpace(strDepDevolucion) AndAlso IsNumeric(strDepDevolucion) AndAlso lineaNC.orden_id = 0 Then
                                    idDeposito = CInt(Val(strDepDevolucion))
                                    lineaNC.deposito_id = idDeposito
                                    lineaNC.Update(getConn, gettrn)
                                Else
                                    Dim strDepRecepcion As String = parametro.GetValor("DEPOSITO RECEPCION PRODUCTOS", "", "Depósito para ingreso de productos.", ClsVariablesSesion.Instancia.Sucursal.id, Acceso.Sucursal)
                                    If Not String.IsNullOrWhiteSpace(strDepRecepcion) AndAlso IsNumeric(strDepRecepcion) Then
                                        idDeposito = CInt(Val(strDepRecepcion))
                                    End If
                                End If

                                If IsNumeric(idDeposito) AndAlso idDeposito <> 0 AndAlso ClsEnumerados.Instancia.lst_Deposito.Exists(Function(x) x.id = idDeposito) Then
                                    mov.deposito_id = idDeposito
                                Else
                                    Throw New Exception("No se encontró el depósito para reingresar el producto. Parámetro: DEPOSITO RECEPCION PRODUCTOS")
                                End If
                                mov.usuario_id = ClsVariablesSesion.Instancia.Usuario.id
                                mov.factura_id = lineaNC.Factura.id

                                Dim egresoPrevio As Boolean = False
                                ' If the unit still counts as in stock, an EGRESO from the depot
                                ' of its last movement is written first. IncrementarSegundos is
                                ' then called on the ingress.
                                If lineaNC.Producto_stk.isStock(0) Then
                                    Dim movEgreso As New movimiento
                                    movEgreso.fechahora = ClsMain.FechaHora
                                    movEgreso.movimiento_estado_id = movimiento_estado.getIdEstado("EGRESO", "EGRESO")
                                    movEgreso.producto_stk_id = lineaNC.Producto_stk.id
                                    movEgreso.deposito_id = lineaNC.Producto_stk.vUltimoMovimiento.deposito_id
                                    movEgreso.usuario_id = ClsVariablesSesion.Instancia.Usuario.id
                                    movEgreso.factura_id = lineaNC.Factura.id
                                    movEgreso.Insert(getConn, gettrn)
                                    egresoPrevio = True
                                End If

                                mov.Insert(getConn, gettrn)
                                If egresoPrevio Then
                                    mov.IncrementarSegundos(getConn, gettrn)
                                End If

                                ' The unit is marked unsold and saved before its price and cost
                                ' are negated, so the negation only changes the object in memory
                                ' and is not part of that Update.
                                With lineaNC.Producto_stk
                                    .vendido = False
                                    .Update(getConn, gettrn)
                                    .precio *= -1
                                    .costo *= -1
                                End With

                            ElseIf lineaNC.producto_id > 0 AndAlso Not lineaNC.Producto.es_producto_stk Then
                                Dim idDepLinea As Integer
                                Dim idDepIngreso As Integer
                                If lineaNC.v_deposito_id > 0 Then
                                    idDepLinea = lineaNC.v_deposito_id
                                Else
                                    idDepLinea = ClsEnumerados.Instancia.lst_Deposito.First.id
                                End If

                                If Not String.IsNullOrWhiteSpace(CStr(idDepLinea)) AndAlso IsNumeric(idDepLinea) AndAlso lineaNC.orden_id = 0 Then
                                    idDepIngreso = CInt(Val(idDepLinea))
                                    lineaNC.deposito_id = idDepIngreso
                                    lineaNC.Update(getConn, gettrn)
                                Else
                                    Dim strDepParam As String = cfg_Configuracion.Param_DEPOSITO_RECEPCION_PRODUCTOS
                                    If Not String.IsNullOrWhiteSpace(strDepParam) AndAlso IsNumeric(strDepParam) Then
                                        idDepIngreso = CInt(Val(strDepParam))
                                    End If
                                End If

                                Dim prodCant As New producto_cantidad
                                ' The line's own ProductoCantidad object receives the depot. That
                                ' same object is added to the reserved list when it qualifies.
                                prodCant = lineaNC.ProductoCantidad
                                prodCant.deposito_id = idDepIngreso
                                lstProdCant.Add(prodCant)

                                ' A quantity is treated as reserved when the invoice line had
                                ' delivery-order lines for this product, the note line has a
                                ' depot, and the invoice line has remito lines.
                                If lineaFac.lst_OrdenEntregaLinea.Count > 0 AndAlso lineaFac.lst_OrdenEntregaLinea.FindAll(Function(x) x.producto_id = lineaNC.producto_id).Count > 0 AndAlso lineaNC.deposito_id > 0 AndAlso lineaFac.lst_Remito_Linea.Count > 0 Then
                                    lstProdCantReservados.Add(prodCant)
                                End If
                            End If
                        End If
                    Next
                End With

                ' All non-serial quantities enter stock in one call. Reserved quantities are then
                ' taken out of the DEPOSITO RESERVADOS depot (default "51"), which must be in the
                ' branch depot list or the save fails.
                If lstProdCant.Any Then
                    ClsProductoCantidad.ActualizarStock("INGRESO", "NC-INGRESO", False, lstProdCant, FacturaNC, Nothing, Nothing, True)
                    If lstProdCantReservados.Any Then
                        Dim idDepReservados As String = parametro.GetValor("DEPOSITO RESERVADOS", "51", "Identificador del depósito donde se colocan los productos de stock reservados por una orden de entrega", ClsVariablesSesion.Instancia.Sucursal.id)
                        If Not ClsEnumerados.Instancia.lst_DepositoSucursal.Exists(Function(x) x.id.ToString = idDepReservados) Then
                            Throw New Exception("No es correcto el parámetro DEPOSITO RESERVADOS de la Sucursal." & vbCrLf & "Debe estar correcto este parámetro para poder hacer las entregas de productos posteriores.")
                        End If
                        Dim lstEgreso As New List(Of producto_cantidad)
                        For Each pc As producto_cantidad In lstProdCantReservados
                            lstEgreso.Add(New producto_cantidad With {.producto_id = pc.producto_id, .cantidad = pc.cantidad, .deposito_id = CInt(idDepReservados)})
                        Next
                        ClsProductoCantidad.ActualizarStock("EGRESO", "NC-EGRESO", False, lstEgreso, FacturaNC, Nothing, Nothing, True)
                    End If
                End If

                ' The flag is set and saved only when no error message comes back. A non-empty
                ' message leaves the flag unset and is not raised.
                If cfg_Configuracion.Param_USA_VENTA_WEB_SIMPLECOMMERCE Then
                    Dim msjError As String = ""
                    Call New ClsFacturaVta().actualizarDelicoinsSimpleCommerce(hrc.Factura, FacturaNC, msjError, False)
                    If String.IsNullOrWhiteSpace(msjError) Then
                        FacturaNC.vDelicoinsActualizadosAdic = 1
                        FacturaNC.Update(getConn, gettrn)
                    End If
                End If

                If lstFactNC IsNot Nothing Then
                    lstFactNC.Add(FacturaNC)
                End If

                ' Once all lines are on it, the note's total is split across the payments in
                ' proportion to their amounts; the last payment takes the remainder.
                Dim totalPagos As Decimal = FacturaNC.lst_Pago.Sum(Function(p) p.importe)
                Dim restoNC As Decimal = FacturaNC.v_TotalFactura
                Dim nroPago As Integer = 0
                For Each pagoFact As pago In FacturaNC.lst_Pago
                    nroPago += 1
                    If nroPago = FacturaNC.lst_Pago.Count Then
                        pagoFact.importe = restoNC
                    ElseIf totalPagos <> 0 Then
                        ' Example: a note total of 90 with payments of 60 and 40 (sum 100). The
                        ' first payment gets Round(90 * 60 / 100, 2) = 54, and the last takes the
                        ' remainder 90 - 54 = 36. With a payment sum of 0, each payment except the
                        ' last gets an equal share.
                        pagoFact.importe = Round(FacturaNC.v_TotalFactura * pagoFact.importe / totalPagos, 2)
                    Else
                        pagoFact.importe = Round(FacturaNC.v_TotalFactura / FacturaNC.lst_Pago.Count, 2)
                    End If
                    restoNC -= pagoFact.importe
                Next

                ' Payments are saved only after the split. The note then goes to accounting with
                ' the first known currency and is passed to the electronic-invoice point-of-sale
                ' check.
                Dim facturaVta As New ClsFacturaVta With {.Factura = FacturaNC}
                facturaVta.PersistirPagos()

                Dim mon As New moneda
                mon = ClsEnumerados.Instancia.lst_Moneda.First
                ClsVentaContable.VentaContable(FacturaNC, mon, ClsVariablesSesion.Instancia, Nothing)
                Call New ClsFacturaVta().ControlarPtoVentaFiscalFacturaElectronica(FacturaNC)
            Next

            ' After all notes are built, a PENDIENTE voucher becomes ENTREGADO. A NO ENTREGADO
            ' voucher has the delivery date of each remito line reset to the column default for
            ' DateTime. Every voucher is updated either way.
            For Each comp As hoja_ruta_comprobante In HojaDeRuta.lstHojaRutaComprobante
                If comp.estado = "PENDIENTE" Then
                    comp.estado = "ENTREGADO"
                ElseIf comp.estado = "NO ENTREGADO" Then
                    For Each remLinea As remito_linea In comp.Remito.lst_RemitoLinea
                        remLinea.fecha_entrega = CDate(dbCOLUMNS.getDefaultValue(GetType(DateTime)))
                        remLinea.Update(ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
                    Next
                End If
                comp.Update(ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
            Next

            frmProgreso.Close()
        Catch ex As Exception
            ' The progress form is closed on the error path too, before the exception is rethrown.
            frmProgreso.Close()
            Throw New Exception(ex.Message)
        End Try
    End Sub

End Class
