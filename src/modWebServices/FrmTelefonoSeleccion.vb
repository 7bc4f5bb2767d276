''' <summary>
''' The phones of an entity: pick the one to send to (button "Enviar": Tag = area code and number, OK),
''' or add one (left panel). With permiteModificar the grid also edits the phones, saved on closing.
''' </summary>
Public Class FrmTelefonoSeleccion
    Inherits Form

    ''' <summary>
    ''' The left panel holds the fields for adding a phone, and the right panel holds the grid.
    ''' </summary>
    Public ReadOnly SplitContainer1 As New SplitContainer With {.Dock = DockStyle.Fill, .SplitterDistance = 180}
    Public WithEvents dgvTelefonos As New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
    Friend ReadOnly txtCodArea As New TextBox With {.Dock = DockStyle.Top}
    Friend ReadOnly txtNumero As New TextBox With {.Dock = DockStyle.Top}
    Friend WithEvents btnAgregar As New Button With {.Dock = DockStyle.Top, .Text = "Agregar"}

    ''' <summary>
    ''' The caller's list itself, not a copy, so phones added or edited here are also seen through
    ''' the caller's reference.
    ''' </summary>
    Private ReadOnly lst As List(Of telefono)
    Private ReadOnly ent As entidad

    Public Sub New(lst_Telefono As List(Of telefono), entidad As entidad, permiteModificar As Boolean)
        lst = lst_Telefono
        ent = entidad
        Text = "Teléfonos de " & If(entidad Is Nothing, "", entidad.ToString)
        Size = New Size(640, 300)
        StartPosition = FormStartPosition.CenterParent
        dgvTelefonos.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "colCodArea", .HeaderText = "Cód. área", .DataPropertyName = "cod_area"})
        dgvTelefonos.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "colNumero", .HeaderText = "Número", .DataPropertyName = "numero"})
        dgvTelefonos.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "colDescripcion", .HeaderText = "Descripción", .DataPropertyName = "descripcion"})
        dgvTelefonos.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "colMensajes", .HeaderText = "SMS", .DataPropertyName = "mensajes_default"})
        dgvTelefonos.Columns.Add(New DataGridViewButtonColumn With {.Name = "colSeleccionEnviar", .HeaderText = "", .Text = "Enviar", .UseColumnTextForButtonValue = True})
        ' Only grid editing depends on permiteModificar; the Enviar buttons and the Agregar panel
        ' work either way.
        dgvTelefonos.ReadOnly = Not permiteModificar
        dgvTelefonos.DataSource = New BindingSource With {.DataSource = lst}
        ' Added in reverse so that, from the top, the order is the area-code label and box, the
        ' number label and box, and then Agregar.
        SplitContainer1.Panel1.Controls.AddRange({btnAgregar, txtNumero, New Label With {.Text = "Número", .Dock = DockStyle.Top},
                                                  txtCodArea, New Label With {.Text = "Cód. área", .Dock = DockStyle.Top}})
        SplitContainer1.Panel2.Controls.Add(dgvTelefonos)
        Controls.Add(SplitContainer1)
    End Sub

    Private Sub dgvTelefonos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTelefonos.CellContentClick
        ' A header click has RowIndex -1 and is ignored, and so are clicks in columns other than
        ' the Enviar button.
        If e.RowIndex < 0 OrElse dgvTelefonos.Columns(e.ColumnIndex).Name <> "colSeleccionEnviar" Then Return
        Dim t = CType(dgvTelefonos.Rows(e.RowIndex).DataBoundItem, telefono)
        ' Area code and number are joined with no separator: "351" and "4123456" give
        ' "3514123456".
        Tag = t.cod_area & t.numero
        DialogResult = DialogResult.OK
    End Sub

    Private Sub dgvTelefonos_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTelefonos.CellValueChanged
        ' Marks the edited phone "U" so FormClosing saves it.
        If e.RowIndex >= 0 Then CType(dgvTelefonos.Rows(e.RowIndex).DataBoundItem, telefono).EstadoFila = "U"
    End Sub

    ''' <summary>The new phone is saved for the entity and joins the list.</summary>
    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
        ' Depurar keeps the digits and drops leading zeros: "0351" plus "41234" gives "35141234",
        ' which has 8 digits and is accepted; anything shorter is refused.
        If ClsMensajes.Depurar(txtCodArea.Text & txtNumero.Text).Length < 8 Then
            MessageBox.Show("Ingrese el código de área y el número.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        ' The first phone added to an empty list becomes the default for text messages; the text
        ' is stored trimmed but not reduced to digits.
        Dim t As New telefono With {.entidad_id = ent.id, .cod_area = txtCodArea.Text.Trim, .numero = txtNumero.Text.Trim, .mensajes_default = Not lst.Any}
        ' Stored at once in the session transaction, not when the form closes.
        t.Insert(ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
        lst.Add(t)
        ' A plain List sends no change notice, so the BindingSource is reset to make the grid show
        ' the new row.
        CType(dgvTelefonos.DataSource, BindingSource).ResetBindings(False)
        txtCodArea.Clear() : txtNumero.Clear()
    End Sub

    Private Sub FrmTelefonoSeleccion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' EndEdit commits a cell still being edited, so its CellValueChanged marks the row before
        ' the save loop runs.
        dgvTelefonos.EndEdit()
        For Each t In lst.Where(Function(x) x.EstadoFila = "U")
            t.Update(ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
        Next
    End Sub

End Class
