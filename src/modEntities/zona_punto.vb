''' <summary>A vertex of a zone's polygon; id is its 1-based position in the zone.</summary>
Public Class zona_punto
    Inherits EntidadBase

    Public Property id As Integer
    Public Property zona_id As Integer
    Public Property punto As New punto

    Public Property latitud As Double
        Get
            Return punto.latitud
        End Get
        Set(value As Double)
            punto.latitud = value
        End Set
    End Property

    Public Property longitud As Double
        Get
            Return punto.longitud
        End Get
        Set(value As Double)
            punto.longitud = value
        End Set
    End Property

End Class
