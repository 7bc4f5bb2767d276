''' <summary>The weight and volume an invoice's goods load on the vehicle.</summary>
Partial Public Class factura
    Public ReadOnly Property vTotalPropPeso As Decimal
        Get
            Return lst_FacturaLinea.Where(Function(l) l.EstadoFila <> "D").Sum(Function(l) l.Producto.peso * l.cantidad)
        End Get
    End Property
    Public ReadOnly Property vTotalPropVolumen As Decimal
        Get
            Return lst_FacturaLinea.Where(Function(l) l.EstadoFila <> "D").Sum(Function(l) l.Producto.volumen * l.cantidad)
        End Get
    End Property
End Class
