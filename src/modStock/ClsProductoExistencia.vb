Imports modEntities
Imports modFunciones

''' <summary>Finding the stock of a product by code, and asking how much of it to take.</summary>
Public Class ClsProductoExistencia

    ''' <summary>
    ''' What there is for the code: the stock unit with that serial number, else for the product with that bar code a free
    ''' unit (stock products) or its quantity in the deposit that has most; the items of the black list are skipped. Nothing when none.
    ''' </summary>
    Public Function GetProductosExistencias(texto As String, filtro As String, depositoId As Integer, blackList As List(Of npProductoExistencia), extra As String, soloConStock As Boolean, incluirSinStock As Boolean) As npProductoExistencia
        Dim conn = ClsVariablesSesion.Instancia.getConn, trn = ClsVariablesSesion.Instancia.getTrn
        Dim excluir = If(blackList, New List(Of npProductoExistencia)).Select(Function(x) x.producto_stk_id).ToList
        Dim codigo = If(texto, "").Trim
        If codigo = "" Then Return Nothing
        Dim ps = EntidadBase.FillList(Of producto_stk)("SELECT * FROM producto_stk WHERE nro_serie = @p0 AND vendido = 0", conn, trn, codigo).FirstOrDefault(Function(x) Not excluir.Contains(x.id) AndAlso x.isStock)
        If ps IsNot Nothing Then Return New npProductoExistencia(ps, 1)
        Dim prod = EntidadBase.FillOne(Of producto)("SELECT * FROM producto WHERE cod_bar = @p0", conn, trn, codigo)
        If prod Is Nothing Then Return Nothing
        If prod.es_producto_stk Then
            ps = EntidadBase.FillList(Of producto_stk)("SELECT * FROM producto_stk WHERE producto_id = @p0 AND vendido = 0 ORDER BY id", conn, trn, prod.id) _
                 .FirstOrDefault(Function(x) Not excluir.Contains(x.id) AndAlso x.isStock AndAlso (depositoId = 0 OrElse x.v_deposito_id = depositoId))
            Return If(ps Is Nothing, Nothing, New npProductoExistencia(ps, 1))
        End If
        Dim pc = EntidadBase.FillOne(Of producto_cantidad)("SELECT * FROM producto_cantidad WHERE producto_id = @p0 AND (@p1 = 0 OR deposito_id = @p1) AND cantidad > 0 ORDER BY cantidad DESC", conn, trn, prod.id, depositoId)
        If pc Is Nothing Then Return Nothing
        Return New npProductoExistencia(pc)
    End Function

    ''' <summary>Asks how much (up to the maximum; tipo "D" allows decimals); 0 when the user cancels.</summary>
    Public Shared Function SolicitarCantidades(np As npProductoExistencia, tipo As String, obligatorio As Boolean, maximo As Decimal, mensaje As String) As Decimal
        Dim frm As New FrmIngresar(mensaje, np.Producto.descripcion, np.cantidad, If(tipo = "D", "D"c, "I"c), maximo, obligatorio)
        If frm.ShowDialog <> DialogResult.OK Then Return 0
        Return CDec(frm.Tag)
    End Function

End Class

''' <summary>Quantity products: whether their quantities take decimals.</summary>
Public Class ClsProductoCantidad

    Public Shared ReadOnly Property UsaProductoCantidadDecimales As Boolean
        Get
            Return parametro.GetValor("PRODUCTO CANTIDAD CON DECIMALES", "NO", "SI: las cantidades de los productos por cantidad admiten decimales.") = "SI"
        End Get
    End Property

End Class
