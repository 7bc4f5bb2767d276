Imports modEntities
Imports modEstilos

''' <summary>
''' The permission checks. A user may do what a row of usuario_permiso grants (a superuser may do everything);
''' a permission that is checked and not in the catalogue (table permiso) is added to it with its description.
''' </summary>
Public Class ClsPermisos

    Public Shared Function EstaAutorizadoPara(usuario As usuario, permiso As String, Optional avisar As Boolean = False, Optional grupo As String = "", Optional descripcion As String = "") As Boolean
        Dim conn = ClsVariablesSesion.Instancia.getConn
        If CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM permiso WHERE nombre = @p0", conn, ClsVariablesSesion.Instancia.getTrn, permiso)) = 0 Then
            EntidadBase.Ejecutar("INSERT INTO permiso (nombre, descripcion, grupo) VALUES (@p0, @p1, @p2)", conn, ClsVariablesSesion.Instancia.getTrn, permiso, descripcion, grupo)
        End If
        If usuario IsNot Nothing AndAlso usuario.vTienePermiso(permiso) Then Return True
        If avisar Then MessageBox.Show("No tiene permiso para: " & permiso, "Permisos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return False
    End Function

    ''' <summary>The session's user may open the form (the permission is named as the form).</summary>
    Public Shared Function getPermisoForm(frm As Form) As Boolean
        Return EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, frm.Name, False, "FORMULARIO", "Abrir " & frm.Text)
    End Function

    ''' <summary>
    ''' Prepares a form to be shown: applies the style and checks the permission to open it. A form the user
    ''' may not open is told so and closes as soon as it is shown.
    ''' </summary>
    Public Shared Function loadForm(frm As Form, Optional esDialogo As Boolean = False) As Form
        ClsEstilo.AplicarEstilo(frm, esDialogo, ClsVariablesSesion.Instancia)
        If Not getPermisoForm(frm) Then
            MessageBox.Show("No tiene permiso para abrir " & frm.Text & ".", "Permisos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            AddHandler frm.Load, Sub() frm.BeginInvoke(New MethodInvoker(AddressOf frm.Close))
        End If
        Return frm
    End Function

    ''' <summary>Like loadForm, as a child of the open MDI window when there is one.</summary>
    Public Shared Function loadMForm(frm As Form) As Form
        Dim mdi = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.IsMdiContainer)
        If mdi IsNot Nothing Then frm.MdiParent = mdi
        Return loadForm(frm, False)
    End Function

End Class
