Imports MySql.Data.MySqlClient

''' <summary>A staff member (driver, ...): its id is its entity's id.</summary>
Public Class personal
    Inherits EntidadBase

    Public Property id As Integer
    Public Property personal_categoria_id As Integer
    Public Property legajo As String = ""
    Public Property activo As Boolean = True

    Private _Entidad As entidad
    Public Property Entidad As entidad
        Get
            ' The staff member's id is also its entity's id, so the entity is loaded by that id.
            ' It is cached after the first read and is not reloaded if id later changes.
            If _Entidad Is Nothing Then _Entidad = Uno(Of entidad)(id)
            Return _Entidad
        End Get
        Set(value As entidad)
            _Entidad = value
        End Set
    End Property

    Public ReadOnly Property ApeyNom As String
        Get
            ' The first read goes through Entidad, so it can run a database query.
            Return Entidad.ApeyNom
        End Get
    End Property
    Public ReadOnly Property ApellidoYNombre As String
        Get
            Return ApeyNom
        End Get
    End Property

    Public Shared Function FillListByPersonal_categoria(categoriaId As Integer, conn As MySqlConnection) As List(Of personal)
        ' The query uses the session's current transaction, so rows written earlier in that
        ' transaction are visible.
        Return FillList(Of personal)("SELECT * FROM personal WHERE personal_categoria_id = @p0", conn, ClsVariablesSesion.Instancia.getTrn, categoriaId)
    End Function

End Class
