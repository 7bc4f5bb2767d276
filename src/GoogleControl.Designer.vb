Partial Class GoogleControl
    Inherits System.Windows.Forms.UserControl

    Private WebBrowser1 As System.Windows.Forms.WebBrowser
    Private StatusStrip1 As System.Windows.Forms.StatusStrip
    Private StatusButtonDelete As System.Windows.Forms.ToolStripButton
    Private StatusLabelLatLng As System.Windows.Forms.ToolStripStatusLabel

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'GoogleControl
        '
        Me.Name = "GoogleControl"
        Me.Size = New System.Drawing.Size(331, 223)
        Me.ResumeLayout(False)

    End Sub
End Class
