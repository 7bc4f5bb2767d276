''' <summary>Constants shared by the modules.</summary>
Public Class ClsConstantes
End Class
