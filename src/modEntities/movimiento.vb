Imports MySql.Data.MySqlClient

''' <summary>A stock movement: of a serialized unit (producto_stk_id) or a quantity of a product (producto_id, cantidad).</summary>
Public Class movimiento
    Inherits EntidadBase

    Public Property id As Integer
    Public Property fechahora As DateTime
    Public Property movimiento_estado_id As Integer
    Public Property producto_stk_id As Integer
    Public Property producto_id As Integer
    ''' <summary>
    ''' Used with producto_id for quantity movements; a serialized unit is identified by
    ''' producto_stk_id instead.
    ''' </summary>
    Public Property cantidad As Decimal
    Public Property deposito_id As Integer
    Public Property usuario_id As Integer
    Public Property factura_id As Integer
    Public Property orden_linea_id As Integer
    Public Property propio As Boolean

    Private _Deposito As deposito
    Public Property Deposito As deposito
        Get
            ' Reloaded by deposito_id whenever Recargar returns True for the cached warehouse; the
            ' setter does not change deposito_id.
            If Recargar(_Deposito, deposito_id) Then _Deposito = Uno(Of deposito)(deposito_id)
            Return _Deposito
        End Get
        Set(value As deposito)
            _Deposito = value
        End Set
    End Property

    Private _Movimiento_estado As movimiento_estado
    Public Property Movimiento_estado As movimiento_estado
        Get
            ' Same reload rule, keyed on movimiento_estado_id.
            If Recargar(_Movimiento_estado, movimiento_estado_id) Then _Movimiento_estado = Uno(Of movimiento_estado)(movimiento_estado_id)
            Return _Movimiento_estado
        End Get
        Set(value As movimiento_estado)
            _Movimiento_estado = value
        End Set
    End Property

    Private _Orden_linea As orden_linea
    Public Property Orden_linea As orden_linea
        Get
            ' Same reload rule, keyed on orden_linea_id.
            If Recargar(_Orden_linea, orden_linea_id) Then _Orden_linea = Uno(Of orden_linea)(orden_linea_id)
            Return _Orden_linea
        End Get
        Set(value As orden_linea)
            _Orden_linea = value
        End Set
    End Property

    ''' <summary>Moves the movement one second later, so it sorts after the ones written at the same time.</summary>
    Public Sub IncrementarSegundos(conn As MySqlConnection, trn As MySqlTransaction)
        ' The object changes first and the stored row after, so both agree; for example a movement
        ' at hh:mm:05 becomes hh:mm:06.
        fechahora = fechahora.AddSeconds(1)
        ' The update matches on id, so the movement must already be stored; it writes only
        ' fechahora, and any other unsaved change stays unsaved.
        Ejecutar("UPDATE movimiento SET fechahora = @p0 WHERE id = @p1", conn, trn, fechahora, id)
    End Sub

End Class
