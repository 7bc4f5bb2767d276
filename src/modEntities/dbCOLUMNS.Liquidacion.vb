Partial Public Class dbCOLUMNS
    ''' <summary>The decimal places of a numeric column.</summary>
    Public Shared Function getNumericScale(tabla As String, columna As String) As Integer
        Dim s = ClsVariablesSesion.Instancia
        Dim v = EntidadBase.Escalar("SELECT NUMERIC_SCALE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @p0 AND COLUMN_NAME = @p1", s.getConn, s.getTrn, tabla, columna)
        Return If(v Is Nothing OrElse IsDBNull(v), 0, CInt(v))
    End Function
    ''' <summary>The empty value of the column that holds a value like the one given.</summary>
    Public Shared Function getDefaultValue(valor As Object) As Object
        Return If(valor Is Nothing, Nothing, getDefaultValue(valor.GetType))
    End Function
End Class
