Imports modEntities

''' <summary>
''' The name, address and map point of a customer's branch. On Aceptar the edited branch (the object given, or a
''' new one) is in Tag and DialogResult is OK; the caller saves it.
''' </summary>
Public Class FrmClienteSucursalNuevo
    Inherits Form

    ''' <summary>
    ''' This is either the caller's object, edited in place, or a new one; either way it is what Tag
    ''' returns.
    ''' </summary>
    Private ReadOnly _cs As cliente_sucursal
    Friend ReadOnly txtNombre As New TextBox With {.Left = 100, .Top = 10, .Width = 260}
    Friend ReadOnly txtDireccion As New TextBox With {.Left = 100, .Top = 40, .Width = 260}
    Friend ReadOnly txtLatitud As New TextBox With {.Left = 100, .Top = 70, .Width = 120}
    Friend ReadOnly txtLongitud As New TextBox With {.Left = 100, .Top = 100, .Width = 120}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Left = 204, .Top = 135, .Width = 75}
    Friend ReadOnly btnCancelar As New Button With {.Text = "Cancelar", .Left = 285, .Top = 135, .Width = 75, .DialogResult = DialogResult.Cancel}

    Public Sub New(sesion As ClsVariablesSesion, cs As cliente_sucursal)
        ' A Nothing argument starts a new branch.
        _cs = If(cs, New cliente_sucursal)
        Text = "Sucursal del cliente"
        ClientSize = New Size(375, 170)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ' The labels start at 13 and step 30, so each sits 3 px below its text box at 10, 40, 70
        ' and 100.
        Dim y = 13
        For Each t In {"Nombre", "Dirección", "Latitud", "Longitud"}
            Controls.Add(New Label With {.Text = t, .Left = 10, .Top = y, .Width = 85})
            y += 30
        Next
        Controls.AddRange({txtNombre, txtDireccion, txtLatitud, txtLongitud, btnAceptar, btnCancelar})
        AcceptButton = btnAceptar
        CancelButton = btnCancelar
        txtNombre.Text = _cs.nombre
        txtDireccion.Text = _cs.direccion
        ' The invariant culture writes the decimal point as "." whatever the regional settings,
        ' matching the parse on Aceptar.
        txtLatitud.Text = _cs.punto.latitud.ToString(Globalization.CultureInfo.InvariantCulture)
        txtLongitud.Text = _cs.punto.longitud.ToString(Globalization.CultureInfo.InvariantCulture)
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim lat, lng As Double
        Dim ic = Globalization.CultureInfo.InvariantCulture
        ' Commas become points, so "-34,6" parses as -34.6. NumberStyles.Float allows a sign, a
        ' decimal point and an exponent but no thousands separator. Both coordinates must parse,
        ' or a warning shows and nothing changes.
        If Not Double.TryParse(txtLatitud.Text.Replace(",", "."), Globalization.NumberStyles.Float, ic, lat) OrElse
           Not Double.TryParse(txtLongitud.Text.Replace(",", "."), Globalization.NumberStyles.Float, ic, lng) Then
            MessageBox.Show("Indique la latitud y la longitud del punto.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        ' Fields are written only after both coordinates parse, so bad input or Cancel leaves the
        ' object untouched.
        _cs.nombre = txtNombre.Text
        _cs.direccion = txtDireccion.Text
        ' A new punto replaces the old one instead of changing it.
        _cs.punto = New punto(lat, lng)
        Tag = _cs
        ' Setting DialogResult closes the modal form. Nothing is saved here; the caller saves it.
        DialogResult = DialogResult.OK
    End Sub

End Class
