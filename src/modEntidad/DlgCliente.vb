Imports modEntities

''' <summary>Picks a client by name or document; the chosen cliente goes back in Tag with OK.</summary>
Public Class DlgCliente
    Inherits Form

    Friend ReadOnly txtBuscar As New TextBox With {.Dock = DockStyle.Top}
    ''' <summary>
    ''' Columns are not generated, so only the two defined below show. Full-row single selection
    ''' makes CurrentRow the chosen client.
    ''' </summary>
    Friend ReadOnly dgvClientes As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AutoGenerateColumns = False, .RowHeadersVisible = False,
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    ''' <summary>
    ''' WithEvents lets btnAceptar_Click use Handles. Cancel needs no handler, since its
    ''' DialogResult closes the modal form.
    ''' </summary>
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Right, .Width = 90}
    Friend ReadOnly btnCancelar As New Button With {.Text = "Cancelar", .Dock = DockStyle.Right, .Width = 90, .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Buscar cliente"
        Size = New Size(560, 400)
        StartPosition = FormStartPosition.CenterParent
        ' DataPropertyName binds each column to a cliente property. A FillWeight of 250 against
        ' the default 100 makes the name column 2.5 times as wide as the document column.
        dgvClientes.Columns.AddRange({New DataGridViewTextBoxColumn With {.HeaderText = "Cliente", .DataPropertyName = "ApeyNom", .FillWeight = 250},
                                      New DataGridViewTextBoxColumn With {.HeaderText = "Documento", .DataPropertyName = "nro_documento"}})
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
        pnl.Controls.AddRange({btnAceptar, btnCancelar})
        ' The grid (Fill) is added before the top text box and the bottom panel so that those two
        ' dock first and the grid takes the middle.
        Controls.AddRange({dgvClientes, txtBuscar, pnl})
        AcceptButton = btnAceptar
        CancelButton = btnCancelar
        ' Every change to the text runs a new query.
        AddHandler txtBuscar.TextChanged, Sub() Buscar()
        ' RowIndex -1 is the header row, so only a double-click on a data row acts as Aceptar.
        AddHandler dgvClientes.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then btnAceptar.PerformClick()
        ' The first load runs with an empty text, which becomes the pattern "%%" and lists up to
        ' 200 clients.
        Buscar()
    End Sub

    Private Sub Buscar()
        Dim s = ClsVariablesSesion.Instancia
        ' The text is wrapped in % so that it matches anywhere in the name or the document. A % or
        ' _ typed by the user also acts as a wildcard.
        Dim texto = "%" & txtBuscar.Text.Trim & "%"
        ' The single parameter @p0 serves both LIKEs. Results are ordered by name and capped at
        ' 200 rows.
        dgvClientes.DataSource = EntidadBase.FillList(Of cliente)("SELECT * FROM cliente WHERE ApeyNom LIKE @p0 OR nro_documento LIKE @p0 ORDER BY ApeyNom LIMIT 200", s.getConn, s.getTrn, texto)
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' With no row selected, Aceptar does nothing and the dialog stays open.
        If dgvClientes.CurrentRow Is Nothing Then Return
        ' DataBoundItem is the cliente object from the bound list.
        Tag = dgvClientes.CurrentRow.DataBoundItem
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
