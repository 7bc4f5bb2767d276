Imports MySql.Data.MySqlClient

''' <summary>A batch of documents sent to the fiscal printer.</summary>
Public Class fiscal_lote
    Inherits EntidadBase

    Public Property id As Integer
    Public Property pto_vta_id As Integer
    Public Property fechahora As DateTime
    Public Property cerrado As Boolean

End Class
