Imports MySql.Data.MySqlClient

''' <summary>A payment of a document (factura_id) or receipt (recibo_id) with one payment method.</summary>
Public Class pago
    Inherits EntidadBase

    Public Property id As Integer
    Public Property factura_id As Integer
    Public Property recibo_id As Integer
    Public Property proceso_id As Integer
    Public Property forma_pago_id As Integer
    Public Property importe As Decimal
    Public Property recargo As Decimal
    Public Property fecha As Date = Date.Today

    Private _Forma_pago As forma_pago
    Public Property Forma_pago As forma_pago
        Get
            ' The setter does not change forma_pago_id; keep the two in step when assigning.
            If Recargar(_Forma_pago, forma_pago_id) Then _Forma_pago = Uno(Of forma_pago)(forma_pago_id)
            Return _Forma_pago
        End Get
        Set(value As forma_pago)
            _Forma_pago = value
        End Set
    End Property

    Private _Factura As factura
    Public Property Factura As factura
        Get
            ' The setter does not change factura_id; keep the two in step when assigning.
            If Recargar(_Factura, factura_id) Then _Factura = Uno(Of factura)(factura_id)
            Return _Factura
        End Get
        Set(value As factura)
            _Factura = value
        End Set
    End Property

    Private _PagoCtaCte As pago_cta_cte
    ''' <summary>Set to Nothing to read it again.</summary>
    Public Property PagoCtaCte As pago_cta_cte
        Get
            ' An unsaved payment (id 0) skips the query. Otherwise only the first child row is
            ' taken, or a blank one when none exists, so callers never get Nothing.
            If _PagoCtaCte Is Nothing Then _PagoCtaCte = If(If(id = 0, Nothing, Hijos(Of pago_cta_cte)("pago_id", id).FirstOrDefault), New pago_cta_cte)
            Return _PagoCtaCte
        End Get
        Set(value As pago_cta_cte)
            _PagoCtaCte = value
        End Set
    End Property

    Private _PagoTarjeta As pago_tarjeta
    ''' <summary>Set to Nothing to read it again.</summary>
    Public Property PagoTarjeta As pago_tarjeta
        Get
            ' Same lookup as PagoCtaCte, for the card details.
            If _PagoTarjeta Is Nothing Then _PagoTarjeta = If(If(id = 0, Nothing, Hijos(Of pago_tarjeta)("pago_id", id).FirstOrDefault), New pago_tarjeta)
            Return _PagoTarjeta
        End Get
        Set(value As pago_tarjeta)
            _PagoTarjeta = value
        End Set
    End Property

    Private _PagoCuenta As pago_cuenta
    ''' <summary>Set to Nothing to read it again.</summary>
    Public Property PagoCuenta As pago_cuenta
        Get
            ' Same lookup as PagoCtaCte, for the bank-account details.
            If _PagoCuenta Is Nothing Then _PagoCuenta = If(If(id = 0, Nothing, Hijos(Of pago_cuenta)("pago_id", id).FirstOrDefault), New pago_cuenta)
            Return _PagoCuenta
        End Get
        Set(value As pago_cuenta)
            _PagoCuenta = value
        End Set
    End Property

    Private _ChequeMovimiento As cheque_movimiento
    ''' <summary>Set to Nothing to read it again.</summary>
    Public Property ChequeMovimiento As cheque_movimiento
        Get
            ' Same lookup as PagoCtaCte, for the cheque movement.
            If _ChequeMovimiento Is Nothing Then _ChequeMovimiento = If(If(id = 0, Nothing, Hijos(Of cheque_movimiento)("pago_id", id).FirstOrDefault), New cheque_movimiento)
            Return _ChequeMovimiento
        End Get
        Set(value As cheque_movimiento)
            _ChequeMovimiento = value
        End Set
    End Property

    Private _PagoRetencion As pago_retencion
    ''' <summary>Set to Nothing to read it again.</summary>
    Public Property PagoRetencion As pago_retencion
        Get
            ' Same lookup as PagoCtaCte, for the withholding.
            If _PagoRetencion Is Nothing Then _PagoRetencion = If(If(id = 0, Nothing, Hijos(Of pago_retencion)("pago_id", id).FirstOrDefault), New pago_retencion)
            Return _PagoRetencion
        End Get
        Set(value As pago_retencion)
            _PagoRetencion = value
        End Set
    End Property

    ''' <summary>The amount of each account installment (rounded to cents; the first one takes the remainder).</summary>
    Public ReadOnly Property v_importe_cuota As Decimal
        Get
            ' Math.Max treats 0 or negative cuotas as 1. Importe 100 in 3 installments gives
            ' 33.333…, rounded with Math.Round's default to-even rule to 33.33.
            Return Math.Round(importe / Math.Max(1, PagoCtaCte.cuotas), 2)
        End Get
    End Property

    Public Function PrimerCuota() As Decimal
        ' The first installment absorbs the rounding so the installments add up to importe: 100 −
        ' 33.33 × 2 = 33.34.
        Return importe - v_importe_cuota * (Math.Max(1, PagoCtaCte.cuotas) - 1)
    End Function

    ''' <summary>A new payment (id 0) with the same values and copies of its details.</summary>
    Public Function Clone() As pago
        Dim c = CType(MemberwiseClone(), pago)
        ' id 0 and EstadoFila "I" make the copy a row of its own rather than the original's.
        c.id = 0
        c.EstadoFila = "I"
        ' Only details already loaded are copied. Ones not yet read stay Nothing, and since the
        ' copy's id is 0 their getters then give blank details, not the original's. _PagoVale and
        ' _PagoDigital are not listed, so the copy holds the same objects.
        If _PagoCtaCte IsNot Nothing Then c._PagoCtaCte = Copia(_PagoCtaCte)
        If _PagoTarjeta IsNot Nothing Then c._PagoTarjeta = Copia(_PagoTarjeta)
        If _PagoCuenta IsNot Nothing Then c._PagoCuenta = Copia(_PagoCuenta)
        If _ChequeMovimiento IsNot Nothing Then c._ChequeMovimiento = Copia(_ChequeMovimiento)
        If _PagoRetencion IsNot Nothing Then c._PagoRetencion = Copia(_PagoRetencion)
        Return c
    End Function

End Class
