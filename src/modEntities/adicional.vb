Imports System.Web.Script.Serialization

''' <summary>
''' The key/value store of an entity's "adicionales" column: a JSON object of text values
''' (the extra data a table keeps without a column of its own, such as the tyre data of a check-in).
''' </summary>
Partial Public Class adicional

    Private Shared ReadOnly Json As New JavaScriptSerializer

    Public Shared Function Leer(adicionales As String) As Dictionary(Of String, String)
        If String.IsNullOrWhiteSpace(adicionales) Then Return New Dictionary(Of String, String)
        Return Json.Deserialize(Of Dictionary(Of String, String))(adicionales)
    End Function

    ''' <summary>The value under the key, or "" when there is none.</summary>
    Public Shared Function getValor(adicionales As String, clave As String) As String
        Dim d = Leer(adicionales)
        Return If(d.ContainsKey(clave), d(clave), "")
    End Function

    ''' <summary>The text of the column with the key set to the value (Nothing removes it); a number is written with a dot,
    ''' as its readers (Val) read it whatever the culture.</summary>
    Public Shared Function setValor(adicionales As String, clave As String, valor As Object) As String
        Dim d = Leer(adicionales)
        If valor Is Nothing Then d.Remove(clave) Else d(clave) = If(TypeOf valor Is Date, CStr(valor), Convert.ToString(valor, Globalization.CultureInfo.InvariantCulture))
        Return Json.Serialize(d)
    End Function

End Class
