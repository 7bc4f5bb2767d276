''' <summary>A kind of procedure (its description is what a procedure stores in tipo_tramite).</summary>
Public Class tipo_tramite
    Inherits EntidadBase

    Public Property id As Integer
    Public Property descripcion As String = ""

End Class
