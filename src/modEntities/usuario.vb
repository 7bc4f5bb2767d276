Imports MySql.Data.MySqlClient

Public Class usuario
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String
    Public Property apellido As String
    Public Property login As String
    Public Property activo As Boolean = True
    Public Property superusuario As Boolean
    Public Property sucursal_id As Integer
    Public Property roles As String = ""

    Public ReadOnly Property ApeyNom As String
        Get
            Return (apellido & " " & nombre).Trim
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return ApeyNom
    End Function

    Private _permisos As List(Of String)

    ''' <summary>The user may do what the permission names (a superuser may do everything).</summary>
    Public Function vTienePermiso(permiso As Object) As Boolean
        If superusuario Then Return True
        If _permisos Is Nothing Then
            _permisos = LlenarTabla("SELECT permiso FROM usuario_permiso WHERE usuario_id = @p0", ClsVariablesSesion.Instancia.getConn, Nothing, id) _
                        .Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString.Trim.ToUpper).ToList
        End If
        Return _permisos.Contains(CStr(If(permiso, "")).Trim.ToUpper)
    End Function

    Public Shared Function FillById(id As Integer, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As usuario
        Return FillOne(Of usuario)("SELECT * FROM usuario WHERE id = @p0", conn, trn, id)
    End Function

End Class
