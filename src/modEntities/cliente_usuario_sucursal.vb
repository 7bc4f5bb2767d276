Imports MySql.Data.MySqlClient

''' <summary>A user assigned to a client in a branch (sucursal_id 0: the whole company) with roles (VENDEDOR, ...).</summary>
Public Class cliente_usuario_sucursal
    Inherits EntidadBase

    Public Property id As Integer
    Public Property cliente_id As Integer
    Public Property usuario_id As Integer
    Public Property sucursal_id As Integer
    Public Property empresa_id As Integer
    Public Property roles As String = ""

    Private _Usuario As usuario
    Public Property Usuario As usuario
        Get
            ' Uno reloads the user only when Recargar returns True for the cached one and
            ' usuario_id.
            If Recargar(_Usuario, usuario_id) Then _Usuario = Uno(Of usuario)(usuario_id)
            Return _Usuario
        End Get
        Set(value As usuario)
            _Usuario = value
        End Set
    End Property

    Public Function vTienePermisoRol(rol As String) As Boolean
        ' Roles are upper-cased and trimmed item by item, while rol is only upper-cased: roles
        ' "vendedor, cobrador" with rol "Cobrador" gives True.
        Return roles.ToUpper.Split(","c).Select(Function(x) x.Trim).Contains(rol.ToUpper)
    End Function

    Public Sub setPermisoRol(rol As String)
        ' A role already present is not added twice; starting from roles "", adding "VENDEDOR"
        ' gives "VENDEDOR", then adding "COBRADOR" gives "VENDEDOR,COBRADOR".
        If Not vTienePermisoRol(rol) Then roles = If(roles = "", rol, roles & "," & rol)
    End Sub

End Class
