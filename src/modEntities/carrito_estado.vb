Imports MySql.Data.MySqlClient

''' <summary>A state of a cart; its latest row is its current state.</summary>
Public Class carrito_estado
    Inherits EntidadBase

    Public Property id As Integer
    Public Property carrito_id As Integer
    Public Property fechahora As DateTime
    Public Property estado_datos As String = ""
    Public Property carrito_estado_tipo_id As Integer
    Public Property ml_pago_id As String = ""

    Private _Carrito As carrito
    Public Property Carrito As carrito
        Get
            If Recargar(_Carrito, carrito_id) Then _Carrito = Uno(Of carrito)(carrito_id)
            Return _Carrito
        End Get
        Set(value As carrito)
            _Carrito = value
        End Set
    End Property

    ''' <summary>States are a history: each insert writes a new row, also when the object was read from one.</summary>
    Public Overrides Function Insert(conn As MySqlConnection, trn As MySqlTransaction) As Integer
        id = 0
        Return MyBase.Insert(conn, trn)
    End Function

    ''' <summary>The current states of the carts whose current state is paid.</summary>
    Public Shared Function FillListByEstadoPagado(conn As MySqlConnection) As List(Of carrito_estado)
        Return FillList(Of carrito_estado)("SELECT ce.* FROM carrito_estado ce JOIN carrito_estado_tipo t ON t.id = ce.carrito_estado_tipo_id " &
                                           "WHERE t.efecto = @p0 AND ce.id = (SELECT MAX(x.id) FROM carrito_estado x WHERE x.carrito_id = ce.carrito_id) ORDER BY ce.id",
                                           conn, Trn, "PAGADO")
    End Function

End Class
