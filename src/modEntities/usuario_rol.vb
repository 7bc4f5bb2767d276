''' <summary>A role a user holds (read from usuario.roles).</summary>
Public Class usuario_rol
    Public Property usuario_id As Integer
    Public Property Rol As New rol
End Class

''' <summary>A role of the system, by name ("CHOFER", "VENDEDOR", ...).</summary>
Public Class rol
    Public Property nombre As String = ""
End Class
