''' <summary>Table helpers: the columns of a table, and copying a row object's columns onto another.</summary>
Public Class dbTABLAS

    ''' <summary>A column of a table, as information_schema names it.</summary>
    Public Class Columna
        Public Property COLUMN_NAME As String
    End Class

    Public Shared Function lstColumnas(tabla As String) As List(Of Columna)
        Return EntidadBase.Columnas(tabla, ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn).Select(Function(c) New Columna With {.COLUMN_NAME = c}).ToList
    End Function

    ''' <summary>Copies the values of the table's columns from origen to destino (where both have the property).</summary>
    Public Shared Sub Clone(origen As Object, tabla As String, destino As Object)
        For Each c In lstColumnas(tabla)
            Dim po = origen.GetType.GetProperty(c.COLUMN_NAME), pd = destino.GetType.GetProperty(c.COLUMN_NAME)
            If po IsNot Nothing AndAlso po.CanRead AndAlso pd IsNot Nothing AndAlso pd.CanWrite Then pd.SetValue(destino, po.GetValue(origen))
        Next
    End Sub

End Class
