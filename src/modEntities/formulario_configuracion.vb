Imports MySql.Data.MySqlClient

''' <summary>The settings of a screen, by its name: a JSON text and adicionales.</summary>
Public Class formulario_configuracion
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre_form As String = ""
    Public Property json As String = ""
    Public Property adicionales As String = ""

    ''' <summary>A setting of a screen (a key of its adicionales), "" when it has none; read on the session's connection when none is given.</summary>
    Public Shared Function vGetPropiedad(formulario As String, propiedad As String, conn As MySqlConnection, trn As MySqlTransaction) As String
        Dim conf = FillOne(Of formulario_configuracion)("SELECT * FROM formulario_configuracion WHERE nombre_form = @p0", If(conn, ClsVariablesSesion.Instancia.getConn), trn, formulario)
        Return If(conf Is Nothing, "", conf.getAdicional(propiedad))
    End Function

End Class
