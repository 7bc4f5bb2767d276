Imports MySql.Data.MySqlClient

''' <summary>A user of the system; a user is an entity (same id).</summary>
Public Class usuario
    Inherits entidad

    Public Property nombre As String
    Public Property apellido As String
    Public Property login As String
    Public Property activo As Boolean = True
    Public Property superusuario As Boolean
    Public Property sucursal_id As Integer
    Public Property roles As String = ""

    ''' <summary>
    ''' The name is always rebuilt from apellido and nombre, and the setter discards any value
    ''' assigned. Trim drops the joining space when one part is empty; for example, apellido "" and
    ''' nombre "Ana" give "Ana".
    ''' </summary>
    Public Overrides Property ApeyNom As String
        Get
            Return (apellido & " " & nombre).Trim
        End Get
        Set(value As String)
        End Set
    End Property

    ''' <summary>The login name.</summary>
    Public ReadOnly Property usuario As String
        Get
            Return login
        End Get
    End Property

    ''' <summary>
    ''' A user is an entity with the same id, so its entity id is its own id.
    ''' </summary>
    Public ReadOnly Property entidad_id As Integer
        Get
            Return id
        End Get
    End Property

    Public ReadOnly Property AyN As String
        Get
            Return ApeyNom
        End Get
    End Property

    ''' <summary>The names of the user's roles, comma-joined.</summary>
    Public ReadOnly Property vRoles As String
        Get
            Return If(roles, "")
        End Get
    End Property

    Public ReadOnly Property lst_UsuarioRol As List(Of usuario_rol)
        Get
            ' Roles are split on commas, blanks are skipped, and names are trimmed and
            ' upper-cased. For example, "admin, ,Ventas" gives ADMIN and VENTAS. The rol objects
            ' are built here, not read from the database.
            Return vRoles.Split(","c).Where(Function(r) r.Trim <> "").Select(Function(r) New usuario_rol With {.usuario_id = id, .Rol = New rol With {.nombre = r.Trim.ToUpper}}).ToList
        End Get
    End Property

    Private _lst_Zona As List(Of zona)
    ''' <summary>The zones whose vendor is this user.</summary>
    Public Property lst_Zona As List(Of zona)
        Get
            ' Filled once from lstZonaTodas by the vendor column (usuario_id), which differs from
            ' lst_ZonaChoferes, the zones the user drives.
            If _lst_Zona Is Nothing Then _lst_Zona = ClsEnumerados.Instancia.lstZonaTodas.FindAll(Function(z) z.usuario_id = id)
            Return _lst_Zona
        End Get
        Set(value As List(Of zona))
            _lst_Zona = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return ApeyNom
    End Function

    ''' <summary>
    ''' Filled on the first permission check and kept for this object's life, so later changes in
    ''' usuario_permiso are seen only by a newly loaded user.
    ''' </summary>
    Private _permisos As List(Of String)

    ''' <summary>The user may do what the permission names (a superuser may do everything).</summary>
    Public Function vTienePermiso(permiso As Object) As Boolean
        ' A superuser returns before any query, so _permisos is never loaded for one.
        If superusuario Then Return True
        If _permisos Is Nothing Then
            _permisos = LlenarTabla("SELECT permiso FROM usuario_permiso WHERE usuario_id = @p0", ClsVariablesSesion.Instancia.getConn, Nothing, id) _
                        .Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString.Trim.ToUpper).ToList
        End If
        ' Both sides are trimmed and upper-cased, so " ventas " matches a stored "VENTAS".
        Return _permisos.Contains(CStr(If(permiso, "")).Trim.ToUpper)
    End Function

    Public Shared Function FillById(id As Integer, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As usuario
        ' Returns whatever FillOne gives when no user has this id.
        Return FillOne(Of usuario)("SELECT * FROM usuario WHERE id = @p0", conn, trn, id)
    End Function

End Class
