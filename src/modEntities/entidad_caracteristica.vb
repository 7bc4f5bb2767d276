''' <summary>A characteristic put on an entity (a client), e.g. CLIENTE.PERMITE MODIFICAR ORDEN = SI.</summary>
Public Class entidad_caracteristica
    Inherits EntidadBase

    Public Property id As Integer
    Public Property entidad_id As Integer
    Public Property caracteristica_id As Integer

    Public ReadOnly Property Caracteristica As caracteristica
        Get
            Return PorId(Of caracteristica)(caracteristica_id)
        End Get
    End Property

End Class
