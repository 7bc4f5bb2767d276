Imports MySql.Data.MySqlClient

''' <summary>The card details of a payment.</summary>
Public Class pago_tarjeta
    Inherits EntidadBase

    Public Property id As Integer
    Public Property pago_id As Integer
    Public Property cuotas As Integer = 1
    Public Property fecha As Date
    Public Property FechadeCobro As Date
    Public Property cupon As String = ""
    Public Property lote As String = ""

    Public ReadOnly Property v_cuponLote As String
        Get
            Return cupon & "/" & lote
        End Get
    End Property

End Class
