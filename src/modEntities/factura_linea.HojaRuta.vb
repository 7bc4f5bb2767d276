Imports MySql.Data.MySqlClient

''' <summary>Members of factura_linea that the route-sheet screens use.</summary>
Partial Public Class factura_linea

    Private _lst_Remito_Linea As List(Of remito_linea), _Pedido_linea As pedido_linea
    Public Property lst_Remito_Linea As List(Of remito_linea)
        Get
            ' Loaded on first read: a saved line (id > 0) gets the delivery-note lines that point
            ' to it, a new line gets an empty list. Assigning the property replaces the cached
            ' list.
            If _lst_Remito_Linea Is Nothing Then _lst_Remito_Linea = If(id > 0, Hijos(Of remito_linea)("factura_linea_id", id), New List(Of remito_linea))
            Return _lst_Remito_Linea
        End Get
        Set(value As List(Of remito_linea))
            _lst_Remito_Linea = value
        End Set
    End Property
    Public Property Pedido_linea As pedido_linea
        Get
            If _Pedido_linea Is Nothing Then _Pedido_linea = If(id > 0, Hijos(Of pedido_linea)("factura_linea_id", id).FirstOrDefault, Nothing)
            ' When no order line is linked, an empty pedido_linea is cached and returned, so
            ' callers never get Nothing. That empty object then stays cached until the property is
            ' assigned again.
            If _Pedido_linea Is Nothing Then _Pedido_linea = New pedido_linea
            Return _Pedido_linea
        End Get
        Set(value As pedido_linea)
            _Pedido_linea = value
        End Set
    End Property

End Class
