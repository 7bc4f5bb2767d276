Partial Public Class pago
    ''' <summary>The cheque of a cheque payment (that of its movement).</summary>
    Public ReadOnly Property Cheque As cheque
        Get
            Return ChequeMovimiento.Cheque
        End Get
    End Property
    Public ReadOnly Property NombreFormaPago As String
        Get
            Return Forma_pago.nombre
        End Get
    End Property
    ''' <summary>The amount in pesos (the payments here are in the local currency).</summary>
    Public ReadOnly Property ImportePesos As Decimal
        Get
            Return importe
        End Get
    End Property
End Class
