Imports modEntities

''' <summary>Collections from clients: the receipts of their payments.</summary>
Public Class ClsCobranzas
    Inherits modEntities.ClsMain

    Public Property Recibo As recibo
    Public Property Cliente As cliente

    ''' <summary>
    ''' Saves Recibo: its process ("COBRANZA"), the receipt, its lines and payments, and its ledger entry
    ''' (payments on the debit side, lines on the credit side). With enTransaccion the caller's open transaction
    ''' is used; otherwise the save runs in a transaction of its own.
    ''' </summary>
    Public Sub PersistirCobranza(enTransaccion As Boolean)
        If Not enTransaccion Then IniciarTrn()
        Try
            With Recibo
                If Cliente IsNot Nothing Then .cliente_id = Cliente.id
                If .proceso_id = 0 Then
                    Dim p As New proceso("COBRANZA", .nro_recibo, .fechahora, .observaciones)
                    .proceso_id = p.Insert(getConn, gettrn)
                End If
                .InsertUpdate(getConn, gettrn)
                Dim lstLd As New List(Of libro_diario)
                For Each l In .lst_ReciboLinea
                    l.recibo_id = .id
                    l.InsertUpdate(getConn, gettrn)
                    lstLd.Add(New libro_diario With {.cuenta_id = l.cuenta_id, .haber = l.importe, .proceso_id = Recibo.proceso_id, .entidad_id = Recibo.cliente_id,
                                                     .conciliado = Recibo.conciliado, .vencimiento = l.vencimiento, .comprobante = Recibo.nro_recibo, .cuota = l.cuota})
                Next
                For Each pg In .lst_Pago
                    pg.recibo_id = .id
                    pg.proceso_id = .proceso_id
                    pg.InsertUpdate(getConn, gettrn)
                    PersistirDetallePago(pg)
                    lstLd.Add(New libro_diario With {.cuenta_id = pg.Forma_pago.cuenta_id, .debe = pg.importe, .proceso_id = Recibo.proceso_id, .entidad_id = Recibo.cliente_id,
                                                     .conciliado = Recibo.conciliado, .vencimiento = Recibo.fechahora.Date, .comprobante = Recibo.nro_recibo})
                Next
                libro_diario.AsientoContable(lstLd, getConn, gettrn)
            End With
            If Not enTransaccion Then gettrn.Commit()
        Catch
            If Not enTransaccion AndAlso gettrn IsNot Nothing Then gettrn.Rollback()
            Throw
        End Try
    End Sub

    ''' <summary>The details of a payment by its method's type: cheque (and its incoming movement), transfer, withholding, vouchers, digital wallet.</summary>
    Private Sub PersistirDetallePago(pg As pago)
        Dim tipo = pg.Forma_pago.tipo.ToUpper
        If tipo.Contains("CHEQUE") Then
            With pg.ChequeMovimiento
                .cheque_id = .Cheque.InsertUpdate(getConn, gettrn)
                .pago_id = pg.id
                .sucursal_id = Recibo.sucursal_id
                .movimiento_estado_id = movimiento_estado.getIdEstado("INGRESO", "INGRESO")
                .InsertUpdate(getConn, gettrn)
            End With
        ElseIf tipo.Contains("TRANSFERENCIA") Then
            pg.PagoCuenta.pago_id = pg.id
            pg.PagoCuenta.InsertUpdate(getConn, gettrn)
        ElseIf tipo = "RETENCION" Then
            pg.PagoRetencion.pago_id = pg.id
            pg.PagoRetencion.InsertUpdate(getConn, gettrn)
        ElseIf tipo = "VALE" Then
            pg.PagoVale.pago_id = pg.id
            pg.PagoVale.InsertUpdate(getConn, gettrn)
            For Each l In pg.PagoVale.lstPagoValeLinea
                l.pago_vale_id = pg.PagoVale.id
                l.InsertUpdate(getConn, gettrn)
            Next
        ElseIf tipo = "CUENTA DIGITAL" Then
            pg.PagoDigital.pago_id = pg.id
            pg.PagoDigital.InsertUpdate(getConn, gettrn)
        End If
    End Sub

End Class
