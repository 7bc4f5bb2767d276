''' <summary>
''' Shows a report: the caller sets ReportViewer1.Report, calls RefreshReport and shows the form.
''' </summary>
Public Class FrmConsultaReports
    Inherits Form

    Public ReadOnly ReportViewer1 As New Telerik.ReportViewer.WinForms.ReportViewer With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Reporte"
        Size = New Size(900, 600)
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(ReportViewer1)
    End Sub
End Class
