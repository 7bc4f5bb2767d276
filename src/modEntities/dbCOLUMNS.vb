''' <summary>Column helpers: the value a column holds when nothing was set in it.</summary>
Public Class dbCOLUMNS

    ''' <summary>The empty value of a column type; for dates 1900-01-01 00:00, which the code reads as "no date".</summary>
    Public Shared Function getDefaultValue(t As Type) As Object
        If t Is GetType(Date) Then Return FechaVacia
        If t Is GetType(String) Then Return ""
        If t.IsValueType Then Return Activator.CreateInstance(t)
        Return Nothing
    End Function

    Public Shared ReadOnly FechaVacia As New Date(1900, 1, 1)

End Class
