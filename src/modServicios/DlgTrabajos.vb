Imports modEntities

''' <summary>Picks a job of the price list by number or description; the chosen trabajo_precio goes back in Tag with OK.</summary>
Public Class DlgTrabajos
    Inherits Form

    ''' <summary>
    ''' The search text, trimmed and wrapped in %, is matched against both nro_trabajo and
    ''' descripcion.
    ''' </summary>
    Friend ReadOnly txtBuscar As New TextBox With {.Dock = DockStyle.Top}
    Friend ReadOnly dgvTrabajos As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AutoGenerateColumns = False, .RowHeadersVisible = False,
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Right, .Width = 90}
    Friend ReadOnly btnCancelar As New Button With {.Text = "Cancelar", .Dock = DockStyle.Right, .Width = 90, .DialogResult = DialogResult.Cancel}

    Public Sub New(texto As String, soloVigentes As Boolean, mostrarPrecios As Boolean, modelo As modelo, listaPrecioId As Integer, otro As Object)
        Text = "Buscar trabajo"
        Size = New Size(600, 400)
        StartPosition = FormStartPosition.CenterParent
        ' The Precio column stays in the grid but is hidden when mostrarPrecios is False.
        dgvTrabajos.Columns.AddRange({New DataGridViewTextBoxColumn With {.HeaderText = "Nro.", .DataPropertyName = "nro_trabajo"},
                                      New DataGridViewTextBoxColumn With {.HeaderText = "Descripción", .DataPropertyName = "descripcion", .FillWeight = 300},
                                      New DataGridViewTextBoxColumn With {.HeaderText = "Precio", .DataPropertyName = "precio_vta", .Visible = mostrarPrecios}})
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
        pnl.Controls.AddRange({btnAceptar, btnCancelar})
        ' The Fill grid is added before the Top search box and the Bottom button panel, so it gets
        ' the space those two leave.
        Controls.AddRange({dgvTrabajos, txtBuscar, pnl})
        AcceptButton = btnAceptar
        CancelButton = btnCancelar
        txtBuscar.Text = texto
        ' Every change to the text runs the query again.
        AddHandler txtBuscar.TextChanged, Sub() Buscar()
        ' RowIndex >= 0 ignores double-clicks on the header; a double-click on a row accepts it
        ' like the Aceptar button.
        AddHandler dgvTrabajos.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then btnAceptar.PerformClick()
        Buscar()
    End Sub

    Private Sub Buscar()
        Dim s = ClsVariablesSesion.Instancia
        ' For example, "  freno " becomes "%freno%", matching any number or description that
        ' contains "freno".
        Dim texto = "%" & txtBuscar.Text.Trim & "%"
        ' At most 200 rows come back, sorted by description, so broad searches show only the first
        ' 200 alphabetically.
        dgvTrabajos.DataSource = EntidadBase.FillList(Of trabajo_precio)("SELECT * FROM trabajo_precio WHERE nro_trabajo LIKE @p0 OR descripcion LIKE @p0 ORDER BY descripcion LIMIT 200", s.getConn, s.getTrn, texto)
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' If nothing is selected, the dialog stays open and Tag is left unchanged.
        If dgvTrabajos.CurrentRow Is Nothing Then Return
        Tag = dgvTrabajos.CurrentRow.DataBoundItem
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
