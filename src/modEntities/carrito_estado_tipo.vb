Imports MySql.Data.MySqlClient

''' <summary>A state a cart goes through (nombre) and what it means to the system (efecto: PAGADO, FACTURADO, ...).</summary>
Public Class carrito_estado_tipo
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property efecto As String = ""

    Public Shared Function getIdTipo(nombre As String) As Integer
        Return CInt(If(Escalar("SELECT id FROM carrito_estado_tipo WHERE nombre = @p0", Conn, Trn, nombre), 0))
    End Function

    Public Shared Function getIdEfecto(efecto As String) As Integer
        Return CInt(If(Escalar("SELECT id FROM carrito_estado_tipo WHERE efecto = @p0", Conn, Trn, efecto), 0))
    End Function

End Class
