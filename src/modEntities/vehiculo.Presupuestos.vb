Imports MySql.Data.MySqlClient

Partial Public Class vehiculo

    ''' <summary>Fills this vehicle with the one of the plate (spaces and case ignored); False, and unchanged, when there is none.</summary>
    Public Function FillByPatente(patente As String, conn As MySqlConnection, Optional soloActivos As Object = Nothing) As Boolean
        Return Llenar("SELECT * FROM vehiculo WHERE UPPER(REPLACE(chapa, ' ', '')) = @p0" & If(soloActivos IsNot Nothing AndAlso CBool(soloActivos), " AND activo = 1", "") & " ORDER BY id LIMIT 1",
                      conn, ClsVariablesSesion.Instancia.getTrn, If(patente, "").Replace(" ", "").Trim.ToUpper)
    End Function

End Class
