Imports MySql.Data.MySqlClient

''' <summary>A kind of stock movement (nombre) and its direction (tipo INGRESO or EGRESO).</summary>
Public Class movimiento_estado
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property tipo As String = ""

    ''' <summary>The id of the state; a missing one is created.</summary>
    Public Shared Function getIdEstado(nombre As String, tipo As String) As Integer
        Dim e = FillOne(Of movimiento_estado)("SELECT * FROM movimiento_estado WHERE nombre = @p0 AND tipo = @p1", Conn, Trn, nombre, tipo)
        If e IsNot Nothing Then Return e.id
        Return New movimiento_estado With {.nombre = nombre, .tipo = tipo}.Insert(Conn, Trn)
    End Function

End Class
