Imports modEntities

''' <summary>What there is of a product to take: a stock unit (ProductoStk), or a quantity of a product in a deposit (ProductoCantidad), with the amount chosen.</summary>
Public Class npProductoExistencia

    Public Property ProductoStk As producto_stk
    Public Property ProductoCantidad As New producto_cantidad
    Public Property cantidad As Decimal

    Public Sub New()
    End Sub

    Public Sub New(ps As producto_stk, cant As Decimal)
        ProductoStk = ps
        cantidad = cant
    End Sub

    Public Sub New(pc As producto_cantidad)
        ProductoCantidad = pc
        cantidad = pc.cantidad
    End Sub

    Public ReadOnly Property producto_stk_id As Integer
        Get
            Return If(ProductoStk Is Nothing, 0, ProductoStk.id)
        End Get
    End Property

    Public ReadOnly Property Producto As producto
        Get
            If ProductoStk IsNot Nothing AndAlso ProductoStk.id > 0 Then Return ProductoStk.Producto
            Return EntidadBase.PorId(Of producto)(ProductoCantidad.producto_id)
        End Get
    End Property

    ''' <summary>What the order already holds (its stock units), so they are not offered again.</summary>
    Public Shared Function GetBlackList(ord As orden) As List(Of npProductoExistencia)
        Return ord.lst_OrdenProducto_stk.Where(Function(x) x.EstadoFila <> "D" AndAlso x.producto_stk_id > 0).Select(Function(x) New npProductoExistencia(x.Producto_stk, 1)).ToList
    End Function

End Class
