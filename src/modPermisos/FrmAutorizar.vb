Imports modEntities

''' <summary>
''' A supervisor authorizes an action: a user who holds the permission is picked and types his password
''' (column usuario.clave). OK leaves in Tag a log of the authorization whose Usuario is the supervisor.
''' </summary>
Public Class FrmAutorizar
    Inherits Form

    ''' <summary>
    ''' The permission the supervisor must hold; it filters the list of users and is written into
    ''' the log text on OK.
    ''' </summary>
    Private ReadOnly permiso As String
    ''' <summary>
    ''' The items are the usuario objects themselves, shown by ApeyNom, so btnAceptar_Click can cast
    ''' SelectedItem back to usuario.
    ''' </summary>
    Friend ReadOnly cbxUsuario As New ComboBox With {.Left = 110, .Top = 46, .Width = 220, .DropDownStyle = ComboBoxStyle.DropDownList, .DisplayMember = "ApeyNom"}
    Friend ReadOnly txtClave As New TextBox With {.Left = 110, .Top = 76, .Width = 220, .UseSystemPasswordChar = True}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Left = 174, .Top = 110, .Width = 75}
    ''' <summary>
    ''' With DialogResult Cancel, a click (or Escape through CancelButton) closes the dialog as
    ''' Cancel with no handler.
    ''' </summary>
    Friend ReadOnly btnCancelar As New Button With {.Text = "Cancelar", .Left = 255, .Top = 110, .Width = 75, .DialogResult = DialogResult.Cancel}

    Public Sub New(sesion As ClsVariablesSesion, permiso As String, detalle As String)
        Me.permiso = permiso
        Text = "Autorización"
        ClientSize = New Size(342, 144)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ' The detail goes on a second line of the header label only when one is given.
        Controls.AddRange({New Label With {.Text = "Se requiere autorización para: " & permiso & If(String.IsNullOrEmpty(detalle), "", vbCrLf & detalle), .Left = 8, .Top = 6, .Width = 326, .Height = 36},
                           New Label With {.Text = "Supervisor", .Left = 8, .Top = 49, .Width = 100}, cbxUsuario,
                           New Label With {.Text = "Contraseña", .Left = 8, .Top = 79, .Width = 100}, txtClave, btnAceptar, btnCancelar})
        ' Enter runs btnAceptar_Click, so the password check also guards the keyboard path.
        AcceptButton = btnAceptar
        CancelButton = btnCancelar
        ' Only active users who hold the permission themselves are offered; when there are none
        ' the list is empty and OK is always refused.
        cbxUsuario.DataSource = EntidadBase.FillList(Of usuario)("SELECT * FROM usuario WHERE activo = 1 ORDER BY apellido, nombre", sesion.getConn, sesion.getTrn) _
                                          .FindAll(Function(u) u.vTienePermiso(permiso))
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim u = TryCast(cbxUsuario.SelectedItem, usuario)
        ' A user with no stored clave is compared as an empty value, so the check never fails on
        ' Nothing.
        If u Is Nothing OrElse If(u.clave, "") <> txtClave.Text Then
            MessageBox.Show("Usuario o contraseña incorrectos.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Returning without a DialogResult keeps the dialog open for another try.
            Return
        End If
        ' The log is only built here, not saved; the caller reads it from Tag after OK, and tabla
        ' and tabla_id point at the supervisor's own usuario row.
        Tag = New log With {.usuario_id = u.id, .Usuario = u, .tabla = "usuario", .tabla_id = u.id, .log = "Autorizó: " & permiso}
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
