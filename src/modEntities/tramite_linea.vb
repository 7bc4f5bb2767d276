''' <summary>A line (news, step or quote) of a procedure.</summary>
Public Class tramite_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property tramite_id As Integer
    Public Property presupuesto_id As Integer

    Private _Tramite As tramite
    Public Property Tramite As tramite
        Get
            If _Tramite Is Nothing OrElse _Tramite.id <> tramite_id Then _Tramite = PorId(Of tramite)(tramite_id)
            Return _Tramite
        End Get
        Set(value As tramite)
            _Tramite = value
        End Set
    End Property

End Class
