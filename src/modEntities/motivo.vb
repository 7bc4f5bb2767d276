''' <summary>A reason of a communication, in a tree (motivo_padre_id) and of a kind (tipo).</summary>
Public Class motivo
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property motivo_padre_id As Integer
    Public Property tipo As String = ""

    ''' <summary>The id of the reason with that name under that parent; a missing one is added with the kind given.</summary>
    Public Shared Function getMotivoId(nombre As String, padreId As Integer, tipo As String) As Integer
        Dim s = ClsVariablesSesion.Instancia
        Dim m = FillOne(Of motivo)("SELECT * FROM motivo WHERE nombre = @p0 AND motivo_padre_id = @p1", s.getConn, s.getTrn, nombre, padreId)
        If m IsNot Nothing Then Return m.id
        Return New motivo With {.nombre = nombre, .motivo_padre_id = padreId, .tipo = tipo}.Insert(s.getConn, s.getTrn)
    End Function

End Class
