''' <summary>Members of entidad that the route-sheet screens use.</summary>
Partial Public Class entidad

    Private _lst_Proveedor As List(Of proveedor)
    Public Property lst_Proveedor As List(Of proveedor)
        Get
            ' An unsaved entity (id 0) gets an empty list without a query. The list stays cached
            ' until it is set again.
            If _lst_Proveedor Is Nothing Then _lst_Proveedor = If(id > 0, Hijos(Of proveedor)("entidad_id", id), New List(Of proveedor))
            Return _lst_Proveedor
        End Get
        Set(value As List(Of proveedor))
            _lst_Proveedor = value
        End Set
    End Property

End Class
