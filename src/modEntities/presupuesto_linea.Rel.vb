Partial Public Class presupuesto_linea

    Private _TrabajoPrecio As trabajo_precio
    Public Property TrabajoPrecio As trabajo_precio
        Get
            ' Reloaded whenever the cached id differs. Id 0 skips the query and, like a missing
            ' row, yields an empty trabajo_precio.
            If _TrabajoPrecio Is Nothing OrElse _TrabajoPrecio.id <> trabajo_precio_id Then
                _TrabajoPrecio = If(trabajo_precio_id > 0, FillOne(Of trabajo_precio)("SELECT * FROM trabajo_precio WHERE id = @p0", Conn, Trn, trabajo_precio_id), Nothing)
                If _TrabajoPrecio Is Nothing Then _TrabajoPrecio = New trabajo_precio
            End If
            Return _TrabajoPrecio
        End Get
        Set(value As trabajo_precio)
            _TrabajoPrecio = value
        End Set
    End Property

    Private _Producto As producto
    Public Property Producto As producto
        Get
            If _Producto Is Nothing OrElse _Producto.id <> producto_id Then
                ' Same pattern as TrabajoPrecio: id 0 or a missing row gives an empty producto.
                _Producto = If(producto_id > 0, FillOne(Of producto)("SELECT * FROM producto WHERE id = @p0", Conn, Trn, producto_id), Nothing)
                If _Producto Is Nothing Then _Producto = New producto
            End If
            Return _Producto
        End Get
        Set(value As producto)
            _Producto = value
        End Set
    End Property

    Private _lstOrdenTrabajo As List(Of orden_trabajo)
    ''' <summary>Work-order job lines made from this line.</summary>
    Public Property lstOrdenTrabajo As List(Of orden_trabajo)
        Get
            ' Only saved lines query. The list is cached once and is not rechecked against id.
            If _lstOrdenTrabajo Is Nothing Then _lstOrdenTrabajo = If(id > 0, FillList(Of orden_trabajo)("SELECT * FROM orden_trabajo WHERE presupuesto_linea_id = @p0", Conn, Trn, id), New List(Of orden_trabajo))
            Return _lstOrdenTrabajo
        End Get
        Set(value As List(Of orden_trabajo))
            _lstOrdenTrabajo = value
        End Set
    End Property

    Private _lstOrdenProducto As List(Of orden_producto_stk)
    ''' <summary>Work-order product lines made from this line.</summary>
    Public Property lstOrdenProducto As List(Of orden_producto_stk)
        Get
            ' Same caching as lstOrdenTrabajo.
            If _lstOrdenProducto Is Nothing Then _lstOrdenProducto = If(id > 0, FillList(Of orden_producto_stk)("SELECT * FROM orden_producto_stk WHERE presupuesto_linea_id = @p0", Conn, Trn, id), New List(Of orden_producto_stk))
            Return _lstOrdenProducto
        End Get
        Set(value As List(Of orden_producto_stk))
            _lstOrdenProducto = value
        End Set
    End Property

    Private _vOrden As orden
    ''' <summary>The work order that took this line (id 0 when none).</summary>
    Public ReadOnly Property vOrden As orden
        Get
            ' Recomputed when the order or either list cache is empty. The reads below fill both
            ' lists, so after that the order stays cached until Reiniciar clears it or a list is
            ' set to Nothing.
            If _vOrden Is Nothing OrElse _lstOrdenTrabajo Is Nothing OrElse _lstOrdenProducto Is Nothing Then
                ' Job lines are checked first, then product lines. The first order id found wins,
                ' and 0 comes back when both lists are empty, so an order split across several
                ' orders reports only one.
                Dim ordenId = lstOrdenTrabajo.Select(Function(x) x.orden_id).Concat(lstOrdenProducto.Select(Function(x) x.orden_id)).FirstOrDefault
                _vOrden = If(ordenId > 0, FillOne(Of orden)("SELECT * FROM orden WHERE id = @p0", Conn, Trn, ordenId), Nothing)
                ' An empty orden has id 0, which presupuesto.vOrdenesTrabajoNro filters out.
                If _vOrden Is Nothing Then _vOrden = New orden
            End If
            Return _vOrden
        End Get
    End Property

    ''' <summary>The line has not gone into a work order.</summary>
    Public ReadOnly Property vPendiente As Boolean
        Get
            Return lstOrdenTrabajo.Count = 0 AndAlso lstOrdenProducto.Count = 0
        End Get
    End Property

    Public ReadOnly Property vDescripcionOriginal As String
        Get
            ' Precedence is product, then job, then promotion. A promotion without a description
            ' falls back to the line's own descripcion.
            If producto_id > 0 Then Return If(Producto.descripcion, "")
            If trabajo_precio_id > 0 Then Return If(TrabajoPrecio.descripcion, "")
            Return If(PromocionLinea.descripcion, descripcion)
        End Get
    End Property

    Public ReadOnly Property vDescripcionAmbas As String
        Get
            Dim orig = vDescripcionOriginal.Trim
            ' Returns the line's text alone when the original is empty or equal to it, ignoring
            ' case and outer spaces. Otherwise a line "Service" with original "Service completo"
            ' gives "Service (Service completo)".
            If orig.Length = 0 OrElse orig.Equals(descripcion.Trim, StringComparison.OrdinalIgnoreCase) Then Return descripcion
            Return descripcion & " (" & orig & ")"
        End Get
    End Property

    Public ReadOnly Property v_Codigo As String
        Get
            If producto_id > 0 Then Return If(Producto.cod_bar, "")
            If trabajo_precio_id > 0 Then Return If(TrabajoPrecio.nro_trabajo, "")
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Implements the partial declared in presupuesto_linea.vb and is run by Clone. The cleared
    ''' order makes the clone recompute vOrden on its first read.
    ''' </summary>
    Private Sub Reiniciar()
        _vOrden = Nothing
    End Sub

End Class
