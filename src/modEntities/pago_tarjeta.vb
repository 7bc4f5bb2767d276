Imports MySql.Data.MySqlClient

''' <summary>The card details of a payment.</summary>
Public Class pago_tarjeta
    Inherits EntidadBase

    Public Property id As Integer
    Public Property pago_id As Integer
    ''' <summary>
    ''' Starts at 1.
    ''' </summary>
    Public Property cuotas As Integer = 1
    Public Property fecha As Date
    Public Property FechadeCobro As Date
    Public Property cupon As String = ""
    Public Property lote As String = ""

    Public Property tarjeta_cobro_id As Integer

    Private _Tarjeta_Cobro As tarjeta_cobro
    Public Property Tarjeta_Cobro As tarjeta_cobro
        Get
            ' Reads the card through Uno only when Recargar asks for it; the setter does not
            ' change tarjeta_cobro_id.
            If Recargar(_Tarjeta_Cobro, tarjeta_cobro_id) Then _Tarjeta_Cobro = Uno(Of tarjeta_cobro)(tarjeta_cobro_id)
            Return _Tarjeta_Cobro
        End Get
        Set(value As tarjeta_cobro)
            _Tarjeta_Cobro = value
        End Set
    End Property

    Public ReadOnly Property v_cuponLote As String
        Get
            ' Coupon "123" and lot "4" give "123/4"; with both empty the result is "/".
            Return cupon & "/" & lote
        End Get
    End Property

End Class
