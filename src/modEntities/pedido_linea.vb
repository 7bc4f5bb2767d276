Imports MySql.Data.MySqlClient

''' <summary>A line of a client's order, and the invoice line it was billed on.</summary>
Public Class pedido_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property pedido_id As Integer
    Public Property factura_linea_id As Integer
    Public Property producto_id As Integer
    Public Property cantidad As Decimal
    Public Property precio As Decimal
    ''' <summary>How much of the line went out on delivery notes.</summary>
    Public Property entregado As Decimal

    Private _Pedido As pedido
    Public Property Pedido As pedido
        Get
            If _Pedido Is Nothing Then _Pedido = Uno(Of pedido)(pedido_id)
            Return _Pedido
        End Get
        Set(value As pedido)
            _Pedido = value
        End Set
    End Property

    Public Shared Function FillListByFacturaLineaIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of pedido_linea)
        Return FillListIn(Of pedido_linea)("factura_linea_id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function
End Class
