''' <summary>A customer's order taken by a salesperson.</summary>
Public Class pedido
    Inherits EntidadBase

    Public Property id As Integer
    Public Property cliente_sucursal_id As Integer

    Private _ClienteSucursal As cliente_sucursal
    Public Property ClienteSucursal As cliente_sucursal
        Get
            If _ClienteSucursal Is Nothing Then _ClienteSucursal = PorId(Of cliente_sucursal)(cliente_sucursal_id)
            Return _ClienteSucursal
        End Get
        Set(value As cliente_sucursal)
            _ClienteSucursal = value
        End Set
    End Property

End Class
