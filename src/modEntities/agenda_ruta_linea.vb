''' <summary>A line of a route agenda: a zone and the time it is visited.</summary>
Public Class agenda_ruta_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property agenda_ruta_id As Integer
    Public Property zona_id As Integer
    Public Property horario As Date

    Private _Zona As zona
    Public Property Zona As zona
        Get
            ' Uses the list that includes deactivated zones, so old lines still resolve. An
            ' unknown zona_id gives an empty zona, so vZonaNombre and vZonaColor never read from
            ' Nothing.
            If _Zona Is Nothing Then _Zona = If(ClsEnumerados.Instancia.lstZonaTodas.Find(Function(z) z.id = zona_id), New zona)
            Return _Zona
        End Get
        Set(value As zona)
            ' The cached zone is not refreshed when zona_id changes; assign Nothing here to look
            ' it up again.
            _Zona = value
        End Set
    End Property

    Public ReadOnly Property vZonaNombre As String
        Get
            Return Zona.v_CodNombre
        End Get
    End Property

    Public ReadOnly Property vZonaColor As String
        Get
            Return Zona.color
        End Get
    End Property

End Class
