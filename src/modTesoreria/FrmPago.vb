Imports modEntities

''' <summary>
''' The details of one payment of a document: amount, and the due date and installments of a current-account or
''' card payment. Its Load completes the payment's defaults (dates from the document, at least one installment),
''' so callers may run it without showing the form.
''' </summary>
Public Class FrmPago
    Inherits Form

    Private ReadOnly _factura As factura
    Private ReadOnly _pago As pago
    ''' <summary>
    ''' Lower bound checked only on Aceptar; Load does not enforce it.
    ''' </summary>
    Private ReadOnly _minimo As Decimal

    Friend ReadOnly lblFormaPago As New Label With {.Left = 10, .Top = 12, .Width = 330}
    ''' <summary>
    ''' Allows negative amounts; setting Value outside this range, or installments outside 1 to 99
    ''' below, throws ArgumentOutOfRangeException in Load.
    ''' </summary>
    Friend ReadOnly nudImporte As New NumericUpDown With {.Left = 120, .Top = 40, .Width = 150, .DecimalPlaces = 2, .Maximum = 999999999D, .Minimum = -999999999D}
    Friend ReadOnly dtpVencimiento As New DateTimePicker With {.Left = 120, .Top = 70, .Width = 150, .Format = DateTimePickerFormat.Short}
    Friend ReadOnly nudCuotas As New NumericUpDown With {.Left = 120, .Top = 100, .Width = 60, .Minimum = 1, .Maximum = 99}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Left = 180, .Top = 140, .Width = 75}
    Friend ReadOnly btnCancelar As New Button With {.Text = "Cancelar", .Left = 265, .Top = 140, .Width = 75, .DialogResult = DialogResult.Cancel}

    Public Sub New(factura As factura, pago As pago, importeMinimo As Decimal, esVenta As Boolean, monedaId As Integer)
        _factura = factura
        _pago = pago
        _minimo = importeMinimo
        Text = "Pago"
        ClientSize = New Size(350, 175)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ' Caption and top for each field label; the array elements are Object, hence CStr and
        ' CInt.
        For Each t In {({"Importe", 42}), ({"Vencimiento", 72}), ({"Cuotas", 102})}
            Controls.Add(New Label With {.Text = CStr(t(0)), .Left = 10, .Top = CInt(t(1)), .Width = 100})
        Next
        Controls.AddRange({lblFormaPago, nudImporte, dtpVencimiento, nudCuotas, btnAceptar, btnCancelar})
        CancelButton = btnCancelar
        AcceptButton = btnAceptar
        ' Wired by AddHandler; being public, FrmPago_Load can also be called directly, since it
        ' needs only the fields set above.
        AddHandler Load, AddressOf FrmPago_Load
    End Sub

    Public Sub FrmPago_Load(sender As Object, e As EventArgs)
        ' Empty dates are Date.MinValue: the document date falls back to today, and its due date
        ' falls back to that document date.
        Dim fecha = If(_factura.fecha = Date.MinValue, ClsMain.FechaHoy, _factura.fecha)
        Dim venc = If(_factura.vencimiento = Date.MinValue, fecha, _factura.vencimiento)
        Dim cuotas = 1
        ' Fills only the empty parts of the payment's detail, in place, and takes from it the date
        ' and installments to show; an installment count of 0 becomes 1. Cheque and transfer show
        ' 1 installment; any other type shows the document's due date and stores nothing but the
        ' payment date.
        Select Case _pago.Forma_pago.tipo.ToUpper
            Case "CTA CTE"
                If _pago.PagoCtaCte.vencimiento = Date.MinValue Then _pago.PagoCtaCte.vencimiento = venc
                If _pago.PagoCtaCte.cuotas < 1 Then _pago.PagoCtaCte.cuotas = 1
                venc = _pago.PagoCtaCte.vencimiento : cuotas = _pago.PagoCtaCte.cuotas
            Case "TARJETA"
                If _pago.PagoTarjeta.fecha = Date.MinValue Then _pago.PagoTarjeta.fecha = fecha
                If _pago.PagoTarjeta.FechadeCobro = Date.MinValue Then _pago.PagoTarjeta.FechadeCobro = _pago.PagoTarjeta.fecha
                If _pago.PagoTarjeta.cuotas < 1 Then _pago.PagoTarjeta.cuotas = 1
                venc = _pago.PagoTarjeta.FechadeCobro : cuotas = _pago.PagoTarjeta.cuotas
            Case "CHEQUE TERCERO", "E-CHEQ CHEQUE TERCERO"
                With _pago.ChequeMovimiento.Cheque
                    If .fecha_emision = Date.MinValue Then .fecha_emision = fecha
                    If .vencimiento = Date.MinValue Then .vencimiento = .fecha_emision
                    venc = .vencimiento
                End With
            Case "TRANSFERENCIA"
                If _pago.PagoCuenta.fechahora = Date.MinValue Then _pago.PagoCuenta.fechahora = fecha
                venc = _pago.PagoCuenta.fechahora
        End Select
        If _pago.fecha = Date.MinValue Then _pago.fecha = fecha
        lblFormaPago.Text = _pago.Forma_pago.nombre
        nudImporte.Value = _pago.importe
        ' The picker rejects dates below its MinDate, so an earlier date is shown as MinDate
        ' instead.
        dtpVencimiento.Value = If(venc < dtpVencimiento.MinDate, dtpVencimiento.MinDate, venc)
        nudCuotas.Value = cuotas
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Below the minimum the form stays open and nothing is written to the payment.
        If nudImporte.Value < _minimo Then
            MessageBox.Show("El importe no puede ser menor que " & _minimo.ToString("N2") & ".", "Pago", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        _pago.importe = nudImporte.Value
        ' Writes back the fields Load read for the same type; for other types the picked date and
        ' installments are discarded and only the amount is kept. Cheques keep no installments.
        Select Case _pago.Forma_pago.tipo.ToUpper
            Case "CTA CTE" : _pago.PagoCtaCte.vencimiento = dtpVencimiento.Value.Date : _pago.PagoCtaCte.cuotas = CInt(nudCuotas.Value)
            Case "TARJETA" : _pago.PagoTarjeta.FechadeCobro = dtpVencimiento.Value.Date : _pago.PagoTarjeta.cuotas = CInt(nudCuotas.Value)
            Case "CHEQUE TERCERO", "E-CHEQ CHEQUE TERCERO" : _pago.ChequeMovimiento.Cheque.vencimiento = dtpVencimiento.Value.Date
            Case "TRANSFERENCIA" : _pago.PagoCuenta.fechahora = dtpVencimiento.Value.Date
        End Select
        ' Tag is the same pago object that was passed in, changed in place; setting DialogResult
        ' closes the modal form.
        Tag = _pago
        DialogResult = DialogResult.OK
    End Sub

End Class
