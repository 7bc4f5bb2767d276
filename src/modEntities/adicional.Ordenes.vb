''' <summary>What the session user may see.</summary>
Partial Public Class adicional

    ''' <summary>The user may see prices (permission VER PRECIOS).</summary>
    Public Shared ReadOnly Property PuedeVerPrecios As Boolean
        Get
            Return ClsVariablesSesion.Instancia.Usuario.vTienePermiso("VER PRECIOS")
        End Get
    End Property

End Class
