Partial Public Class cfg_Configuracion

    ''' <summary>The key of the map service (parameter GOOGLE_API_KEY); none is shipped.</summary>
    Public Shared ReadOnly Property Param_GOOGLE_API_KEY As String
        Get
            Return parametro.GetValor("GOOGLE_API_KEY", "", "Clave de la API de Google Maps")
        End Get
    End Property

End Class
