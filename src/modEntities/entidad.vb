Imports MySql.Data.MySqlClient

''' <summary>A person or company the system deals with (clients, users, suppliers); a user is an entity with the same id (usuario inherits it).</summary>
Public Class entidad
    Inherits EntidadBase

    Public Property id As Integer
    Public Overridable Property ApeyNom As String = ""
    Public Property iva As String = "CONSUMIDOR FINAL"
    Public Property cuit As String = ""
    Public Property direccion As String = ""
    Public Property email As String = ""
    Public Property telefono As String = ""

    Public Overrides Function ToString() As String
        Return ApeyNom
    End Function

    Public Shared Function FillById(id As Integer, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As entidad
        Return FillOne(Of entidad)("SELECT * FROM entidad WHERE id = @p0", conn, trn, id)
    End Function

    Public Shared Function FillListByEntidadIds(ids As IEnumerable(Of Integer), conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of entidad)
        Return FillListIn(Of entidad)("id", ids, conn, trn)
    End Function

End Class
