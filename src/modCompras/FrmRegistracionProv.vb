Imports modEntities

''' <summary>Registers a supplier's invoice of one concept (number, date, amount); on OK the saved invoice is in Tag.</summary>
Public Class FrmRegistracionProv
    Inherits Form

    Friend ReadOnly txtNroFactura As New TextBox With {.Left = 120, .Top = 12, .Width = 180}
    Friend ReadOnly dtpFecha As New DateTimePicker With {.Left = 120, .Top = 42, .Width = 180, .Format = DateTimePickerFormat.Short}
    Friend ReadOnly txtImporte As New TextBox With {.Left = 120, .Top = 72, .Width = 180}
    ''' <summary>
    ''' No DialogResult is set on this button, so the form stays open until the click handler has
    ''' saved and sets DialogResult itself.
    ''' </summary>
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Left = 120, .Top = 110}
    ''' <summary>
    ''' Cancel closes with DialogResult.Cancel, and as CancelButton it also closes on Esc; Tag then
    ''' keeps whatever the constructor put there.
    ''' </summary>
    Friend ReadOnly btnCancelar As New Button With {.Text = "Cancelar", .Left = 220, .Top = 110, .DialogResult = DialogResult.Cancel}

    Private ReadOnly proveedor As proveedor
    Private ReadOnly conciliado As Boolean
    Private ReadOnly concepto As String

    ''' <param name="factura">An invoice to show (Nothing: a new one).</param>
    ''' <param name="conciliado">The invoice is registered as conciliado.</param>
    ''' <param name="soloGasto">The invoice is an expense only (no stock).</param>
    Public Sub New(proveedor As proveedor, factura As factura, conciliado As Boolean, soloGasto As Boolean, concepto As String)
        Me.proveedor = proveedor : Me.conciliado = conciliado : Me.concepto = concepto
        Text = "Factura de proveedor: " & concepto
        ClientSize = New Size(320, 150)
        StartPosition = FormStartPosition.CenterParent
        Controls.AddRange({New Label With {.Text = "Nro. factura", .Left = 12, .Top = 15}, txtNroFactura, New Label With {.Text = "Fecha", .Left = 12, .Top = 45}, dtpFecha,
                           New Label With {.Text = "Importe", .Left = 12, .Top = 75}, txtImporte, btnAceptar, btnCancelar})
        CancelButton = btnCancelar
        ' In a single-line If every colon-separated statement is conditional, so Tag, the number
        ' and the date are set only when an invoice is passed.
        If factura IsNot Nothing Then Tag = factura : txtNroFactura.Text = factura.nro_factura : dtpFecha.Value = factura.fecha
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Both checks come before the transaction, so bad input writes nothing and leaves the
        ' dialog open.
        If txtNroFactura.Text.Trim = "" OrElse Not IsNumeric(txtImporte.Text) Then
            MessageBox.Show("Ingrese el número y el importe de la factura.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim s = ClsVariablesSesion.Instancia
        Dim f As New factura With {.tipo_factura = "FACTURA COMPRA", .entidad_id = proveedor.entidad_id, .nro_factura = txtNroFactura.Text.Trim, .fecha = dtpFecha.Value.Date,
                                   .vencimiento = dtpFecha.Value.Date, .conciliado = conciliado, .observacion = concepto, .usuario_id = s.Usuario.id, .sucursal_id = s.Sucursal.id}
        ' The header goes in first because the line takes its id, and both inserts share one
        ' transaction, so neither is kept without the other.
        s.IniciarTrn()
        Try
            f.Insert(s.getConn, s.getTrn)
            ' The invoice gets a single line of quantity 1 priced at the amount, so its total is
            ' that amount.
            Dim l As New factura_linea With {.factura_id = f.id, .descripcion = concepto, .cantidad = 1, .precio = CDec(txtImporte.Text)}
            l.Insert(s.getConn, s.getTrn)
            s.getTrn.Commit()
        Catch ex As Exception
            ' Any failure rolls back both inserts and returns with Tag unchanged and the dialog
            ' still open.
            s.getTrn.Rollback()
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        ' Aceptar always inserts a new invoice, even when one was passed in, and Tag now holds the
        ' new one.
        Tag = f
        DialogResult = DialogResult.OK
    End Sub

End Class
