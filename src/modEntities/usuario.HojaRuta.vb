''' <summary>Members of usuario that the route-sheet screens use.</summary>
Partial Public Class usuario

    Private _Entidad As entidad
    ''' <summary>The user's entity (same id).</summary>
    Public Property Entidad As entidad
        Get
            If _Entidad Is Nothing Then _Entidad = Uno(Of entidad)(id)
            Return _Entidad
        End Get
        Set(value As entidad)
            _Entidad = value
        End Set
    End Property

End Class
