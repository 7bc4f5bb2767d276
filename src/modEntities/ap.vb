''' <summary>A value with the key it is ordered by.</summary>
Public Class ap(Of T1, T2)

    Public Property x As T1
    Public Property orden As T2

    Public Sub New(x As T1, orden As T2)
        Me.x = x
        Me.orden = orden
    End Sub

End Class
