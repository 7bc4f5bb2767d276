Imports modEntities

''' <summary>
''' A client's account statement, read-only: its sales invoices (debit), credit notes (credit, whichever sign their lines
''' carry: the route sheet's unloading writes them negative) and receipts (credit), oldest first, each with the running
''' balance, and the balance at the end.
''' </summary>
Public Class FrmEstadoCuentaCliente
    Inherits Form

    Friend ReadOnly dgvMovimientos As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AutoGenerateColumns = False,
        .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    Friend ReadOnly lblSaldo As New Label With {.Dock = DockStyle.Bottom, .Height = 28, .TextAlign = ContentAlignment.MiddleRight, .Font = New Font(Control.DefaultFont, FontStyle.Bold)}

    Public Sub New(cliente As cliente)
        Text = "Estado de cuenta de " & cliente.ApeyNom
        Size = New Size(700, 420)
        Dim s = ClsVariablesSesion.Instancia
        ' Invoices and credit notes are matched by the client's entity id, receipts below by the
        ' client id itself; cancelled documents are left out.
        Dim facturas = EntidadBase.FillList(Of factura)("SELECT * FROM factura WHERE entidad_id = @p0 AND anulado = 0 AND tipo_factura IN (@p1, @p2) ORDER BY fecha, id",
                                                        s.getConn, s.getTrn, cliente.Entidad.id, "VENTA", "NOTA DE CREDITO")
        Dim recibos = EntidadBase.FillList(Of recibo)("SELECT * FROM recibo WHERE cliente_id = @p0 ORDER BY fechahora, id", s.getConn, s.getTrn, cliente.id)
        Dim nc = Function(f As factura) f.tipo_factura = "NOTA DE CREDITO"
        ' Each movement is (date, text, debit, credit). An invoice debits its total; a credit note
        ' credits the absolute total, so a total of -100 or +100 both credit 100; a receipt
        ' credits the sum of its lines, dated by day only. OrderBy is stable, so on the same date
        ' invoices and notes stay ahead of receipts.
        Dim movimientos = facturas.Select(Function(f) Tuple.Create(f.fecha, If(nc(f), "NOTA DE CREDITO ", "FACTURA ") & f.vNroComprobante, If(nc(f), 0D, f.v_TotalFactura), If(nc(f), Math.Abs(f.v_TotalFactura), 0D))) _
            .Concat(recibos.Select(Function(r) Tuple.Create(r.fechahora.Date, "RECIBO " & (r.tipo & " " & r.nro_recibo).Trim, 0D, r.lst_ReciboLinea.Sum(Function(l) l.importe)))) _
            .OrderBy(Function(m) m.Item1)
        Dim t As New DataTable
        t.Columns.Add("fecha", GetType(Date)) : t.Columns.Add("comprobante") : t.Columns.Add("debe", GetType(Decimal))
        t.Columns.Add("haber", GetType(Decimal)) : t.Columns.Add("saldo", GetType(Decimal))
        Dim saldo = 0D
        ' Running balance is debit minus credit: an invoice of 1000 gives 1000, then a receipt of
        ' 400 gives 600, then a credit note of 100 gives 500.
        For Each m In movimientos
            saldo += m.Item3 - m.Item4
            t.Rows.Add(m.Item1, m.Item2, m.Item3, m.Item4, saldo)
        Next
        ' Each entry is name, header, bound column and format: d is a short date, c2 is currency
        ' with two decimals, right-aligned; the voucher column gets 2.5 times the width weight.
        For Each c In {({"colFecha", "Fecha", "fecha", "d"}), ({"colComprobante", "Comprobante", "comprobante", ""}), ({"colDebe", "Debe", "debe", "c2"}),
                       ({"colHaber", "Haber", "haber", "c2"}), ({"colSaldo", "Saldo", "saldo", "c2"})}
            dgvMovimientos.Columns.Add(New DataGridViewTextBoxColumn With {.Name = c(0), .HeaderText = c(1), .DataPropertyName = c(2), .FillWeight = If(c(2) = "comprobante", 250, 100),
                .DefaultCellStyle = New DataGridViewCellStyle With {.Format = c(3), .Alignment = If(c(3) = "c2", DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.MiddleLeft)}})
        Next
        dgvMovimientos.DataSource = t
        ' Equals the last row's balance, or 0 when there are no movements.
        lblSaldo.Text = "Saldo: " & saldo.ToString("c2")
        Controls.Add(dgvMovimientos) : Controls.Add(lblSaldo)
    End Sub

End Class
