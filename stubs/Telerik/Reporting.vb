' Stand-in for Telerik Reporting (Telerik.Reporting.Report) and its WinForms viewer
' (Telerik.ReportViewer.WinForms.ReportViewer), which no registry here serves. A report keeps the rows its
' CargarDatos read; the viewer lists them in a grid (no page layout is rendered).
Namespace Telerik.Reporting

    Public Class Report
        ''' <summary>The report's rows: a DataTable or a list of objects.</summary>
        Public Property DataSource As Object
    End Class

End Namespace

Namespace Telerik.ReportViewer.WinForms

    Public Class ReportViewer
        Inherits UserControl

        Public Property Report As Telerik.Reporting.Report
        Friend ReadOnly Grilla As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells}

        Public Sub New()
            Controls.Add(Grilla)
        End Sub

        ''' <summary>Shows the rows of the report's DataSource.</summary>
        Public Sub RefreshReport()
            Grilla.DataSource = Nothing
            If Report Is Nothing OrElse Report.DataSource Is Nothing Then Return
            Grilla.DataSource = New BindingSource With {.DataSource = Report.DataSource}
        End Sub
    End Class

End Namespace
