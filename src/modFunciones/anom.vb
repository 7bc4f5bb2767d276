''' <summary>Three values held together (a row for FrmGrillaConBuscador).</summary>
Public Class anom(Of T1, T2, T3)
    Public Property Valor1 As T1
    Public Property Valor2 As T2
    Public Property Valor3 As T3
    Public Sub New(a As T1, b As T2, c As T3)
        Valor1 = a : Valor2 = b : Valor3 = c
    End Sub
End Class
