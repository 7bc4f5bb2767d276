''' <summary>Whether the session's user holds a permission (without asking anybody else).</summary>
Public Class usuario_autorizado

    Public Shared Function EstaAutorizado(permiso As String, Optional sinUso As Integer = 0) As Boolean
        Return ClsVariablesSesion.Instancia.Usuario.vTienePermiso(permiso)
    End Function

    ''' <summary>As EstaAutorizado(permiso); descripcion tells what the permission allows.</summary>
    Public Shared Function EstaAutorizado(permiso As String, descripcion As String, Optional sinUso As Integer = 0) As Boolean
        Return EstaAutorizado(permiso, sinUso)
    End Function

End Class
