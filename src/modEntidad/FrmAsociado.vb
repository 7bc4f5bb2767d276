Imports modEntities

''' <summary>Edits the name and document number of a client and saves them; OK when saved.</summary>
Public Class FrmAsociado
    Inherits Form

    ''' <summary>
    ''' The caller's object is changed in place, but only when Aceptar passes validation.
    ''' </summary>
    Private ReadOnly cliente As cliente
    Friend ReadOnly txtApeyNom As New TextBox With {.Left = 120, .Top = 12, .Width = 260}
    Friend ReadOnly txtDocumento As New TextBox With {.Left = 120, .Top = 40, .Width = 140}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Left = 224, .Top = 74, .Width = 75}
    Friend ReadOnly btnCancelar As New Button With {.Text = "Cancelar", .Left = 305, .Top = 74, .Width = 75, .DialogResult = DialogResult.Cancel}

    Public Sub New(cliente As cliente)
        ' The cliente must not be Nothing, because its fields are read into the text boxes below.
        Me.cliente = cliente
        Text = "Cliente"
        ClientSize = New Size(392, 110)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        Controls.AddRange({New Label With {.Text = "Apellido y nombre", .Left = 8, .Top = 15, .Width = 110}, txtApeyNom,
                           New Label With {.Text = "Documento", .Left = 8, .Top = 43, .Width = 110}, txtDocumento, btnAceptar, btnCancelar})
        AcceptButton = btnAceptar
        CancelButton = btnCancelar
        txtApeyNom.Text = cliente.ApeyNom
        txtDocumento.Text = cliente.nro_documento
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Only the name is required; the document may be left empty.
        If txtApeyNom.Text.Trim.Length = 0 Then
            MessageBox.Show("Indique el apellido y nombre.", "Cliente", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' The trimmed values are written into the object before Update. If Update throws, the
        ' object keeps them and the dialog stays open without OK.
        cliente.ApeyNom = txtApeyNom.Text.Trim
        cliente.nro_documento = txtDocumento.Text.Trim
        Dim s = ClsVariablesSesion.Instancia
        ' The update goes through the session's connection and transaction.
        cliente.Update(s.getConn, s.getTrn)
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
