Imports modEntities

''' <summary>Picks open account installments of a client; Tag returns the picked ledger rows (List(Of libro_diario)).</summary>
Public Class DlgCuotasCliente
    Inherits Form

    ''' <summary>
    ''' Columns are not generated, so only the four added in the constructor show.
    ''' </summary>
    Friend WithEvents dgvCuotas As New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Bottom}
    Private ReadOnly _lst As List(Of libro_diario)

    Public Sub New(cliente As cliente, excluir As List(Of libro_diario), multiple As Boolean, b2 As Boolean, b3 As Boolean, o As Object)
        Text = "Cuotas de " & cliente.ApeyNom
        ' With excluir Nothing the null-conditional passes Nothing as the id list; otherwise those
        ' ledger rows' ids go to the query to be left out.
        _lst = libro_diario.FillListByCuotasCliente(ClsVariablesSesion.Instancia.getConn, cliente.id, excluir?.Select(Function(x) x.id).ToList, False, "", Nothing, Nothing, Nothing, Nothing, 0, False, True)
        dgvCuotas.MultiSelect = multiple
        ' Each column's header is the name of the property it binds to.
        For Each c In {"comprobante", "cuota", "vencimiento", "debe"}
            dgvCuotas.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = c, .HeaderText = c, .ReadOnly = True})
        Next
        dgvCuotas.DataSource = _lst
        Controls.Add(dgvCuotas) : Controls.Add(btnAceptar)
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' The selected rows' ledger objects, an empty list when none is selected; setting
        ' DialogResult closes the modal dialog.
        Tag = dgvCuotas.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, libro_diario)).ToList
        DialogResult = DialogResult.OK
    End Sub
End Class
