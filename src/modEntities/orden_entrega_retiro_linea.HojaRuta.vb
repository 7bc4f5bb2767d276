Imports MySql.Data.MySqlClient

''' <summary>Members of orden_entrega_retiro_linea that the route-sheet screens use.</summary>
Partial Public Class orden_entrega_retiro_linea

    Private _Remito_linea As remito_linea
    Public Property Remito_linea As remito_linea
        Get
            ' Read by remito_linea_id on first access only; later reads return the cached object,
            ' even if remito_linea_id changes, until the property is assigned.
            If _Remito_linea Is Nothing Then _Remito_linea = Uno(Of remito_linea)(remito_linea_id)
            Return _Remito_linea
        End Get
        Set(value As remito_linea)
            _Remito_linea = value
        End Set
    End Property
End Class
