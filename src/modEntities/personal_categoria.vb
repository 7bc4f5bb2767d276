''' <summary>A category of staff ("CHOFER", ...).</summary>
Public Class personal_categoria
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
End Class
