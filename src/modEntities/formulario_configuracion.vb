''' <summary>The settings of a screen, by its name: a JSON text and adicionales.</summary>
Public Class formulario_configuracion
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre_form As String = ""
    Public Property json As String = ""
    Public Property adicionales As String = ""

End Class
