Imports modEntities

''' <summary>
''' Picks the promotion line (discount or surcharge) to apply to a line or to a whole document; the
''' chosen promocion_linea goes back in Tag. The list holds the discounts (descuento above 0) or the
''' surcharges (below 0) asked for, of the promotion types given (all when none).
''' </summary>
Public Class DlgPromocion
    Inherits Form

    Friend ReadOnly lstPromociones As New ListBox With {.Dock = DockStyle.Fill, .DisplayMember = "vDescripcionLarga"}
    Friend ReadOnly lblImporte As New Label With {.Dock = DockStyle.Top, .Height = 24, .Padding = New Padding(4)}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Right, .Width = 90}
    Friend ReadOnly btnCancelar As New Button With {.Text = "Cancelar", .Dock = DockStyle.Right, .Width = 90, .DialogResult = DialogResult.Cancel}

    Public Sub New(aplicaA As String, descuentoUnitario As Decimal, precio As Decimal, promocionActual As promocion_linea, esDescuento As Boolean, esRecargo As Boolean,
                   producto As producto, producto_stk As Object, entidad As entidad, marca As Object, soloActivas As Boolean, tiposPromocion As List(Of String),
                   otro As Object, porTotal As Boolean)
        ' The title is "Recargo" only when surcharges are asked for without discounts; any other
        ' combination, including neither, shows "Descuento".
        Text = If(esRecargo AndAlso Not esDescuento, "Recargo", "Descuento")
        Size = New Size(420, 320)
        StartPosition = FormStartPosition.CenterParent
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 32}
        pnl.Controls.AddRange({btnAceptar, btnCancelar})
        Controls.AddRange({lstPromociones, lblImporte, pnl})
        AcceptButton = btnAceptar
        CancelButton = btnCancelar
        lblImporte.Text = "Importe: " & precio.ToString("c")

        Dim s = ClsVariablesSesion.Instancia
        Dim lst = EntidadBase.FillList(Of promocion_linea)("SELECT l.* FROM promocion_linea l LEFT JOIN promocion p ON p.id = l.promocion_id ORDER BY l.descripcion", s.getConn, s.getTrn)
        ' A line with descuento above 0 counts as a discount and one below 0 as a surcharge, so
        ' lines at exactly 0 never appear, and the list is empty when both flags are False.
        lst = lst.FindAll(Function(x) (esDescuento AndAlso x.descuento > 0) OrElse (esRecargo AndAlso x.descuento < 0))
        ' Only an empty or missing tiposPromocion shows every type; the promotion's type is
        ' upper-cased before the lookup, so the given names match only when written in upper case.
        If tiposPromocion IsNot Nothing AndAlso tiposPromocion.Count > 0 Then lst = lst.FindAll(Function(x) tiposPromocion.Contains(x.Promocion.tipo.ToUpper))
        lstPromociones.DataSource = lst
        ' The current promotion is preselected when it is still in the filtered list; otherwise
        ' Find returns Nothing and no line is selected.
        If promocionActual IsNot Nothing AndAlso promocionActual.id > 0 Then lstPromociones.SelectedItem = lst.Find(Function(x) x.id = promocionActual.id)
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' With nothing selected Aceptar does nothing and the dialog stays open; Cancelar closes it
        ' with Cancel and leaves Tag unset.
        If lstPromociones.SelectedItem Is Nothing Then Return
        Tag = lstPromociones.SelectedItem
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
