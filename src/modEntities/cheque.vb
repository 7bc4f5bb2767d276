Imports MySql.Data.MySqlClient

''' <summary>A cheque.</summary>
Public Class cheque
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nro_cheque As String = ""
    Public Property banco As String = ""
    Public Property fecha_emision As Date
    Public Property vencimiento As Date
    ''' <summary>
    ''' Amount of the cheque itself; its cheque_movimiento rows point back to it through cheque_id.
    ''' </summary>
    Public Property importe As Decimal

    Private _lstChequeMovimiento As List(Of cheque_movimiento)
    Public Property lstChequeMovimiento As List(Of cheque_movimiento)
        Get
            ' Movements are read by cheque_id on first use and kept; assigning Nothing makes the
            ' next read query them again.
            If _lstChequeMovimiento Is Nothing Then _lstChequeMovimiento = Hijos(Of cheque_movimiento)("cheque_id", id)
            Return _lstChequeMovimiento
        End Get
        Set(value As List(Of cheque_movimiento))
            _lstChequeMovimiento = value
        End Set
    End Property

End Class
