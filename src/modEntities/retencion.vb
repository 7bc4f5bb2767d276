''' <summary>A tax withholding kind, with its ledger account.</summary>
Public Class retencion
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property cuenta_id As Integer

End Class
