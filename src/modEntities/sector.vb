Imports MySql.Data.MySqlClient

''' <summary>A sector of a deposit (tipo: VENTA, RESERVADO, ...).</summary>
Public Class sector
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property tipo As String = ""

End Class
