''' <summary>
''' A list in a grid with a search box that filters its rows; on Aceptar (or a double click) the picked row
''' is in Tag with DialogResult OK. A row with a property named Value is handed as it is (the caller reads
''' Tag.Value); otherwise the object the row carries (its first property that is not a plain value) is handed.
''' </summary>
Public Class FrmGrillaConBuscador
    Inherits Form

    Friend ReadOnly txtBuscar As New TextBox With {.Dock = DockStyle.Top}
    Friend ReadOnly dgvLista As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                                                      .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Right, .Width = 90}
    Friend WithEvents btnCancelar As New Button With {.Text = "Cancelar", .Dock = DockStyle.Right, .Width = 90, .DialogResult = DialogResult.Cancel}
    ''' <summary>
    ''' The full list, copied once in the constructor; every search filters this copy, not the rows
    ''' the grid shows.
    ''' </summary>
    Private ReadOnly _lista As List(Of Object)

    Public Sub New(lista As IEnumerable, titulo As String, Optional soloVer As Boolean = False, Optional multiple As Boolean = False)
        Text = titulo
        Size = New Size(640, 420)
        StartPosition = FormStartPosition.CenterParent
        _lista = lista.Cast(Of Object).ToList
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
        pnl.Controls.AddRange({btnAceptar, btnCancelar})
        Controls.AddRange({dgvLista, txtBuscar, pnl})
        btnAceptar.Visible = Not soloVer
        AcceptButton = btnAceptar
        CancelButton = btnCancelar
        AddHandler txtBuscar.TextChanged, Sub() Filtrar()
        ' A double click on a data row (not the header, index -1) accepts only while Aceptar is
        ' shown, so a view-only grid never hands back a row.
        AddHandler dgvLista.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 AndAlso btnAceptar.Visible Then btnAceptar.PerformClick()
        ' Each filter rebinds and rebuilds the columns, so hiding the object columns has to follow
        ' every DataBindingComplete.
        AddHandler dgvLista.DataBindingComplete, Sub() OcultarObjetos()
        Filtrar()
    End Sub

    Private Shared Function EsValorSimple(t As Type) As Boolean
        t = If(Nullable.GetUnderlyingType(t), t)
        ' Enums count as plain values here, so they are searched and shown.
        Return t.IsPrimitive OrElse t.IsEnum OrElse t Is GetType(String) OrElse t Is GetType(Decimal) OrElse t Is GetType(Date)
    End Function

    Private Sub Filtrar()
        ' The search ignores case and surrounding spaces; e.g. " ana " matches a value "Mariana".
        Dim texto = txtBuscar.Text.Trim.ToUpper
        ' A row matches when any plain, non-indexed property holds the text; numbers and dates are
        ' matched on their CStr text, and Nothing reads as empty, so it never matches a non-empty
        ' search.
        Dim filas = _lista.Where(Function(o) texto = "" OrElse o.GetType.GetProperties.Where(Function(p) EsValorSimple(p.PropertyType) AndAlso p.GetIndexParameters.Length = 0) _
                                   .Any(Function(p) CStr(If(p.GetValue(o), "")).ToUpper.Contains(texto))).ToList
        ' A new List is bound on each keystroke, so the grid rebuilds its columns and rows each
        ' time.
        dgvLista.DataSource = filas
    End Sub

    Private Sub OcultarObjetos()
        For Each c As DataGridViewColumn In dgvLista.Columns
            ' Columns of non-plain types, such as the object a row carries, are hidden, but that
            ' object still reaches Tag on Aceptar.
            If c.ValueType IsNot Nothing AndAlso Not EsValorSimple(c.ValueType) Then c.Visible = False
        Next
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' With no current row, e.g. a search that matched nothing, the dialog stays open.
        If dgvLista.CurrentRow Is Nothing Then Return
        Dim fila = dgvLista.CurrentRow.DataBoundItem
        Dim props = fila.GetType.GetProperties.Where(Function(p) p.GetIndexParameters.Length = 0).ToList
        If props.Any(Function(p) p.Name = "Value") Then
            Tag = fila
        Else
            Dim objeto = props.FirstOrDefault(Function(p) Not EsValorSimple(p.PropertyType))
            Tag = If(objeto Is Nothing, fila, objeto.GetValue(fila))
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
