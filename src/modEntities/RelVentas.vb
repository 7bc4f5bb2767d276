Imports MySql.Data.MySqlClient

''' <summary>Loading of the relations of the sales entities (on the session's connection and open transaction).</summary>
Friend Module RelVentas

    Friend Function Conn() As MySqlConnection
        Return ClsVariablesSesion.Instancia.getConn
    End Function

    Friend Function Trn() As MySqlTransaction
        Return ClsVariablesSesion.Instancia.getTrn
    End Function

    ''' <summary>The row of table T with the id, or an empty object when there is none.</summary>
    Friend Function Uno(Of T As {EntidadBase, New})(id As Integer) As T
        If id = 0 Then Return New T
        Return If(EntidadBase.FillOne(Of T)("SELECT * FROM `" & GetType(T).Name & "` WHERE id = @p0", Conn, Trn, id), New T)
    End Function

    ''' <summary>The rows of table T whose column holds the id (none for id 0).</summary>
    Friend Function Hijos(Of T As {EntidadBase, New})(columna As String, id As Integer) As List(Of T)
        If id = 0 Then Return New List(Of T)
        Return EntidadBase.FillList(Of T)("SELECT * FROM `" & GetType(T).Name & "` WHERE `" & columna & "` = @p0 ORDER BY id", Conn, Trn, id)
    End Function

    ''' <summary>True when the cached relation must be (re)read for the id.</summary>
    Friend Function Recargar(obj As Object, id As Integer) As Boolean
        Return obj Is Nothing OrElse (id <> 0 AndAlso CInt(obj.id) <> id)
    End Function

    ''' <summary>A copy of the row as a new one (id and pago_id 0).</summary>
    Friend Function Copia(Of T As EntidadBase)(o As T) As T
        Dim c = CType(GetType(Object).GetMethod("MemberwiseClone", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(o, Nothing), T)
        For Each n In {"id", "pago_id"}
            Dim p = GetType(T).GetProperty(n)
            If p IsNot Nothing Then p.SetValue(c, 0)
        Next
        Return c
    End Function

End Module
