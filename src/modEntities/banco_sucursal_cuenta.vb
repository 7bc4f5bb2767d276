''' <summary>A bank account of a branch, with its ledger account.</summary>
Public Class banco_sucursal_cuenta
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property cuenta_id As Integer

End Class
