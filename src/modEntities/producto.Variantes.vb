''' <summary>The weight (kg) and volume of one unit, which the route planner adds up against the vehicle's capacity.</summary>
Partial Public Class producto
    Public Property peso As Decimal
    Public Property volumen As Decimal

    Public ReadOnly Property vPropiedadProductoPesoValor As Decimal
        Get
            Return peso
        End Get
    End Property
End Class
