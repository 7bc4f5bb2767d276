''' <summary>Members of orden_entrega_linea that the route sheet built from pending orders reads.</summary>
Partial Public Class orden_entrega_linea

    ''' <summary>The quantity put on the sheet being built.</summary>
    Public Property CantidadSeleccionada As Decimal

    Public ReadOnly Property v_CantidadPendienteEntregaMenosCantidadSeleccionada As Decimal
        Get
            Return v_CantidadPendienteEntrega - CantidadSeleccionada
        End Get
    End Property

    ''' <summary>Always a new row (a clone keeps the id of its line).</summary>
    Public Overrides Function Insert(conn As MySql.Data.MySqlClient.MySqlConnection, trn As MySql.Data.MySqlClient.MySqlTransaction) As Integer
        id = 0
        Return MyBase.Insert(conn, trn)
    End Function

End Class
