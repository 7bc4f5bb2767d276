Partial Public Class usuario

    ''' <summary>The password a supervisor types to authorize an action (FrmAutorizar).</summary>
    Public Property clave As String = ""

End Class
