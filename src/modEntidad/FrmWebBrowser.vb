''' <summary>Shows an HTML page (built-in help texts).</summary>
Public Class FrmWebBrowser
    Inherits Form

    ''' <summary>
    ''' With navigation off, links inside the page cannot leave it.
    ''' </summary>
    Friend ReadOnly wbNavegador As New WebBrowser With {.Dock = DockStyle.Fill, .AllowNavigation = False}

    Public Sub New(html As String)
        Text = "Ayuda"
        Size = New Size(800, 600)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(wbNavegador)
        wbNavegador.DocumentText = html
    End Sub

End Class
