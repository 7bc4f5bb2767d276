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
