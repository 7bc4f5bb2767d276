Imports System.Reflection
Imports MySql.Data.MySqlClient

''' <summary>
''' Base of every entity: one class per table, named as the table, its properties the columns.
''' Insert, Update, Delete and InsertUpdate write the properties whose names are columns of the table;
''' the Fill helpers read rows into the class by column name. Everything runs with parameters on the
''' connection and transaction the caller passes.
''' </summary>
Public MustInherit Class EntidadBase

    ''' <summary>N: unchanged, I: new, U: modified, D: to delete (E is used by some screens as deleted).</summary>
    Public Property EstadoFila As String = "N"

    ''' <summary>
    ''' Column names per table, shared by every entity type and kept for the life of the process.
    ''' Keys ignore case, and columns added to a table after its first read are not seen until the
    ''' process restarts.
    ''' </summary>
    Private Shared ReadOnly _columnas As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)

    Protected Overridable ReadOnly Property NombreTabla As String
        Get
            ' The runtime class name, so a subclass named agenda_ruta reads and writes table
            ' agenda_ruta. Override this when the class and table names differ.
            Return Me.GetType.Name
        End Get
    End Property

    Public Shared Function Columnas(tabla As String, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of String)
        ' The lock makes the check, the query and the store one step, so two threads asking for
        ' the same new table run a single query.
        SyncLock _columnas
            If Not _columnas.ContainsKey(tabla) Then
                Dim lst As New List(Of String)
                ' Columns of the database the connection currently uses, in table order. A table
                ' that does not exist yields an empty list, which is cached like any other.
                Using cmd As New MySqlCommand("SELECT COLUMN_NAME FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @t ORDER BY ORDINAL_POSITION", conn, trn)
                    cmd.Parameters.AddWithValue("@t", tabla)
                    Using r = cmd.ExecuteReader()
                        While r.Read() : lst.Add(r.GetString(0)) : End While
                    End Using
                End Using
                ' An empty list is stored too, so a table missing at first read is not queried
                ' again.
                _columnas(tabla) = lst
            End If
            Return _columnas(tabla)
        End SyncLock
    End Function

    Private Function PropiedadesColumna(conn As MySqlConnection, trn As MySqlTransaction) As List(Of PropertyInfo)
        Dim cols = Columnas(NombreTabla, conn, trn)
        ' Maps each column to a public instance property of the same name, ignoring case, and
        ' keeps the column order. Properties with no matching column, such as vVehiculo or
        ' EstadoFila, are never written, and columns with no property are left to their database
        ' default.
        Return cols.Select(Function(c) Me.GetType.GetProperty(c, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)) _
                   .Where(Function(p) p IsNot Nothing AndAlso p.CanRead AndAlso p.GetIndexParameters.Length = 0).ToList
    End Function

    Private Shared Function ValorDb(v As Object) As Object
        ' Nothing becomes SQL NULL, so an unset String or a Nullable property without a value
        ' writes NULL. A Char is sent as its one-character string.
        If v Is Nothing Then Return DBNull.Value
        If TypeOf v Is Char Then Return v.ToString
        Return v
    End Function

    Public Overridable Function Insert(conn As MySqlConnection, trn As MySqlTransaction) As Integer
        Dim props = PropiedadesColumna(conn, trn)
        Dim idProp = props.FirstOrDefault(Function(p) p.Name.Equals("id", StringComparison.OrdinalIgnoreCase))
        ' An id of 0, or a Nullable id holding Nothing (the If turns it into 0), is left out of
        ' the column list so the database assigns the key. A nonzero id is inserted as given.
        If idProp IsNot Nothing AndAlso CLng(If(idProp.GetValue(Me), 0)) = 0 Then props.Remove(idProp)
        Using cmd As New MySqlCommand("", conn, trn)
            ' For an agenda_ruta_linea with id 0 and columns id, agenda_ruta_id, zona_id and
            ' horario, this gives INSERT INTO `agenda_ruta_linea`
            ' (`agenda_ruta_id`,`zona_id`,`horario`) VALUES (@agenda_ruta_id,@zona_id,@horario).
            cmd.CommandText = "INSERT INTO `" & NombreTabla & "` (" & String.Join(",", props.Select(Function(p) "`" & p.Name & "`")) & ") VALUES (" &
                              String.Join(",", props.Select(Function(p) "@" & p.Name)) & ")"
            For Each p In props : cmd.Parameters.AddWithValue("@" & p.Name, ValorDb(p.GetValue(Me))) : Next
            cmd.ExecuteNonQuery()
            ' Only when the id was left out is the generated key read back and converted to the
            ' property's own type.
            If idProp IsNot Nothing AndAlso props.Contains(idProp) = False Then
                idProp.SetValue(Me, Convertir(cmd.LastInsertedId, idProp.PropertyType))
            End If
        End Using
        EstadoFila = "N"
        ' Returns the id now on the object, either generated or the one given, and returns 0 for a
        ' class with no id property.
        Return If(idProp Is Nothing, 0, CInt(idProp.GetValue(Me)))
    End Function

    Public Overridable Sub Update(conn As MySqlConnection, trn As MySqlTransaction)
        Dim props = PropiedadesColumna(conn, trn)
        ' The id is kept out of the SET list but stays in props. The loop below therefore still
        ' adds @id, which the WHERE clause uses.
        Dim sets = props.Where(Function(p) Not p.Name.Equals("id", StringComparison.OrdinalIgnoreCase)).ToList
        Using cmd As New MySqlCommand("UPDATE `" & NombreTabla & "` SET " & String.Join(",", sets.Select(Function(p) "`" & p.Name & "`=@" & p.Name)) & " WHERE id=@id", conn, trn)
            For Each p In props : cmd.Parameters.AddWithValue("@" & p.Name, ValorDb(p.GetValue(Me))) : Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Overridable Sub Delete(conn As MySqlConnection, trn As MySqlTransaction)
        Using cmd As New MySqlCommand("DELETE FROM `" & NombreTabla & "` WHERE id=@id", conn, trn)
            ' Looks up the property named exactly "id", unlike the case-insensitive column
            ' matching used by Insert and Update.
            cmd.Parameters.AddWithValue("@id", Me.GetType.GetProperty("id").GetValue(Me))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Inserts when the id is 0, otherwise updates; returns the id.</summary>
    Public Overridable Function InsertUpdate(conn As MySqlConnection, trn As MySqlTransaction) As Integer
        ' Decides from the id alone: a nonzero id whose row does not exist is updated, which
        ' affects no rows, rather than inserted.
        Dim id = CInt(Me.GetType.GetProperty("id").GetValue(Me))
        If id = 0 Then Return Insert(conn, trn)
        Update(conn, trn)
        Return id
    End Function

    ''' <summary>A value of the "adicionales" column (see adicional); "" when missing.</summary>
    Public Function getAdicional(clave As String) As String
        ' An entity without an adicionales property, or with an empty one, reads as an empty
        ' store, so the result is "".
        Return adicional.getValor(CStr(Me.GetType.GetProperty("adicionales")?.GetValue(Me)), clave)
    End Function

    Public Sub setAdicional(clave As String, valor As Object)
        Dim p = Me.GetType.GetProperty("adicionales")
        ' Rewrites the whole JSON text in memory. The change reaches the database only on the next
        ' Update or Insert.
        p.SetValue(Me, adicional.setValor(CStr(p.GetValue(Me)), clave, valor))
    End Sub

    ''' <summary>The row of table T with the id on the session's connection, or an empty T (for relations that are never Nothing).</summary>
    Public Shared Function PorId(Of T As New)(id As Integer) As T
        ' Id 0 returns a new T without querying the database.
        If id = 0 Then Return New T
        Dim s = ClsVariablesSesion.Instancia
        ' A missing row also yields a new T, so callers can read its properties without a Nothing
        ' check.
        Return If(FillOne(Of T)("SELECT * FROM `" & GetType(T).Name & "` WHERE id = @p0", s.getConn, s.getTrn, id), New T)
    End Function

    ''' <summary>Fills this object with the first row of the SELECT; False (and unchanged) when there is none.</summary>
    Protected Function Llenar(sql As String, conn As MySqlConnection, trn As MySqlTransaction, ParamArray params() As Object) As Boolean
        Using cmd = Comando(sql, conn, trn, params), r = cmd.ExecuteReader()
            ' With no row, nothing is assigned and EstadoFila keeps its value.
            If Not r.Read() Then Return False
            For i = 0 To r.FieldCount - 1
                Dim p = Me.GetType.GetProperty(r.GetName(i), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                ' A column with no matching writable property is skipped. Unlike Cargar, a
                ' conversion failure here is not caught.
                If p IsNot Nothing AndAlso p.CanWrite AndAlso p.GetIndexParameters.Length = 0 Then p.SetValue(Me, Convertir(r.GetValue(i), p.PropertyType))
            Next
        End Using
        EstadoFila = "N"
        Return True
    End Function

#Region "Lectura"
    Public Shared Function Convertir(v As Object, t As Type) As Object
        ' tb is the type without its Nullable wrapper: Integer? gives Integer.
        Dim tb = If(Nullable.GetUnderlyingType(t), t)
        If v Is Nothing OrElse IsDBNull(v) Then
            ' NULL becomes 0, False or the type's default for a plain value type, and Nothing for
            ' a Nullable or a reference type.
            If t.IsValueType AndAlso Nullable.GetUnderlyingType(t) Is Nothing Then Return Activator.CreateInstance(t)
            Return Nothing
        End If
        If tb.IsAssignableFrom(v.GetType) Then Return v
        ' A tinyint 1 or the text "1" both give True, and 0 gives False. Text passes through Val
        ' first, so "abc" gives False.
        If tb Is GetType(Boolean) Then Return CBool(Convert.ToInt64(If(TypeOf v Is String, Val(v), v)) <> 0)
        ' An empty text becomes a space, because a Char cannot be empty.
        If tb Is GetType(Char) Then Dim s = v.ToString : Return If(s.Length > 0, s(0), " "c)
        If tb Is GetType(Date) AndAlso TypeOf v Is MySql.Data.Types.MySqlDateTime Then Return CType(v, MySql.Data.Types.MySqlDateTime).GetDateTime
        If tb Is GetType(TimeSpan) AndAlso TypeOf v Is Date Then Return CDate(v).TimeOfDay
        ' A TIME value read into a Date lands on the day of Date.MinValue: 08:30 becomes
        ' Date.MinValue at 08:30.
        If tb Is GetType(Date) AndAlso TypeOf v Is TimeSpan Then Return Date.MinValue.Add(CType(v, TimeSpan))
        ' Other cases convert with the invariant culture, for example a Decimal into an Integer or
        ' a number into a String.
        Return Convert.ChangeType(v, tb, Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Shared Function Cargar(Of T As New)(r As IDataRecord) As T
        Dim o As New T
        For i = 0 To r.FieldCount - 1
            Dim p = GetType(T).GetProperty(r.GetName(i), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            ' Columns with no writable, non-indexed property of the same name are skipped, so a
            ' SELECT * may carry extra columns.
            If p Is Nothing OrElse Not p.CanWrite OrElse p.GetIndexParameters.Length > 0 Then Continue For
            Try
                p.SetValue(o, Convertir(r.GetValue(i), p.PropertyType))
            Catch ex As MySql.Data.Types.MySqlConversionException
                ' A value the reader cannot convert leaves the property at its default (0, False
                ' or Nothing) instead of failing the whole list.
                p.SetValue(o, Convertir(Nothing, p.PropertyType))
            End Try
        Next
        Dim e = TryCast(o, EntidadBase)
        ' Objects read from the database start as unchanged ("N").
        If e IsNot Nothing Then e.EstadoFila = "N"
        Return o
    End Function

    Private Shared Function Comando(sql As String, conn As MySqlConnection, trn As MySqlTransaction, params() As Object) As MySqlCommand
        Dim cmd As New MySqlCommand(sql, conn, trn)
        For i = 0 To params.Length - 1
            ' Parameters are named by position: the first value is @p0, the second @p1, and so on.
            ' Nothing is sent as NULL.
            cmd.Parameters.AddWithValue("@p" & i, ValorDb(params(i)))
        Next
        Return cmd
    End Function

    ''' <summary>Rows of a SELECT whose parameters are named @p0, @p1, ... in the order given.</summary>
    Public Shared Function FillList(Of T As New)(sql As String, conn As MySqlConnection, trn As MySqlTransaction, ParamArray params() As Object) As List(Of T)
        Dim lst As New List(Of T)
        Using cmd = Comando(sql, conn, trn, params), r = cmd.ExecuteReader()
            ' Each row becomes a new T through Cargar, in the order the SELECT returns them.
            While r.Read() : lst.Add(Cargar(Of T)(r)) : End While
        End Using
        Return lst
    End Function

    Public Shared Function FillOne(Of T As New)(sql As String, conn As MySqlConnection, trn As MySqlTransaction, ParamArray params() As Object) As T
        ' Reads every row and keeps the first; with no rows it returns Nothing for a class. Put a
        ' LIMIT in the SQL when many rows may match.
        Return FillList(Of T)(sql, conn, trn, params).FirstOrDefault
    End Function

    ''' <summary>Rows of table T whose column is one of the ids (an empty list gives no rows).</summary>
    Public Shared Function FillListIn(Of T As New)(columna As String, ids As IEnumerable(Of Integer), conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing, Optional extra As String = "") As List(Of T)
        ' Nothing counts as no ids, and duplicates are dropped. {5, 5, 9} gives IN (@p0,@p1) bound
        ' to 5 and 9.
        Dim lista = If(ids, New List(Of Integer)).Distinct.ToList
        ' Returns before querying, since an IN with no values is not valid SQL.
        If lista.Count = 0 Then Return New List(Of T)
        Dim nombres = lista.Select(Function(x, i) "@p" & i)
        ' extra is appended as given right after the IN list, so it must start with a space, as in
        ' " ORDER BY id".
        Return FillList(Of T)("SELECT * FROM `" & GetType(T).Name & "` WHERE `" & columna & "` IN (" & String.Join(",", nombres) & ")" & extra, conn, trn, lista.Cast(Of Object).ToArray)
    End Function

    Public Shared Function Ejecutar(sql As String, conn As MySqlConnection, trn As MySqlTransaction, ParamArray params() As Object) As Integer
        Using cmd = Comando(sql, conn, trn, params)
            ' Returns the number of rows the statement affected.
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Shared Function Escalar(sql As String, conn As MySqlConnection, trn As MySqlTransaction, ParamArray params() As Object) As Object
        Using cmd = Comando(sql, conn, trn, params)
            ' The first column of the first row, or Nothing when there are no rows.
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Shared Function LlenarTabla(sql As String, conn As MySqlConnection, trn As MySqlTransaction, ParamArray params() As Object) As DataTable
        Dim dt As New DataTable
        Using cmd = Comando(sql, conn, trn, params), da As New MySqlDataAdapter(cmd)
            ' The adapter takes its column names and types from the result, so the table needs no
            ' schema beforehand.
            da.Fill(dt)
        End Using
        Return dt
    End Function
#End Region

End Class
