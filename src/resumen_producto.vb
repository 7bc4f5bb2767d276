''' <summary>One product of the delivery notes picked for a route sheet: how much was picked, the branch's stock
''' and committed quantity, and which notes it comes from.</summary>
Public Class resumen_producto
    Public Property id As Integer
    Public Property descripcion As String
    Public Property totalSeleccionado As Decimal
    Public Property cantidadEnStock As Decimal
    Public Property cantidadComprometida As Decimal
    Public Property lstRemitosIdsAfectados As New List(Of Integer)
    Public Property lstOrdenesEntregaIdsAfectadas As New List(Of Integer)
End Class
