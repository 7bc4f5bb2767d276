Imports MySql.Data.MySqlClient

''' <summary>A line of an online cart: a product or a work.</summary>
Public Class carrito_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property carrito_id As Integer
    Public Property producto_id As Integer
    Public Property trabajo_precio_id As Integer
    Public Property descripcion As String = ""
    Public Property precio As Decimal
    Public Property cantidad As Decimal

    Private _Producto As producto
    Public Property Producto As producto
        Get
            ' Uno is called only when Recargar returns True for the cached product and
            ' producto_id.
            If Recargar(_Producto, producto_id) Then _Producto = Uno(Of producto)(producto_id)
            Return _Producto
        End Get
        Set(value As producto)
            _Producto = value
        End Set
    End Property

    Private _TrabajoPrecio As trabajo_precio
    Public Property TrabajoPrecio As trabajo_precio
        Get
            ' Same rule as Producto, keyed on trabajo_precio_id.
            If Recargar(_TrabajoPrecio, trabajo_precio_id) Then _TrabajoPrecio = Uno(Of trabajo_precio)(trabajo_precio_id)
            Return _TrabajoPrecio
        End Get
        Set(value As trabajo_precio)
            _TrabajoPrecio = value
        End Set
    End Property

    Public ReadOnly Property v_ProdDesc As String
        Get
            ' The product wins over the work price: with producto_id 5 and trabajo_precio_id 2 the
            ' product's description is shown, and with both at 0 the stored descripcion is.
            If producto_id > 0 Then Return Producto.descripcion
            If trabajo_precio_id > 0 Then Return TrabajoPrecio.descripcion
            Return descripcion
        End Get
    End Property

    Public Shared Function FillListByCarritoIds(conn As MySqlConnection, ids As IEnumerable(Of Integer)) As List(Of carrito_linea)
        ' Filters carrito_id by the whole id list, so the lines of several carts come back
        ' together in one list, each carrying its carrito_id to tell them apart.
        Return FillListIn(Of carrito_linea)("carrito_id", ids, conn, Trn)
    End Function

End Class
