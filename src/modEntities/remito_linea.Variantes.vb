''' <summary>The bar code of the line's product (the route planner's detail).</summary>
Partial Public Class remito_linea
    Public ReadOnly Property cod_bar As String
        Get
            Return Producto.cod_bar
        End Get
    End Property
End Class
