''' <summary>
''' One row of an order's lines as the screens show them (OrdenTrabajo / OrdenProducto: the first grouped line, an empty one on rows of the other kind): equal lines (same job or product, price,
''' discount, text, promotion, quote and void state) are grouped; lstOT / lstOP hold the grouped lines.
''' </summary>
Public Class orden_linea_vista

    ''' <summary>
    ''' A row holds jobs or products, not both: Armar fills only one of the two lists, and the
    ''' properties below check lstOT.Any to choose their source.
    ''' </summary>
    Public Property lstOT As New List(Of orden_trabajo)
    Public Property lstOP As New List(Of orden_producto_stk)

    Public ReadOnly Property OrdenTrabajo As orden_trabajo
        Get
            ' An empty list gives a new blank orden_trabajo, so callers need no Nothing check.
            Return If(lstOT.FirstOrDefault, New orden_trabajo)
        End Get
    End Property

    Public ReadOnly Property OrdenProducto As orden_producto_stk
        Get
            Return If(lstOP.FirstOrDefault, New orden_producto_stk)
        End Get
    End Property

    Public ReadOnly Property cantidad As Decimal
        Get
            ' Each grouped job counts as one unit while products add their quantities; e.g. three
            ' equal jobs give 3, products of 2 and 1.5 give 3.5.
            Return If(lstOT.Any, lstOT.Count, lstOP.Sum(Function(x) x.cantidad))
        End Get
    End Property

    Public ReadOnly Property codigo As String
        Get
            Return If(lstOT.Any, OrdenTrabajo.Trabajo_precio.nro_trabajo, OrdenProducto.v_ProdCodBar)
        End Get
    End Property

    Public ReadOnly Property descripcion As String
        Get
            Return If(lstOT.Any, OrdenTrabajo.v_trabajoObservacion, OrdenProducto.v_ProdDescripcion)
        End Get
    End Property

    ''' <summary>The description with the promotion applied to the line, if any.</summary>
    Public ReadOnly Property vDescripcionCompleta As String
        Get
            ' The job side uses the client promotion line and the product side the promotion line,
            ' each only when its id is above 0.
            Dim promo = If(lstOT.Any, If(OrdenTrabajo.promocion_linea_cliente_id > 0, OrdenTrabajo.PromocionLineaCliente.descripcion, ""),
                                      If(OrdenProducto.promocion_linea_id > 0, OrdenProducto.PromocionLinea.descripcion, ""))
            ' E.g. description 'Service' with promotion '2x1' gives 'Service (2x1)'; with no
            ' promotion the description is unchanged.
            Return descripcion & If(promo <> "", " (" & promo & ")", "")
        End Get
    End Property

    Public ReadOnly Property vNroPresupuesto As String
        Get
            Dim pl = If(lstOT.Any, OrdenTrabajo.PresupuestoLinea, OrdenProducto.PresupuestoLinea)
            ' When the quote line has id 0 the result is empty and no quote is read.
            Return If(pl.id = 0, "", pl.Presupuesto.nro_presupuesto)
        End Get
    End Property

    Public ReadOnly Property vUsuarios As String
        Get
            ' Only jobs carry users, so a product row gives an empty string; a name repeated
            ' across grouped jobs appears once.
            Return String.Join(", ", lstOT.Where(Function(x) x.usuario_id > 0).Select(Function(x) x.Usuario.ApeyNom).Distinct)
        End Get
    End Property

    Public ReadOnly Property precio As Decimal
        Get
            ' The price is part of the grouping key, so the first line's price holds for the whole
            ' group.
            Return If(lstOT.Any, OrdenTrabajo.precio_pactado, OrdenProducto.precio_pactado)
        End Get
    End Property

    Public ReadOnly Property descuento As Decimal
        Get
            ' Unlike the price, discounts and totals are summed over every line of the group.
            Return If(lstOT.Any, lstOT.Sum(Function(x) x.bonificacion_cliente), lstOP.Sum(Function(x) x.bonificacion))
        End Get
    End Property

    Public ReadOnly Property vTotalLinea As Decimal
        Get
            Return If(lstOT.Any, lstOT.Sum(Function(x) x.vSubTotalPrecio), lstOP.Sum(Function(x) x.vSubTotal))
        End Get
    End Property

    Public ReadOnly Property anulado As Date
        Get
            Return If(lstOT.Any, OrdenTrabajo.anulado, OrdenProducto.anulado)
        End Get
    End Property

    Public ReadOnly Property vMotivoAnulacion As String
        Get
            ' The cast to EntidadBase gives both branches of If one common type.
            Return If(lstOT.Any, CType(OrdenTrabajo, EntidadBase), OrdenProducto).getAdicional("anulado_motivo")
        End Get
    End Property

    Friend ReadOnly Property vOrden As Integer
        Get
            Return If(lstOT.Any, OrdenTrabajo.vOrdenAdic, OrdenProducto.vOrdenAdic)
        End Get
    End Property

    ''' <summary>The rows of an order's lines (deleted lines left out), in the lines' order.</summary>
    Public Shared Function Armar(o As orden) As List(Of orden_linea_vista)
        Dim filas As New List(Of orden_linea_vista)
        ' The key joins the compared fields with '|'; jobs equal in all of them, vOrdenAdic
        ' included, fall into one group.
        For Each g In o.lst_OrdenTrabajo.Where(Function(x) x.EstadoFila <> "D").GroupBy(Function(x) String.Join("|", x.trabajo_precio_id, x.precio_pactado, x.bonificacion_cliente, x.observacion, x.promocion_linea_cliente_id, x.presupuesto_linea_id, x.anulado, x.vOrdenAdic))
            filas.Add(New orden_linea_vista With {.lstOT = g.ToList})
        Next
        ' Products are compared by vProducto.id, and the last key field also keeps lines with
        ' producto_stk_id 0 apart from lines with one.
        For Each g In o.lst_OrdenProducto_stk.Where(Function(x) x.EstadoFila <> "D").GroupBy(Function(x) String.Join("|", x.vProducto.id, x.precio_pactado, x.bonificacion, x.descripcion, x.promocion_linea_id, x.presupuesto_linea_id, x.anulado, x.vOrdenAdic, x.producto_stk_id = 0))
            filas.Add(New orden_linea_vista With {.lstOP = g.ToList})
        Next
        ' Job and product rows are merged by vOrden; OrderBy is stable, so on equal vOrden job
        ' rows stay before product rows.
        Return filas.OrderBy(Function(x) x.vOrden).ToList
    End Function

End Class
