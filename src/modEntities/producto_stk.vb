Imports MySql.Data.MySqlClient

''' <summary>A serialized unit of a product; its movements say where it is.</summary>
Public Class producto_stk
    Inherits EntidadBase

    Public Property id As Integer
    Public Property producto_id As Integer
    Public Property nro_serie As String = ""
    Public Property vendido As Boolean
    Public Property precio As Decimal
    Public Property costo As Decimal

    Private _Producto As producto
    Public Property Producto As producto
        Get
            If Recargar(_Producto, producto_id) Then _Producto = Uno(Of producto)(producto_id)
            Return _Producto
        End Get
        Set(value As producto)
            _Producto = value
        End Set
    End Property

    Public ReadOnly Property Rubro As rubro
        Get
            Return Producto.Rubro
        End Get
    End Property

    Public ReadOnly Property vCostoBruto As Decimal
        Get
            Return costo
        End Get
    End Property

    Public ReadOnly Property vCodDesc As String
        Get
            Return (Producto.cod_bar & " " & Producto.descripcion & " " & nro_serie).Trim
        End Get
    End Property

    Private _lst_Movimiento As List(Of movimiento)
    Public Property lst_Movimiento As List(Of movimiento)
        Get
            If _lst_Movimiento Is Nothing Then _lst_Movimiento = Hijos(Of movimiento)("producto_stk_id", id)
            Return _lst_Movimiento
        End Get
        Set(value As List(Of movimiento))
            _lst_Movimiento = value
        End Set
    End Property

    ''' <summary>The latest movement of the unit (an empty one when it has none).</summary>
    Public ReadOnly Property vUltimoMovimiento As movimiento
        Get
            Dim m = FillOne(Of movimiento)("SELECT * FROM movimiento WHERE producto_stk_id = @p0 ORDER BY fechahora DESC, id DESC LIMIT 1", Conn, Trn, id)
            Return If(m, New movimiento)
        End Get
    End Property

    ''' <summary>The unit is in stock: not sold and its latest movement is an ingress.</summary>
    ''' <summary>The amount of the unit a screen is taking (1).</summary>
    Public Property cantidad As Decimal = 1

    Public ReadOnly Property es_producto_stk As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>The deposit the unit was last moved into.</summary>
    Public ReadOnly Property v_deposito_id As Integer
        Get
            Return vUltimoMovimiento.deposito_id
        End Get
    End Property

    ''' <summary>The unit is in stock in the deposit (a deposito or its id; in any deposit when 0).</summary>
    Public Function get_isStock(dep As Object) As Boolean
        Dim depId = If(TypeOf dep Is deposito, CType(dep, deposito).id, CInt(If(dep, 0)))
        Return isStock() AndAlso (depId = 0 OrElse v_deposito_id = depId)
    End Function

    ''' <summary>A unit of the product in stock in the deposit, other than the ones listed.</summary>
    Public Shared Function BuscarProductoEnStockDeposito(producto_id As Integer, deposito_id As Integer, excluir As List(Of Integer)) As producto_stk
        Return FillList(Of producto_stk)("SELECT * FROM producto_stk WHERE producto_id = @p0 AND vendido = 0 ORDER BY id", Conn, Trn, producto_id) _
               .FirstOrDefault(Function(x) (excluir Is Nothing OrElse Not excluir.Contains(x.id)) AndAlso x.get_isStock(deposito_id))
    End Function

    Public Shared Widening Operator CType(p As producto_stk) As producto
        Return p.Producto
    End Operator

    Public Function isStock() As Boolean
        Return Not vendido AndAlso vUltimoMovimiento.Movimiento_estado.tipo = "INGRESO"
    End Function

    ''' <summary>The unit is in stock in a deposit of the branch.</summary>
    Public Function isStock(sucursalId As Integer) As Boolean
        Return isStock() AndAlso vUltimoMovimiento.Deposito.sucursal_id = sucursalId
    End Function

End Class
