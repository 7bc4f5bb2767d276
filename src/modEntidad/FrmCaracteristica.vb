Imports modEntities

''' <summary>Picks characteristics of a type (e.g. ADVERTENCIA ORDEN); on Aceptar the ones ticked are in Tag as a List(Of caracteristica).</summary>
Public Class FrmCaracteristica
    Inherits Form

    ''' <summary>
    ''' CheckOnClick toggles a tick with a single click. The items are caracteristica objects, so
    ''' each row shows its ToString text.
    ''' </summary>
    Friend ReadOnly clbCaracteristicas As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Right, .Width = 90}
    Friend WithEvents btnCancelar As New Button With {.Text = "Cancelar", .Dock = DockStyle.Right, .Width = 90, .DialogResult = DialogResult.Cancel}

    Public Sub New(sesion As ClsVariablesSesion, seleccion As Boolean, tipo As String, soloActivas As Boolean)
        ' The window caption is the type being picked.
        Text = tipo
        Size = New Size(420, 360)
        StartPosition = FormStartPosition.CenterParent
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
        pnl.Controls.AddRange({btnAceptar, btnCancelar})
        Controls.AddRange({clbCaracteristicas, pnl})
        AcceptButton = btnAceptar
        CancelButton = btnCancelar
        ' The type must match exactly. With soloActivas, items marked baja are left out. The items
        ' keep lstCaracteristica's order: tipo, orden, descripcion.
        For Each c In ClsEnumerados.Instancia.lstCaracteristica.Where(Function(x) x.tipo = tipo AndAlso (Not soloActivas OrElse Not x.baja))
            clbCaracteristicas.Items.Add(c)
        Next
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Nothing ticked shows a message and keeps the dialog open.
        If clbCaracteristicas.CheckedItems.Count = 0 Then MessageBox.Show("Marque al menos una.") : Return
        ' The ticked items come back in list order as a new List(Of caracteristica).
        Tag = clbCaracteristicas.CheckedItems.Cast(Of caracteristica).ToList
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
