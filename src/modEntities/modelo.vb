''' <summary>A model of a brand; tipo tells trucks and motorcycles ("CAMION", "MOTO") from cars.</summary>
Public Class modelo
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property marca_id As Integer
    Public Property tipo As String = ""
    Public Property activo As Boolean = True

    Private _Marca As marca
    Public Property Marca As marca
        Get
            ' Reloaded whenever marca_id differs from the cached brand's id; the setter leaves
            ' marca_id unchanged, so a brand with another id is replaced on the next read.
            If _Marca Is Nothing OrElse _Marca.id <> marca_id Then _Marca = PorId(Of marca)(marca_id)
            Return _Marca
        End Get
        Set(value As marca)
            _Marca = value
        End Set
    End Property

    ''' <summary>The model's photo, or Nothing.</summary>
    Public ReadOnly Property Foto As foto
        Get
            ' An unsaved model skips the query.
            If id = 0 Then Return Nothing
            Dim s = ClsVariablesSesion.Instancia
            ' When several photos exist, the newest one (highest id) is returned, and it is
            ' queried again on every read.
            Return FillOne(Of foto)("SELECT * FROM foto WHERE modelo_id = @p0 ORDER BY id DESC", s.getConn, s.getTrn, id)
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return nombre
    End Function

End Class
