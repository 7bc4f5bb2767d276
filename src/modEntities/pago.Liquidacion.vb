Partial Public Class pago
    ''' <summary>The cheque of a cheque payment (that of its movement).</summary>
    Public ReadOnly Property Cheque As cheque
        Get
            ' Goes through ChequeMovimiento, which for an unsaved payment or one without a
            ' movement is a new blank movement.
            Return ChequeMovimiento.Cheque
        End Get
    End Property
    Public ReadOnly Property NombreFormaPago As String
        Get
            ' Reading this loads the payment method through Forma_pago.
            Return Forma_pago.nombre
        End Get
    End Property
    ''' <summary>The amount in pesos (the payments here are in the local currency).</summary>
    Public ReadOnly Property ImportePesos As Decimal
        Get
            Return importe
        End Get
    End Property

    ''' <summary>
    ''' Both start as Nothing and are filled on first read by their getters.
    ''' </summary>
    Private _PagoVale As pago_vale, _PagoDigital As pago_digital
    Public Property PagoVale As pago_vale
        Get
            ' An unsaved payment (id 0) skips the query. Otherwise only the first pago_vale child
            ' is taken, or a blank one if there is none. The result is cached until set to
            ' Nothing.
            If _PagoVale Is Nothing Then _PagoVale = If(If(id = 0, Nothing, Hijos(Of pago_vale)("pago_id", id).FirstOrDefault), New pago_vale)
            Return _PagoVale
        End Get
        Set(value As pago_vale)
            _PagoVale = value
        End Set
    End Property
    Public Property PagoDigital As pago_digital
        Get
            ' Same lookup as PagoVale, for the digital wallet details.
            If _PagoDigital Is Nothing Then _PagoDigital = If(If(id = 0, Nothing, Hijos(Of pago_digital)("pago_id", id).FirstOrDefault), New pago_digital)
            Return _PagoDigital
        End Get
        Set(value As pago_digital)
            _PagoDigital = value
        End Set
    End Property
End Class
