Imports modEntities
Imports Xunit

''' <summary>
''' Opens the session on the test database (LOGISTICA_DB, default logistica_test) that the test command
''' creates afresh from the schema. Tests make their own rows.
''' </summary>
Public Class SesionFixture
    Public Sub New()
        Dim db = If(Environment.GetEnvironmentVariable("LOGISTICA_DB"), "logistica_test")
        ClsVariablesSesion.Iniciar("Server=127.0.0.1;Port=3306;Database=" & db & ";Uid=logistica;Pwd=logistica;SslMode=None;AllowPublicKeyRetrieval=true;CharSet=utf8mb4;Convert Zero Datetime=true", 1, 1)
    End Sub
End Class

<CollectionDefinition("db")>
Public Class DbCollection
    Implements ICollectionFixture(Of SesionFixture)
End Class

''' <summary>Rows that several test classes make the same way.</summary>
Friend Module Filas
    ''' <summary>
    ''' A client whose entity (same id) has the e-mail. The entity takes the client's number (one no entity has),
    ''' so neither table's numbering moves into the other's.
    ''' </summary>
    Friend Function ClienteConEntidad(nombre As String, email As String) As cliente
        Dim conn = ClsVariablesSesion.Instancia.getConn
        Dim c As cliente
        Do
            c = New cliente With {.ApeyNom = nombre}
            c.Insert(conn, Nothing)
        Loop While entidad.FillById(c.id, conn, Nothing) IsNot Nothing
        Call New entidad With {.id = c.id, .ApeyNom = c.ApeyNom, .email = email}.Insert(conn, Nothing)
        Return c
    End Function
End Module
