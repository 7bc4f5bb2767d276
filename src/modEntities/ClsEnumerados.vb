''' <summary>The enumerations of the system and the lookup lists it caches for the session.</summary>
Partial Public Class ClsEnumerados

    Private Shared _instancia As ClsEnumerados

    Public Shared Property Instancia As ClsEnumerados
        Get
            If _instancia Is Nothing Then _instancia = New ClsEnumerados
            Return _instancia
        End Get
        Set(value As ClsEnumerados)
            _instancia = value
        End Set
    End Property

    Public Enum Acceso
        Sistema = 0
        Empresa = 1
        Sucursal = 2
        Usuario = 3
        INTERNO = 4
    End Enum

End Class
