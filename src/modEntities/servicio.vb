Imports MySql.Data.MySqlClient

''' <summary>A service that can be invoiced (advance payments, procedures, ...).</summary>
Public Class servicio
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property iva As Decimal = 21
    Public Property cuenta_id As Integer

End Class
