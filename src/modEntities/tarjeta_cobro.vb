''' <summary>The collection plan of a card (the card it belongs to).</summary>
Public Class tarjeta_cobro
    Inherits EntidadBase

    Public Property id As Integer
    Public Property tarjeta_id As Integer

    Private _Tarjeta As tarjeta
    Public Property Tarjeta As tarjeta
        Get
            If Recargar(_Tarjeta, tarjeta_id) Then _Tarjeta = Uno(Of tarjeta)(tarjeta_id)
            Return _Tarjeta
        End Get
        Set(value As tarjeta)
            _Tarjeta = value
        End Set
    End Property

End Class
