Imports MySql.Data.MySqlClient

''' <summary>A document of a fiscal batch.</summary>
Public Class fiscal_lote_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property fiscal_lote_id As Integer
    Public Property factura_id As Integer

End Class
