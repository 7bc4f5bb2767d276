' Saves the logistics work of a route sheet: receipts for its comprobantes, accounting journal
' lines for a receipt, route-sheet comprobantes, agenda, zones, vehicles and delivery-expense
' supplier invoices. All writes go through the connection and transaction from getConn and gettrn.
' Entities carry an EstadoFila flag, and most methods pick Insert for "N", Update for "U" and
' Delete for "D", then clear the flag. Zone and vehicle inserts and deletes also update the cached
' lists in ClsEnumerados. Receipts are saved one at a time through the shared ClsCobr object, and
' the comprobantes that point to each receipt are then given its id.
Imports modEntities
Imports modFunciones
Imports modFunciones.FuncUtiles
Imports modCompras
Imports modVentas
Imports modRecursos
Imports modPermisos

Partial Public Class ClsLogistica
    Inherits ClsMain

    ''' <summary>
    ''' Shared by every iteration of SaveReciboHojaRuta. Its Recibo is cleared before each
    ''' comprobante, so nothing carries over from the previous receipt.
    ''' </summary>
    Dim ClsCobr As New modTesoreria.ClsCobranzas

    ''' <summary>
    ''' Visits the route sheet's comprobantes that are neither purchases nor annulled. For each
    ''' distinct receipt that has lines with a non-zero amount, it fills the receipt header and
    ''' saves it. Conciliated receipts use ptoVtaConciliado and the rest use ptoVtaNoConciliado. A
    ''' progress window is shown while this runs and is closed on both success and failure.
    ''' </summary>
    Private Sub SaveReciboHojaRuta(ptoVtaConciliado As pto_vta, ptoVtaNoConciliado As pto_vta)

        Dim pbar As New ProgressBar
        Dim lblProg As New Label
        Dim frmP As New Form
        frmP = FuncUtiles.FormularioProgreso(pbar, lblProg)
        pbar.Value = 0
        pbar.Maximum = HojaDeRuta.lstHojaRutaComprobante.Count
        frmP.Show()

        Dim lstRec As New List(Of recibo)

        For Each conc In HojaDeRuta.lstHojaRutaComprobante.FindAll(Function(x) Not x.Factura.tipo_factura.ToUpper.Contains("COMPRA") AndAlso x.Factura.anulado = 0)
            pbar.Value += 1
            lblProg.Text = "Guardando Recibos..." & Math.Round((pbar.Value * 100) / pbar.Maximum).ToString & "%"
            frmP.Refresh()

            ' Several comprobantes can hold the same Recibo. Once a receipt is saved it is added
            ' to lstRec, so later comprobantes with the same id are skipped.
            If lstRec.Exists(Function(x) x.id = conc.Recibo.id) Then
                Continue For
            End If

            ' Checked before the "D" lines are removed, so a line marked for deletion still counts
            ' toward the non-zero test.
            Dim resC As Boolean = conc.Recibo.lst_ReciboLinea.Exists(Function(x) x.importe <> 0)
            ' The loop runs over a copy because removing items from the list being enumerated
            ' would throw.
            Dim lstR As New List(Of recibo_linea)
            lstR.AddRange(conc.Recibo.lst_ReciboLinea)
            For Each rlin In lstR
                If rlin.EstadoFila = "D" Then
                    conc.Recibo.lst_ReciboLinea.Remove(rlin)
                End If
            Next

            ClsCobr.Recibo = Nothing

            If conc.Recibo.lst_ReciboLinea.Count > 0 Then
                If resC = True Then
                    ClsCobr.Recibo = conc.Recibo

                    ClsCobr.Cliente = conc.Recibo.lst_ReciboLinea.First.Factura.Cliente
                    Dim rec = ClsCobr.Recibo
                    With rec
                        If ClsCobr.Recibo.conciliado = True Then
                            .PtoVta = ptoVtaConciliado
                            .pto_vta_id = ptoVtaConciliado.id
                        Else
                            .PtoVta = ptoVtaNoConciliado
                            .pto_vta_id = ptoVtaNoConciliado.id
                        End If
                        .cliente_id = conc.Recibo.lst_ReciboLinea.First.Factura.Cliente.id
                        .Cliente = conc.Recibo.lst_ReciboLinea.First.Factura.Cliente
                        .fechahora = ClsVariablesSesion.Instancia.FechaHora
                        .Sucursal = .PtoVta.Sucursal
                        .sucursal_id = .PtoVta.Sucursal.id
                        .observaciones = "Generado en liquidación de la hoja de ruta"
                        .usuario_id = conc.Factura.usuario_id
                        .Usuario = conc.Factura.Usuario
                        .tipo_recibo = "COBRANZA"
                        .tipo = "X"
                        .conciliado = .PtoVta.conciliado
                        ' The number is the point of sale's vNro, a dash, and ReturnLastNro passed
                        ' through CerosAIzq with width 8 and fill "0".
                        .nro_recibo = .PtoVta.vNro & "-" & CerosAIzq(.ReturnLastNro, 8, "0", True)
                    End With
                    Try
                        ClsCobr.PersistirCobranza(True)
                    Catch ex As Exception
                        ' The progress form is closed before rethrowing, so it does not stay open.
                        ' The new exception keeps only the message.
                        frmP.Close()
                        Throw New Exception(ex.Message)
                    End Try
                    rec = Nothing
                    lstRec.Add(ClsCobr.Recibo)

                    ' Matches by reference rather than id, so every comprobante that shares this
                    ' receipt object gets the new recibo_id.
                    Dim compr = HojaDeRuta.lstHojaRutaComprobante.FindAll(Function(x) x.Recibo Is ClsCobr.Recibo)
                    Try
                        For Each c In compr
                            c.recibo_id = ClsCobr.Recibo.id
                            c.Update(getConn, gettrn)
                        Next
                    Catch ex As Exception
                        frmP.Close()
                        ' Plain Throw keeps the original exception and its stack trace.
                        Throw
                    End Try

                End If
            End If

        Next

        frmP.Close()
    End Sub
    ''' <summary>
    ''' Builds the journal lines for Recibo. Each payment gets a debe line, each receipt line with a
    ''' comprobante gets a line of its own, and all lines are posted in one AsientoContable call.
    ''' Cheque movements are then linked to the id of their journal line.
    ''' </summary>
    Private Sub PagoContable()
        Dim monId As Integer = ClsEnumerados.Instancia.lst_Moneda.First.id
        Dim lstLd As New List(Of libro_diario)
        Dim ld As New libro_diario
        Dim ImporteLD As Decimal
        For Each pg In Recibo.lst_Pago
            ld = New libro_diario
            With ld
                ' The default account is the bank account's account when one is set, otherwise the
                ' payment form's account. The tarjeta and retención branches below override it, so
                ' their order matters.
                If pg.PagoCuenta.banco_sucursal_cuenta_id > 0 Then
                    .cuenta_id = pg.PagoCuenta.Banco_sucursal_cuenta.cuenta_id
                Else
                    .cuenta_id = pg.Forma_pago.cuenta_id
                End If
                .debe = pg.importe
                ImporteLD = ImporteLD + .debe
                .haber = 0
                .proceso_id = Recibo.proceso_id
                .sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
                .entidad_id = Recibo.cliente_id
                .moneda_id = monId
                .conciliado = Recibo.conciliado
                .vencimiento = FechaHoy
                .comprobante = Recibo.nro_recibo
                If pg.Forma_pago.tipo.ToLower.Contains("tarjeta") Then
                    .cuenta_id = pg.PagoTarjeta.Tarjeta_Cobro.Tarjeta.cuenta_id
                    .vencimiento = pg.PagoTarjeta.FechadeCobro
                    .comprobante = pg.PagoTarjeta.v_cuponLote
                End If
                If pg.Forma_pago.tipo.ToLower.Contains("cheque") Then
                    .vencimiento = pg.ChequeMovimiento.Cheque.vencimiento
                    .comprobante = pg.ChequeMovimiento.Cheque.nro_cheque
                    pg.ChequeMovimiento.LibroDiario = ld
                End If
                If pg.Forma_pago.tipo.ToLower.Contains("cta cte") Then
                    ' A cta cte payment adds one clone per cuota. Clones are needed because ld is
                    ' changed on every pass. The first cuota uses PrimerCuota, the rest use
                    ' v_importe_cuota. Due dates advance one month per cuota: with 3 cuotas from
                    ' 10 March, they fall on 10 March, 10 April and 10 May.
                    For cu As Short = 1 To pg.PagoCtaCte.cuotas
                        .debe = pg.v_importe_cuota
                        If cu = 1 Then
                            .debe = pg.PrimerCuota
                        End If
                        .cuota = cu
                        .cuotas = pg.PagoCtaCte.cuotas
                        .vencimiento = pg.PagoCtaCte.vencimiento.AddMonths(cu - 1)
                        lstLd.Add(ld.Clone)
                    Next
                ElseIf pg.Forma_pago.tipo.ToUpper.Contains("RETENCION") Then
                    .comprobante = pg.PagoRetencion.nro_retencion
                    .cuenta_id = pg.PagoRetencion.Retencion.cuenta_id
                    .vencimiento = pg.PagoRetencion.fecha
                    lstLd.Add(ld)
                Else
                    lstLd.Add(ld)
                End If

            End With
        Next
        Dim imp As Decimal

        For Each rec As recibo_linea In Recibo.lst_ReciboLinea
            'permite el descuento de cuota sin pago por unica vez (si vienen a verso de rendicion) 
            If Recibo.tipo_recibo = "COBRANZA" And rec.comprobante = "" Then
                CargarCuotas()
                imp = rec.importe
                rec.Update(getConn, gettrn)
            Else
                ' Only the chosen arm is evaluated; comprobantes shorter than two characters are
                ' kept as they are. A leading non-digit drops the first
                ' two characters, e.g. "A 0001-5" becomes "0001-5".
                ld = New libro_diario(rec.cuenta_id, 0, rec.importe, Recibo.conciliado, rec.vencimiento, Recibo.proceso_id, Recibo.cliente_id, monId, True, If(rec.comprobante.Length > 1 AndAlso Not (IsNumeric(rec.comprobante.Substring(0, 1))), rec.comprobante.Substring(2), rec.comprobante), rec.cuota, 1)
                lstLd.Add(ld)
            End If

        Next
        ' Every line collected above, for payments and receipt lines alike, is posted together in
        ' this one call.
        libro_diario.AsientoContable(lstLd, getConn, gettrn)

        'Caso la cheque
        For Each pg In Recibo.lst_Pago.Where(Function(x) x.Forma_pago.tipo = "CHEQUE TERCERO" OrElse x.Forma_pago.tipo = "E-CHEQ CHEQUE TERCERO").ToList
            pg.ChequeMovimiento.libro_diario_id = pg.ChequeMovimiento.LibroDiario.id
            pg.ChequeMovimiento.InsertUpdate(getConn, gettrn)
        Next
    End Sub

    ''' <summary>
    ''' Reloads lst_LibroDiario with the client's cuota lines. It passes the distinct ids of
    ''' lst_LibroDiarioBlack, then labels each line with the type and number of the invoice whose id
    ''' equals its proceso_id. For example, tipo "FA" and number "0001-12" give "FA 0001-12".
    ''' </summary>
    Public Sub CargarCuotas()
        Dim l As List(Of Integer) = (From d In lst_LibroDiarioBlack Select d.id).Distinct.ToList
        If l.Count = 0 Then
            ' An empty id list is sent as Nothing, not as an empty list.
            l = Nothing
        End If
        lst_LibroDiario = libro_diario.FillListByCuotasCliente(ClsVariablesSesion.Instancia.getConn, Recibo.cliente_id, l, False, "", Nothing, Nothing, Nothing, Nothing, 0, False, True)

        Dim lstF As New List(Of factura)
        lstF = factura.FillListByProcesoIds((From d In lst_LibroDiario Select d.proceso_id).ToList, getConn)
        If lstF.Count > 0 Then
            For Each ld In lst_LibroDiario
                Dim f = lstF.Find(Function(x) x.id = ld.proceso_id)
                If f IsNot Nothing Then
                    ld.comprobante = f.tipo & " " & f.nro_factura
                End If
            Next
        End If

    End Sub


    'RECIBO FACTURAS GASTOS DE REPARTO

    Public Sub PersistirComprobante()
        ' Flags other than N, U and D cause no write. Unlike the other Persistir methods, this one
        ' leaves EstadoFila unchanged.
        With HojaRutaComprobante
            If .EstadoFila = "N" Then
                .Insert(getConn, gettrn)
            ElseIf .EstadoFila = "U" Then
                .Update(getConn, gettrn)
            ElseIf .EstadoFila = "D" Then
                .Delete(getConn, gettrn)
            End If
        End With
    End Sub

    Public Sub PersistirAgendaRuta()
        With AgendaRuta
            If .EstadoFila = "N" Then
                .Insert(getConn, gettrn)
            ElseIf .EstadoFila = "U" Then
                .Update(getConn, gettrn)
            ElseIf .EstadoFila = "D" Then
                .Delete(getConn, gettrn)
            End If
            ' Lines are written only when the agenda itself is not deleted. Each line gets the
            ' parent's id first, which matters right after the parent's Insert.
            If .EstadoFila <> "D" Then
                For Each l In .lstAgendaRutaLinea
                    l.agenda_ruta_id = .id
                    If l.EstadoFila = "D" Then
                        l.Delete(getConn, gettrn)
                    Else
                        l.InsertUpdate(getConn, gettrn)
                    End If
                Next
            End If
            .EstadoFila = ""
        End With
    End Sub

    'ZONA
    Public Sub QuitarZonaDefectoAOtras()
        ' Clears the default flag on every cached zone except the current one, so only one zone
        ' stays marked as default.
        For Each zon In ClsEnumerados.Instancia.lstZona.FindAll(Function(x) x.id <> Zona.id AndAlso x.vEsZonaDefecto)
            zon.setAdicional("zona_defecto", "0")
            zon.Update(getConn, gettrn)
        Next
    End Sub

    Public Sub PersistirZona()
        With Zona
            ' "I" is also treated as an insert, and the new zone is added to the cache.
            If .EstadoFila = "N" OrElse .EstadoFila = "I" Then
                .Insert(getConn, gettrn)
                ClsEnumerados.Instancia.lstZona.Add(Zona)
            ElseIf .EstadoFila = "U" Then
                .Update(getConn, gettrn)
            ElseIf .EstadoFila = "D" Then
                .Delete(getConn, gettrn)
                ClsEnumerados.Instancia.lstZona.Remove(Zona)
            End If
            If .EstadoFila <> "D" Then
                ' The points are fully rewritten. All stored points are deleted, and the points
                ' not marked "D" are inserted again with ids renumbered from 1 in list order. For
                ' example, A, B(D), C become A=1 and C=2.
                .DeleteZonaPuntos(getConn, gettrn)
                .lstZonaPunto.RemoveAll(Function(x) x.EstadoFila = "D")
                Dim orden As Integer = 1
                For Each p In .lstZonaPunto
                    p.id = orden
                    p.zona_id = .id
                    p.Insert(getConn, gettrn)
                    orden += 1
                Next
            End If
            .EstadoFila = ""
        End With
    End Sub

    Public Sub cargarFacturaReparto(prov As proveedor, conci As Boolean, soloGasto As Boolean)
        Dim fact_reg As New FrmRegistracionProv(prov, Nothing, False, True, "GASTO REPARTO")
        Dim f = ClsPermisos.loadForm(fact_reg, True)
        ' A form with an MDI parent cannot be shown modally, so the parent is cleared before
        ' ShowDialog.
        f.MdiParent = Nothing
        If f.ShowDialog = DialogResult.OK Then
            ' The registration form returns the new comprobante in its Tag. It is added to the
            ' route sheet and saved at once.
            AgregarComprobanteEnHojaRuta(f.Tag)
            PersistirComprobanteHojaDeRuta()
        End If
    End Sub
    ''' <summary>
    ''' The comprobante row is deleted and removed from the route sheet first. eliminarOrdenesPagos
    ''' runs as an argument, so the payment order is deleted before eliminarFactura checks the
    ''' invoice.
    ''' </summary>
    Public Sub EliminarFacturaReparto(comprobante As hoja_ruta_comprobante)
        comprobante.EstadoFila = "D"
        Me.PersistirComprobanteHojaDeRuta()
        QuitarComprobanteDeHojaDeRuta(comprobante)
        eliminarFactura(comprobante.Factura, eliminarOrdenesPagos(comprobante.Factura))
    End Sub

    Private Function eliminarOrdenesPagos(factura As factura) As proveedor
        Dim ClsOrdPa As New ClsOrdenesDePago
        ClsOrdPa.OrdenPago = orden_pago_linea.FillListByFactura(factura.id, ClsVariablesSesion.Instancia.getConn).First.Orden_pago
        ClsOrdPa.Proveedor = ClsOrdPa.OrdenPago.Proveedor
        ClsOrdPa.PagoProv = (pago_prov.FillListByOrden_pago(ClsOrdPa.OrdenPago.id, ClsVariablesSesion.Instancia.getConn).First)
        ClsOrdPa.EliminarOrdenDePago()
        Return ClsOrdPa.Proveedor
    End Function

    Public Sub eliminarFactura(fact As factura, prov As proveedor)
        Dim c As New ClsFacturasCompra
        c.Factura = fact
        c.Proveedor = prov
        ' Or evaluates both conditions. Either a linked payment order or a true anulado blocks the
        ' deletion.
        If c.Factura.v_TieneOrdenDePago Or c.Factura.anulado Then
            Throw New Exception("No se puede eliminar la factura. " & vbNewLine &
                                                 "La factura esta vinculada a una Orden de Pago o No esta anulada.")
        End If
        c.EliminarFactura()
    End Sub

    ''' <summary>
    ''' Links every comprobante to the route sheet and inserts those with id 0, keeping the returned
    ''' id. It then deletes any row flagged "D", so a new row flagged "D" is inserted and deleted in
    ''' the same pass.
    ''' </summary>
    Public Sub PersistirComprobanteHojaDeRuta()
        Try
            For Each fil In HojaDeRuta.lstHojaRutaComprobante
                fil.hoja_ruta_id = HojaDeRuta.id
                If fil.id = 0 Then
                    fil.id = fil.Insert(getConn, gettrn)
                End If
                If fil.id <> 0 And fil.EstadoFila = "D" Then
                    fil.Delete(getConn, gettrn)
                End If
            Next
        Catch ex As Exception
            ' The transaction is rolled back and a message shown, and the error is rethrown so
            ' the caller stops.
            gettrn.Rollback()
            MessageBox.Show("Ha ocurrido un error al intentar guardar los datos. " & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Throw
        End Try
    End Sub

    Public Sub PersistirVehiculo()
        ' Works like PersistirZona, keeping ClsEnumerados.lstVehiculo in step with inserts and
        ' deletes.
        With Vehiculo
            If .EstadoFila = "N" Then
                .Insert(getConn, gettrn)
                ClsEnumerados.Instancia.lstVehiculo.Add(Vehiculo)
            ElseIf .EstadoFila = "U" Then
                .Update(getConn, gettrn)
            ElseIf .EstadoFila = "D" Then
                .Delete(getConn, gettrn)
                ClsEnumerados.Instancia.lstVehiculo.Remove(Vehiculo)
            End If
            .EstadoFila = ""
        End With
    End Sub

    ''' <summary>
    ''' Builds a line for the comprobante's whole total as cuota 1 and adds it to lstReciboLinea. It
    ''' returns the same object, so the caller's later changes also apply to the listed line.
    ''' </summary>
    Public Function CrearReciboLinea(ByVal h As hoja_ruta_comprobante) As recibo_linea
        Dim l As New recibo_linea
        l.Factura = h.Factura
        l.factura_id = h.factura_id
        l.comprobante = h.Factura.nro_factura
        l.descripcion = "Recibo por factura número:" & h.Factura.nro_factura & "   de " & h.Factura.AyNentidad
        l.importe = h.v_TotalComprobante
        l.cuota = 1
        lstReciboLinea.Add(l)
        Return l
    End Function
End Class
