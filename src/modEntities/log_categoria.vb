Imports MySql.Data.MySqlClient

''' <summary>A category of the log.</summary>
Public Class log_categoria
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""

    ''' <summary>The id of the category; a missing one is created.</summary>
    Public Shared Function getLogCategoriaId(nombre As String) As Integer
        Dim c = FillOne(Of log_categoria)("SELECT * FROM log_categoria WHERE nombre = @p0", Conn, Nothing, nombre)
        If c IsNot Nothing Then Return c.id
        Return New log_categoria With {.nombre = nombre}.Insert(Conn, Trn)
    End Function

End Class
