Imports MySql.Data.MySqlClient

''' <summary>A product line of a work order: a stock unit (producto_stk), a quantity product (producto_cantidad) or a plain product.</summary>
Public Class orden_producto_stk
    Inherits EntidadBase

    Public Property id As Integer
    Public Property orden_id As Integer
    Public Property producto_id As Integer
    Public Property producto_stk_id As Integer
    Public Property deposito_id As Integer
    Public Property presupuesto_linea_id As Integer
    Public Property promocion_linea_id As Integer
    ''' <summary>
    ''' A new line counts one unit unless told otherwise.
    ''' </summary>
    Public Property cantidad As Decimal = 1
    Public Property bonificacion As Decimal
    Public Property precio_pactado As Decimal
    Public Property descripcion As String = ""
    ''' <summary>
    ''' 1/1/1900 marks a line that is not voided; vAnulado is true only for a later date.
    ''' </summary>
    Public Property anulado As DateTime = #1/1/1900#
    Public Property adicionales As String = ""

    ''' <summary>Set when voiding a non-stock product must give its quantity back to the deposit.</summary>
    Public Property vDeshacerMovPC As Boolean

    Private _Producto As producto
    Public Property Producto As producto
        Get
            ' The cached product is read again whenever its id differs from producto_id, so
            ' changing producto_id alone is enough to switch product on the next read.
            If _Producto Is Nothing OrElse _Producto.id <> producto_id Then _Producto = PorId(Of producto)(producto_id)
            Return _Producto
        End Get
        Set(value As producto)
            _Producto = value
            ' Setting Nothing leaves producto_id as it was, so the next read loads that product
            ' again.
            If value IsNot Nothing Then producto_id = value.id
        End Set
    End Property

    Private _Producto_stk As producto_stk
    Public Property Producto_stk As producto_stk
        Get
            If _Producto_stk Is Nothing OrElse _Producto_stk.id <> producto_stk_id Then _Producto_stk = PorId(Of producto_stk)(producto_stk_id)
            Return _Producto_stk
        End Get
        Set(value As producto_stk)
            _Producto_stk = value
            If value IsNot Nothing Then producto_stk_id = value.id
        End Set
    End Property

    ''' <summary>The product of the line, through its stock unit when it has one.</summary>
    Public ReadOnly Property vProducto As producto
        Get
            ' A line with a stock unit takes its product from the unit and ignores producto_id.
            ' For example, producto_stk_id 7 gives Producto_stk.Producto, while 0 falls back to
            ' Producto.
            Return If(producto_stk_id > 0, Producto_stk.Producto, Producto)
        End Get
    End Property

    Private _ProductoCantidad As producto_cantidad
    Public Property ProductoCantidad As producto_cantidad
        Get
            ' This is never read from the database here. A blank producto_cantidad is made on
            ' first read and kept until replaced.
            If _ProductoCantidad Is Nothing Then _ProductoCantidad = New producto_cantidad
            Return _ProductoCantidad
        End Get
        Set(value As producto_cantidad)
            _ProductoCantidad = value
        End Set
    End Property

    Private _PromocionLinea As promocion_linea
    Public Property PromocionLinea As promocion_linea
        Get
            If _PromocionLinea Is Nothing OrElse _PromocionLinea.id <> promocion_linea_id Then _PromocionLinea = PorId(Of promocion_linea)(promocion_linea_id)
            Return _PromocionLinea
        End Get
        Set(value As promocion_linea)
            _PromocionLinea = value
            ' Unlike Producto, setting Nothing resets the id to 0.
            promocion_linea_id = If(value Is Nothing, 0, value.id)
        End Set
    End Property

    Private _PresupuestoLinea As presupuesto_linea
    Public Property PresupuestoLinea As presupuesto_linea
        Get
            If _PresupuestoLinea Is Nothing OrElse _PresupuestoLinea.id <> presupuesto_linea_id Then _PresupuestoLinea = PorId(Of presupuesto_linea)(presupuesto_linea_id)
            Return _PresupuestoLinea
        End Get
        Set(value As presupuesto_linea)
            _PresupuestoLinea = value
            presupuesto_linea_id = If(value Is Nothing, 0, value.id)
        End Set
    End Property

    ''' <summary>The deposit the unit is taken from.</summary>
    Public Property vDepositoTomado As deposito
        Get
            ' This is not cached, so each read calls PorId with the current deposito_id.
            Return PorId(Of deposito)(deposito_id)
        End Get
        Set(value As deposito)
            deposito_id = If(value Is Nothing, 0, value.id)
        End Set
    End Property

    Public ReadOnly Property vAnulado As Boolean
        Get
            Return anulado > #1/1/1900#
        End Get
    End Property

    Public ReadOnly Property vSubTotal As Decimal
        Get
            ' bonificacion is an amount taken once from the line, not per unit: price 100,
            ' quantity 3 and bonificacion 20 give 280.
            Return precio_pactado * cantidad - bonificacion
        End Get
    End Property

    Public ReadOnly Property vDescripcionOriginal As String
        Get
            Return If(vProducto.descripcion, "")
        End Get
    End Property

    Public ReadOnly Property v_ProdCodBar As String
        Get
            Return If(vProducto.cod_bar, "")
        End Get
    End Property

    Public ReadOnly Property v_ProdDescripcion As String
        Get
            ' The line's own text wins when not empty; otherwise the product's, or "" when that is
            ' Nothing.
            Return If(descripcion <> "", descripcion, If(vProducto.descripcion, ""))
        End Get
    End Property

    Public Property vOrdenAdic As Integer
        Get
            ' Val turns a missing or non-numeric "nro_orden" into 0.
            Return CInt(Val(Me.getAdicional("nro_orden")))
        End Get
        Set(value As Integer)
            Me.setAdicional("nro_orden", value)
        End Set
    End Property

    Public Function Clone() As orden_producto_stk
        ' MemberwiseClone shares the cached product, stock unit, promotion and budget line with
        ' the original. Only ProductoCantidad is cloned, so edits to it stay in the copy.
        Dim c = DirectCast(MemberwiseClone(), orden_producto_stk)
        If _ProductoCantidad IsNot Nothing Then c._ProductoCantidad = _ProductoCantidad.Clone
        Return c
    End Function

    Public Sub FillByOrden_producto_stk(id As Integer, conn As MySqlConnection)
        ' Overwrites this instance's fields, through Copiar, with the row of that id read in Trn.
        Copiar(FillOne(Of orden_producto_stk)("SELECT * FROM orden_producto_stk WHERE id = @p0", conn, Trn, id), Me)
    End Sub

End Class
