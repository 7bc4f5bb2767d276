Imports MySql.Data.MySqlClient

''' <summary>The bank-account details of a payment (transfers).</summary>
Public Class pago_cuenta
    Inherits EntidadBase

    Public Property id As Integer
    Public Property pago_id As Integer
    Public Property banco_sucursal_cuenta_id As Integer
    Public Property fechahora As DateTime

End Class
