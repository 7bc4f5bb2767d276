Imports MySql.Data.MySqlClient

''' <summary>The quantity of a (non serialized) product in a deposit.</summary>
Public Class producto_cantidad
    Inherits EntidadBase

    Public Property id As Integer
    Public Property producto_id As Integer
    Public Property deposito_id As Integer
    Public Property cantidad As Decimal

    ''' <summary>The deposit of the work order the quantity comes from, if any.</summary>
    Public Property v_DepositoOT As Integer
    ''' <summary>The order product line the quantity is moved for.</summary>
    Public Property v_orden_linea_id As Integer

    Public Function Clone() As producto_cantidad
        Dim c = CType(MemberwiseClone(), producto_cantidad)
        c.id = 0
        Return c
    End Function

    Public Shared Function FillByProductoDeposito(productoId As Integer, depositoId As Integer, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As producto_cantidad
        Return FillOne(Of producto_cantidad)("SELECT * FROM producto_cantidad WHERE producto_id = @p0 AND deposito_id = @p1", conn, trn, productoId, depositoId)
    End Function

End Class
