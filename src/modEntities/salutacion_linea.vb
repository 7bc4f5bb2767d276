''' <summary>A greeting or notice sent to one client (for a vehicle or equipment check-in) in a run.</summary>
Public Class salutacion_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property salutacion_id As Integer
    Public Property cliente_id As Integer
    Public Property fecha_salutacion As Date = dbCOLUMNS.FechaVacia
    Public Property vehiculo_estado_id As Integer
    Public Property equipo_estado_id As Integer
    Public Property numero As Integer

End Class
