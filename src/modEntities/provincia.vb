''' <summary>
''' A province: its id and the name ToString shows.
''' </summary>
Public Class provincia
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""

    Public Overrides Function ToString() As String
        Return nombre
    End Function
End Class
