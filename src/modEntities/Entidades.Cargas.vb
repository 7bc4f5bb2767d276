Imports MySql.Data.MySqlClient

''' <summary>Helpers the entities share: child lists by a column, and copying a read row into an object.</summary>
Public Module EntidadesCargas

    ''' <summary>The rows of table T whose column equals the value (none when the value is 0).</summary>
    Friend Function PorColumna(Of T As New)(columna As String, valor As Integer, Optional orden As String = "id") As List(Of T)
        If valor = 0 Then Return New List(Of T)
        Return EntidadBase.FillList(Of T)("SELECT * FROM `" & GetType(T).Name & "` WHERE `" & columna & "` = @p0 ORDER BY " & orden, Conn, Trn, valor)
    End Function

    ''' <summary>Copies every property of the source into the target (used by the FillBy... methods that fill Me).</summary>
    Friend Sub Copiar(origen As Object, destino As Object)
        If origen Is Nothing Then Return
        Dim t = origen.GetType
        While t IsNot Nothing AndAlso t IsNot GetType(Object)
            For Each f In t.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly)
                f.SetValue(destino, f.GetValue(origen))
            Next
            t = t.BaseType
        End While
    End Sub

End Module
