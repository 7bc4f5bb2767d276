''' <summary>A procedure (e.g. an insurance claim) of a client, made of lines that may carry quotes.</summary>
Public Class tramite
    Inherits EntidadBase

    Public Property id As Integer
    Public Property cliente_id As Integer

End Class
