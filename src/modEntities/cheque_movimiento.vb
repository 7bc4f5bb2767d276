Imports MySql.Data.MySqlClient

''' <summary>A movement of a cheque (received in a payment, deposited, ...).</summary>
Public Class cheque_movimiento
    Inherits EntidadBase

    Public Property id As Integer
    Public Property cheque_id As Integer
    Public Property movimiento_estado_id As Integer
    Public Property sucursal_id As Integer
    ''' <summary>
    ''' pago_id and libro_diario_id tie the movement to a payment and to a journal entry; only the
    ''' journal entry has a loader in this class.
    ''' </summary>
    Public Property pago_id As Integer
    Public Property libro_diario_id As Integer

    Private _Cheque As cheque
    Public Property Cheque As cheque
        Get
            ' Uno reloads the cheque only when Recargar returns True for the cached one and
            ' cheque_id.
            If Recargar(_Cheque, cheque_id) Then _Cheque = Uno(Of cheque)(cheque_id)
            Return _Cheque
        End Get
        Set(value As cheque)
            _Cheque = value
        End Set
    End Property

    Private _LibroDiario As libro_diario
    Public Property LibroDiario As libro_diario
        Get
            ' Same reload rule, keyed on libro_diario_id.
            If Recargar(_LibroDiario, libro_diario_id) Then _LibroDiario = Uno(Of libro_diario)(libro_diario_id)
            Return _LibroDiario
        End Get
        Set(value As libro_diario)
            _LibroDiario = value
        End Set
    End Property

End Class
