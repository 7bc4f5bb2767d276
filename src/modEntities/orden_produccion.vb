''' <summary>A production order: the work of a day whose visits the route sheets carry.</summary>
Public Class orden_produccion
    Inherits EntidadBase

    Public Property id As Integer
    Public Property fecha As Date
    Public Property observaciones As String = ""
End Class
