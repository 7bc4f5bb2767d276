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
            Dim filas = Report.DataSource
            ' A query is read once into a list (the grid reads a list or a table).
            If TypeOf filas Is IEnumerable AndAlso Not TypeOf filas Is IList AndAlso Not TypeOf filas Is ComponentModel.IListSource Then filas = New ArrayList(CType(filas, IEnumerable).Cast(Of Object).ToList)
            Grilla.DataSource = New BindingSource With {.DataSource = filas}
        End Sub
    End Class

End Namespace
