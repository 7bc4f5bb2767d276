''' <summary>The differences between two copies of an object: each plain property whose value changed, as "name: before->after".</summary>
Public Class ClsDiffObject

    Public ReadOnly Property lstDiferencias As New List(Of String)

    Public Sub New(antes As Object, despues As Object)
        ' Either copy missing leaves the list empty, so vDiferenciasEnLinea gives an empty string.
        If antes Is Nothing OrElse despues Is Nothing Then Return
        For Each p In antes.GetType.GetProperties.Where(Function(x) x.CanRead AndAlso x.CanWrite AndAlso x.GetIndexParameters.Length = 0)
            Dim t = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
            ' Enums, nested objects and collections are skipped; only primitives, strings, Decimal
            ' and Date, nullable or not, are compared.
            If Not (t.IsPrimitive OrElse t Is GetType(String) OrElse t Is GetType(Decimal) OrElse t Is GetType(Date)) Then Continue For
            Dim q = despues.GetType.GetProperty(p.Name)
            If q Is Nothing Then Continue For
            ' Values are compared as text, so Nothing and an empty string count as equal.
            Dim a = Convert.ToString(p.GetValue(antes)), d = Convert.ToString(q.GetValue(despues))
            If a <> d Then lstDiferencias.Add(p.Name & ": " & a & "->" & d)
        Next
    End Sub

    Public ReadOnly Property vDiferenciasEnLinea As String
        Get
            Return String.Join(", ", lstDiferencias)
        End Get
    End Property

End Class
