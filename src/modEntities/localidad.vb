''' <summary>
''' A town linked to its province; the province is read on first use and kept, and ToString gives
''' the town's name.
''' </summary>
Public Class localidad
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property provincia_id As Integer

    Private _Provincia As provincia
    Public ReadOnly Property Provincia As provincia
        Get
            ' This uses the session connection with no transaction; when no row matches, an empty
            ' provincia is kept, so later reads do not query again.
            If _Provincia Is Nothing Then _Provincia = If(FillOne(Of provincia)("SELECT * FROM provincia WHERE id = @p0", ClsVariablesSesion.Instancia.getConn, Nothing, provincia_id), New provincia)
            Return _Provincia
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return nombre
    End Function
End Class
