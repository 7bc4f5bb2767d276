Imports MySql.Data.MySqlClient

''' <summary>The price list entry of a work.</summary>
Public Class trabajo_precio
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nro_trabajo As String = ""
    Public Property descripcion As String = ""
    Public Property costo As Decimal
    Public Property precio_vta As Decimal

End Class
