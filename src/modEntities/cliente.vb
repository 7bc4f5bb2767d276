''' <summary>A client.</summary>
Public Class cliente
    Inherits EntidadBase

    Public Property id As Integer
    Public Property ApeyNom As String = ""
    Public Property nro_documento As String = ""

    Public Overrides Function ToString() As String
        Return ApeyNom
    End Function

End Class
