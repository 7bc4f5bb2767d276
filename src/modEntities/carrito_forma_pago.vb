Imports MySql.Data.MySqlClient

''' <summary>How (part of) a cart was paid.</summary>
Public Class carrito_forma_pago
    Inherits EntidadBase

    Public Property id As Integer
    Public Property carrito_id As Integer
    Public Property forma_pago_id As Integer
    Public Property importe As Decimal

End Class
