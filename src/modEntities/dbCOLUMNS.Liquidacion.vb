Partial Public Class dbCOLUMNS
    ''' <summary>The decimal places of a numeric column.</summary>
    Public Shared Function getNumericScale(tabla As String, columna As String) As Integer
        Dim s = ClsVariablesSesion.Instancia
        Dim v = EntidadBase.Escalar("SELECT NUMERIC_SCALE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @p0 AND COLUMN_NAME = @p1", s.getConn, s.getTrn, tabla, columna)
        Return If(v Is Nothing OrElse IsDBNull(v), 0, CInt(v))
    End Function
End Class
