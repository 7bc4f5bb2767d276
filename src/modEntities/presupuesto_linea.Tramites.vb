Partial Public Class presupuesto_linea

    ''' <summary>
    ''' Every new instance starts at 1; Clone copies it.
    ''' </summary>
    Public Property moneda_id As Integer = 1

End Class
