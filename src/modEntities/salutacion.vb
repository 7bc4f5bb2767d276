''' <summary>One run of greetings or notices of a category, by a user, for a span of dates.</summary>
Public Class salutacion
    Inherits EntidadBase

    Public Property id As Integer
    Public Property empresa_id As Integer
    Public Property usuario_id As Integer
    Public Property salutacion_categoria_id As Integer
    Public Property fecha_desde As Date = dbCOLUMNS.FechaVacia
    Public Property fecha_hasta As Date = dbCOLUMNS.FechaVacia

End Class
