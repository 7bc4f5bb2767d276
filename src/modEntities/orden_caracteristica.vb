Imports MySql.Data.MySqlClient

''' <summary>A characteristic (warning, SMS sent, ...) put on a work order, open until it gets its end date.</summary>
Public Class orden_caracteristica
    Inherits EntidadBase

    Public Property id As Integer
    Public Property orden_id As Integer
    Public Property caracteristica_id As Integer
    ''' <summary>
    ''' Defaults to 1/1/1900, not Date.MinValue, so an unset start date reads as that value.
    ''' </summary>
    Public Property inicio As DateTime = #1/1/1900#
    ''' <summary>
    ''' Stays at the 1/1/1900 default while the characteristic is open, until an end date is set.
    ''' </summary>
    Public Property fin As DateTime = #1/1/1900#
    Private _observacion_inicio As String = "", _observacion_fin As String = ""
    Public Property observacion_inicio As String
        Get
            Return _observacion_inicio
        End Get
        Set(value As String)
            ' Nothing is turned into an empty string, so the getter never returns Nothing;
            ' observacion_fin does the same.
            _observacion_inicio = If(value, "")
        End Set
    End Property
    Public Property observacion_fin As String
        Get
            Return _observacion_fin
        End Get
        Set(value As String)
            _observacion_fin = If(value, "")
        End Set
    End Property
    Public Property usuario_inicio_id As Integer
    Public Property usuario_fin_id As Integer

    Private _Caracteristica As caracteristica
    Public Property Caracteristica As caracteristica
        Get
            ' Reloads when nothing is cached or when caracteristica_id was changed since; e.g. a
            ' cached id 3 with caracteristica_id set to 5 triggers a lookup of 5.
            If _Caracteristica Is Nothing OrElse _Caracteristica.id <> caracteristica_id Then _Caracteristica = PorId(Of caracteristica)(caracteristica_id)
            Return _Caracteristica
        End Get
        Set(value As caracteristica)
            _Caracteristica = value
            ' Keeps the id in step with the object so the getter's id check does not reload it;
            ' assigning Nothing sets the id to 0.
            caracteristica_id = If(value Is Nothing, 0, value.id)
        End Set
    End Property

    Public Sub FillByorden_caracteristica(id As Integer, conn As MySqlConnection)
        ' Copies the values of the single matching row onto this instance rather than returning a
        ' new one, inside the session transaction Trn.
        Copiar(FillOne(Of orden_caracteristica)("SELECT * FROM orden_caracteristica WHERE id = @p0", conn, Trn, id), Me)
    End Sub

End Class
