''' <summary>Collections from clients: the receipts of their payments.</summary>
Public Class ClsCobranzas
    Inherits modEntities.ClsMain
End Class
