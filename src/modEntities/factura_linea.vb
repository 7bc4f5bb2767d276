Imports MySql.Data.MySqlClient

''' <summary>A line of a sales document. precio is the final unit price (IVA included), bonificacion the discount of the whole line and iva a percentage.</summary>
Public Class factura_linea
    Inherits EntidadBase

    ''' <summary>
    ''' Keys in the adicionales text that hold the promotion percentage, the financed amount and the
    ''' interest percentage; vAdicImporteFinanciado reads the second one.
    ''' </summary>
    Public Shared ReadOnly vNombreAdicPorcPromocion As String = "porc_promocion"
    Public Shared ReadOnly vNombreAdicImporteFinanciado As String = "importe_financiado"
    Public Shared ReadOnly vNombreAdicPorcInteres As String = "porc_interes"

    Public Property id As Integer
    Public Property factura_id As Integer
    Public Property producto_id As Integer
    Public Property producto_stk_id As Integer
    Public Property servicio_id As Integer
    Public Property trabajo_precio_id As Integer
    Public Property orden_id As Integer
    Public Property presupuesto_linea_id As Integer
    Public Property promocion_linea_id As Integer
    Public Property moneda_id As Integer = 1
    Public Property cod_bar As String = ""
    Public Property descripcion As String = ""
    Public Property cantidad As Decimal
    Public Property precio As Decimal
    ''' <summary>
    ''' This is an amount, not a percentage: v_Subtotal subtracts it whole from precio times
    ''' cantidad.
    ''' </summary>
    Public Property bonificacion As Decimal
    ''' <summary>
    ''' iva is a percentage that precio already includes, so the default of 21 makes v_montoIvaPeso
    ''' take 21/121 of the subtotal.
    ''' </summary>
    Public Property iva As Decimal = 21
    Public Property interes As Decimal
    Public Property suntuario As Decimal
    Public Property costo As Decimal
    Public Property deposito_id As Integer
    ''' <summary>
    ''' Key/value text read through getAdicional and written through setAdicional; several v…
    ''' properties keep their values here instead of in columns.
    ''' </summary>
    Public Property adicionales As String = ""

    Private _Factura As factura
    Public Property Factura As factura
        Get
            ' Reloaded through Uno whenever Recargar reports that the cached invoice no longer
            ' fits factura_id. The other lookups below follow the same pattern with their own id.
            If Recargar(_Factura, factura_id) Then _Factura = Uno(Of factura)(factura_id)
            Return _Factura
        End Get
        Set(value As factura)
            _Factura = value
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

    Private _Producto_stk As producto_stk
    Public Property Producto_stk As producto_stk
        Get
            If Recargar(_Producto_stk, producto_stk_id) Then _Producto_stk = Uno(Of producto_stk)(producto_stk_id)
            Return _Producto_stk
        End Get
        Set(value As producto_stk)
            _Producto_stk = value
        End Set
    End Property

    Private _Servicio As servicio
    Public Property Servicio As servicio
        Get
            If Recargar(_Servicio, servicio_id) Then _Servicio = Uno(Of servicio)(servicio_id)
            Return _Servicio
        End Get
        Set(value As servicio)
            _Servicio = value
        End Set
    End Property

    Private _TrabajoPrecio As trabajo_precio
    Public Property TrabajoPrecio As trabajo_precio
        Get
            If Recargar(_TrabajoPrecio, trabajo_precio_id) Then _TrabajoPrecio = Uno(Of trabajo_precio)(trabajo_precio_id)
            Return _TrabajoPrecio
        End Get
        Set(value As trabajo_precio)
            _TrabajoPrecio = value
        End Set
    End Property

    Private _Orden As orden
    Public Property Orden As orden
        Get
            If Recargar(_Orden, orden_id) Then _Orden = Uno(Of orden)(orden_id)
            Return _Orden
        End Get
        Set(value As orden)
            _Orden = value
        End Set
    End Property

    Private _PresupuestoLinea As presupuesto_linea
    Public Property PresupuestoLinea As presupuesto_linea
        Get
            If Recargar(_PresupuestoLinea, presupuesto_linea_id) Then _PresupuestoLinea = Uno(Of presupuesto_linea)(presupuesto_linea_id)
            Return _PresupuestoLinea
        End Get
        Set(value As presupuesto_linea)
            _PresupuestoLinea = value
        End Set
    End Property

    Private _lst_CredDeb As List(Of cred_deb)
    ''' <summary>The credit/debit links made against this line.</summary>
    Public Property lst_CredDeb As List(Of cred_deb)
        Get
            ' Loaded once per instance from the links whose factura_linea_id is this line. On
            ' every read, unsaved links (id 0) that are not tied to a credit line are dropped
            ' unless they are the one cached in _CredDeb, so stale pending credits do not pile up.
            If _lst_CredDeb Is Nothing Then _lst_CredDeb = Hijos(Of cred_deb)("factura_linea_id", id)
            ' The credit pending on this line (CredDeb, not yet saved) travels in the list too.
            _lst_CredDeb.RemoveAll(Function(x) x.id = 0 AndAlso x.cred_deb_linea_id = 0 AndAlso x IsNot _CredDeb)
            ' The pending link joins the list only when it is unsaved, points at this line and
            ' this line is saved. Contains keeps repeated reads from adding it twice.
            If _CredDeb IsNot Nothing AndAlso _CredDeb.id = 0 AndAlso _CredDeb.factura_linea_id = id AndAlso id > 0 AndAlso Not _lst_CredDeb.Contains(_CredDeb) Then _lst_CredDeb.Add(_CredDeb)
            Return _lst_CredDeb
        End Get
        Set(value As List(Of cred_deb))
            _lst_CredDeb = value
        End Set
    End Property

    Private _CredDeb As cred_deb
    ''' <summary>The link of this (credit/debit) line to the line it credits; an empty one when there is none.</summary>
    Public Property CredDeb As cred_deb
        Get
            If _CredDeb Is Nothing Then
                ' A saved line looks up the link whose cred_deb_linea_id is this line; a new line
                ' skips the query.
                _CredDeb = If(id = 0, Nothing, Hijos(Of cred_deb)("cred_deb_linea_id", id).FirstOrDefault)
                ' Because it falls back to a new link marked for insert, callers can read CredDeb
                ' fields without a Nothing check. hoja_ruta's settlement totals read it this way.
                If _CredDeb Is Nothing Then _CredDeb = New cred_deb With {.EstadoFila = "I"}
            End If
            Return _CredDeb
        End Get
        Set(value As cred_deb)
            _CredDeb = value
        End Set
    End Property

    Private _lst_OrdenEntregaLinea As List(Of orden_entrega_linea)
    Public Property lst_OrdenEntregaLinea As List(Of orden_entrega_linea)
        Get
            If _lst_OrdenEntregaLinea Is Nothing Then _lst_OrdenEntregaLinea = Hijos(Of orden_entrega_linea)("factura_linea_id", id)
            Return _lst_OrdenEntregaLinea
        End Get
        Set(value As List(Of orden_entrega_linea))
            _lst_OrdenEntregaLinea = value
        End Set
    End Property

    Private _lst_Factura_Linea_Precio As List(Of factura_linea_precio)
    Public Property lst_Factura_Linea_Precio As List(Of factura_linea_precio)
        Get
            If _lst_Factura_Linea_Precio Is Nothing Then _lst_Factura_Linea_Precio = Hijos(Of factura_linea_precio)("factura_linea_id", id)
            Return _lst_Factura_Linea_Precio
        End Get
        Set(value As List(Of factura_linea_precio))
            _lst_Factura_Linea_Precio = value
        End Set
    End Property

    Private _ProductoCantidad As producto_cantidad
    ''' <summary>The quantity of the (non serialized) product of the line in its deposit.</summary>
    Public ReadOnly Property ProductoCantidad As producto_cantidad
        Get
            ' One producto_cantidad is kept per line and overwritten from producto_id, cantidad
            ' and deposito_id on every read. Edits made to it are therefore lost on the next read,
            ' and it always mirrors the line.
            If _ProductoCantidad Is Nothing Then _ProductoCantidad = New producto_cantidad
            _ProductoCantidad.producto_id = producto_id
            _ProductoCantidad.cantidad = cantidad
            _ProductoCantidad.deposito_id = deposito_id
            Return _ProductoCantidad
        End Get
    End Property

    ''' <summary>The ledger row of the line (set by the accounting of advances).</summary>
    Public Property v_LibroDiario As libro_diario

    Public ReadOnly Property vOrdenAdic As Integer
        Get
            ' Val reads the leading number of the stored text and yields 0 when there is none;
            ' vAdicImporteFinanciado parses the same way.
            Return CInt(Val(getAdicional("nro_orden")))
        End Get
    End Property

    Public ReadOnly Property vAdicImporteFinanciado As Decimal
        Get
            Return CDec(Val(getAdicional(vNombreAdicImporteFinanciado)))
        End Get
    End Property

    Public ReadOnly Property v_SubtotalSinBonificacion As Decimal
        Get
            Return precio * cantidad
        End Get
    End Property

    Public ReadOnly Property v_bonificacion As Decimal
        Get
            Return bonificacion
        End Get
    End Property

    Public ReadOnly Property v_Subtotal As Decimal
        Get
            ' Example: precio 10, cantidad 3 and bonificacion 5 give 30 - 5 = 25. v_SubtotalReal
            ' returns this same value.
            Return v_SubtotalSinBonificacion - v_bonificacion
        End Get
    End Property

    ''' <summary>The IVA contained in the subtotal.</summary>
    Public ReadOnly Property v_montoIvaPeso As Decimal
        Get
            ' Extracts the tax already inside an IVA-included subtotal: 121 at iva 21 gives 121 -
            ' 121/1.21 = 21, rounded to cents.
            Return Math.Round(v_Subtotal - v_Subtotal / (1D + iva / 100D), 2)
        End Get
    End Property

    Public ReadOnly Property v_iva_bonificacion As Decimal
        Get
            ' The same extraction applied to the discount alone: a bonificacion of 12.10 at 21%
            ' holds 2.10 of IVA.
            Return Math.Round(v_bonificacion - v_bonificacion / (1D + iva / 100D), 2)
        End Get
    End Property

    ''' <summary>True when a credit/debit line was made against this line.</summary>
    Public Function vFueDevuelta() As Boolean
        ' Counts any link not marked deleted, including the unsaved pending one that lst_CredDeb
        ' adds.
        Return lst_CredDeb.Exists(Function(x) x.EstadoFila <> "D")
    End Function

    ''' <summary>A new line (id 0) with the same values.</summary>
    Public Function Clone() As factura_linea
        ' MemberwiseClone copies fields shallowly, so referenced objects such as the cached
        ' Factura, Producto or v_LibroDiario stay shared with the original.
        Dim c = CType(MemberwiseClone(), factura_linea)
        ' id 0 and EstadoFila "I" mark the copy as a new row, the same way the empty link from
        ' CredDeb is marked.
        c.id = 0
        c.EstadoFila = "I"
        ' The credit, delivery-order, price and quantity caches are dropped, so the copy reads its
        ' own instead of the original's lists.
        c._lst_CredDeb = Nothing : c._CredDeb = Nothing : c._lst_OrdenEntregaLinea = Nothing
        c._lst_Factura_Linea_Precio = Nothing : c._ProductoCantidad = Nothing
        Return c
    End Function

    ''' <summary>
    ''' Loads the lines of several invoices in one call by matching factura_id against the ids,
    ''' inside trn when given.
    ''' </summary>
    Public Shared Function FillListByFacturaIDS(ids As IEnumerable(Of Integer), conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of factura_linea)
        Return FillListIn(Of factura_linea)("factura_id", ids, conn, trn)
    End Function

End Class
