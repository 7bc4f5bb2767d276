''' <summary>A promotion (discount or surcharge scheme); its type, e.g. "NORMAL", "GARANTIA", "SEGURO".</summary>
Public Class promocion
    Inherits EntidadBase

    Public Property id As Integer
    Public Property descripcion As String = ""
    Public Property tipo As String = ""

End Class
