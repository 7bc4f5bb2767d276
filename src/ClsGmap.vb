''' <summary>
''' Empty class with no members.
''' </summary>
Public Class ClsGmap

End Class
