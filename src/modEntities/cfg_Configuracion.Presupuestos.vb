''' <summary>Parameters of the quotes.</summary>
Partial Public Class cfg_Configuracion

    ''' <summary>The system works with vehicles (quotes copied to a new one keep that mode).</summary>
    Public Shared ReadOnly Property Param_USA_VEHICULO As Boolean
        Get
            Return parametro.GetValor("USA VEHICULO", "SI", "SI: los presupuestos y órdenes son de vehículos.") = "SI"
        End Get
    End Property

    ''' <summary>Quotes carry an expiry date, shown in the quotes list.</summary>
    Public Shared ReadOnly Property Param_USA_VENCIMIENTO_EN_PRESUPUESTO As Boolean
        Get
            Return parametro.GetValor("USA VENCIMIENTO EN PRESUPUESTO", "NO", "SI: se muestra el vencimiento de los presupuestos.") = "SI"
        End Get
    End Property

End Class
