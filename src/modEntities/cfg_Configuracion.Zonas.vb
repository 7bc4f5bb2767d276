''' <summary>Parameters of the zone and map screens.</summary>
Partial Public Class cfg_Configuracion

    Public Shared ReadOnly Property Param_GOOGLE_API_KEY As String
        Get
            Return parametro.GetValor("GOOGLE API KEY", "", "Clave de la API de mapas de Google")
        End Get
    End Property

End Class
