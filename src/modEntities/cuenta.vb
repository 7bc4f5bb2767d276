Imports MySql.Data.MySqlClient

''' <summary>A ledger account; ingreso / acobrar are the accounts a sale of the heading posts to.</summary>
Public Class cuenta
    Inherits EntidadBase

    Public Property id As Integer
    Public Property codigo As String = ""
    Public Property nombre As String = ""
    Public Property ingreso As Integer
    Public Property acobrar As Integer

End Class
