Partial Public Class recibo_linea
    ''' <summary>The payments of the line's receipt.</summary>
    Public ReadOnly Property vDetalleFormasDePago As String
        Get
            Return If(recibo_id > 0 OrElse _Recibo IsNot Nothing, Recibo.vDetallePagos, "")
        End Get
    End Property
End Class
