''' <summary>The payments of a receipt, as the settlement grids show them.</summary>
Partial Public Class recibo
    Public ReadOnly Property vDetallePagos As String
        Get
            Return String.Join(" | ", lst_Pago.Where(Function(p) p.EstadoFila <> "D").Select(Function(p) p.Forma_pago.nombre & " " & p.importe.ToString("N2")))
        End Get
    End Property
End Class
