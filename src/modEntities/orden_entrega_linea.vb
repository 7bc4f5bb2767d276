Imports MySql.Data.MySqlClient

''' <summary>A line of a delivery order; its pickups (orden_entrega_retiro_linea) say what was delivered.</summary>
Public Class orden_entrega_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property orden_entrega_id As Integer
    ''' <summary>
    ''' The route-sheet queries reach the invoice line, its invoice and the client branch through
    ''' this id.
    ''' </summary>
    Public Property factura_linea_id As Integer
    Public Property producto_id As Integer
    Public Property cantidad As Decimal
    Public Property cod_bar As String = ""
    Public Property descripcion As String = ""
    Public Property deposito_id As Integer
    Public Property tipo_entrega As String = ""
    Public Property fecha_entrega As DateTime
    ''' <summary>
    ''' Date.MinValue means not annulled; see vEstaAnulada.
    ''' </summary>
    Public Property anulada As DateTime

    Private _Orden_entrega As orden_entrega
    Public Property Orden_entrega As orden_entrega
        Get
            ' The order is looked up by orden_entrega_id only when Recargar returns True;
            ' otherwise the cached object is returned.
            If Recargar(_Orden_entrega, orden_entrega_id) Then _Orden_entrega = Uno(Of orden_entrega)(orden_entrega_id)
            Return _Orden_entrega
        End Get
        Set(value As orden_entrega)
            _Orden_entrega = value
        End Set
    End Property

    Private _Factura_linea As factura_linea
    Public Property Factura_linea As factura_linea
        Get
            If Recargar(_Factura_linea, factura_linea_id) Then _Factura_linea = Uno(Of factura_linea)(factura_linea_id)
            Return _Factura_linea
        End Get
        Set(value As factura_linea)
            _Factura_linea = value
        End Set
    End Property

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

    Private _lstOrdenEntregaRetiroLinea As List(Of orden_entrega_retiro_linea)
    Public Property lstOrdenEntregaRetiroLinea As List(Of orden_entrega_retiro_linea)
        Get
            ' The pickups are read by this line's id once and cached; Clone clears this cache on
            ' the copy.
            If _lstOrdenEntregaRetiroLinea Is Nothing Then _lstOrdenEntregaRetiroLinea = Hijos(Of orden_entrega_retiro_linea)("orden_entrega_linea_id", id)
            Return _lstOrdenEntregaRetiroLinea
        End Get
        Set(value As List(Of orden_entrega_retiro_linea))
            _lstOrdenEntregaRetiroLinea = value
        End Set
    End Property

    Public ReadOnly Property vEstaAnulada As Boolean
        Get
            Return anulada > Date.MinValue
        End Get
    End Property

    ''' <summary>The quantity not yet picked up.</summary>
    Public ReadOnly Property v_CantidadPendienteEntrega As Decimal
        Get
            ' An annulled line has nothing pending, whatever its pickups.
            If vEstaAnulada Then Return 0
            ' Quantity minus the sum of every pickup; e.g. cantidad 10 with pickups of 3 and 4
            ' gives 3. An empty pickup list sums to 0, so the whole quantity is pending.
            Return cantidad - lstOrdenEntregaRetiroLinea.Sum(Function(x) x.cantidad)
        End Get
    End Property

    Public Function Clone() As orden_entrega_linea
        Dim c = CType(MemberwiseClone(), orden_entrega_linea)
        ' MemberwiseClone copies the reference to the cached pickup list; clearing it makes the
        ' clone read pickups by its own id instead of sharing the original's list.
        c._lstOrdenEntregaRetiroLinea = Nothing
        Return c
    End Function

    Public Shared Function FillListByFacturaLineaIds(ids As IEnumerable(Of Integer), conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of orden_entrega_linea)
        ' The trn argument is passed on as given, with no fallback to the session Trn as
        ' FillListByOrden_entrega_linea has.
        Return FillListIn(Of orden_entrega_linea)("factura_linea_id", ids, conn, trn)
    End Function

End Class
