Partial Public Class retencion
    ''' <summary>"SUFRIDA" (withheld from us) or "EFECTUADA".</summary>
    Public Property tipo As String = ""
End Class
