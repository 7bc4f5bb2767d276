Imports System.IO
Imports System.Text

''' <summary>Reports as files: a report's rows written out as a plain PDF (the stand-in renders no page layout).</summary>
Public Class ClsReportes

    ''' <summary>The rows of the report's DataSource (a DataTable or a list of objects), a line each, as PDF pages titled with the name.</summary>
    Public Shared Function ReporteToPDFBytes(reporte As Telerik.Reporting.Report, nombre As String) As Byte()
        ' The title and a blank line always come first, so a report with no rows still gives a
        ' one-page PDF with its name.
        Dim lineas As New List(Of String) From {nombre, ""}
        ' With no report or no DataSource, neither branch below matches and only the title is
        ' written.
        Dim ds = reporte?.DataSource
        If TypeOf ds Is DataTable Then
            Dim t = CType(ds, DataTable)
            ' A header line of column names, then one line per row with its values joined by " |
            ' ".
            lineas.Add(String.Join(" | ", t.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
            lineas.AddRange(t.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" | ", r.ItemArray.Select(Function(v) Convert.ToString(v)))))
        ElseIf TypeOf ds Is IEnumerable Then
            For Each o In CType(ds, IEnumerable)
                ' Properties are read per object, so mixed types work; only non-indexed primitive,
                ' String, Decimal and Date properties are printed, as Name: value.
                Dim props = o.GetType.GetProperties.Where(Function(p) p.GetIndexParameters.Length = 0 AndAlso (p.PropertyType.IsPrimitive OrElse {GetType(String), GetType(Decimal), GetType(Date)}.Contains(p.PropertyType)))
                lineas.Add(String.Join(" | ", props.Select(Function(p) p.Name & ": " & Convert.ToString(p.GetValue(o)))))
            Next
        End If
        Return Pdf(lineas)
    End Function

    ''' <summary>A PDF of A4 pages with the lines in Helvetica 9, 70 a page.</summary>
    Private Shared Function Pdf(lineas As List(Of String)) As Byte()
        Dim enc = Encoding.GetEncoding(28591)
        ' The lines are cut into pages of 70, and Math.Max keeps at least one page; for example
        ' 150 lines give Ceiling(150/70) = 3 pages of 70, 70 and 10.
        Dim paginas = Enumerable.Range(0, Math.Max(1, CInt(Math.Ceiling(lineas.Count / 70.0)))).Select(Function(i) lineas.Skip(i * 70).Take(70)).ToList
        ' Object numbers are index + 1: catalog 1, page tree 2, font 3, then page i is object 4 +
        ' 2i and its content stream 5 + 2i, as Kids expects.
        Dim objetos As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [" & String.Join(" ", paginas.Select(Function(p, i) (4 + i * 2) & " 0 R")) & "] /Count " & paginas.Count & " >>",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"}
        For Each p In paginas
            ' The text starts at (40, 800) with 11-point leading, and T* moves down after each
            ' line, so 70 lines end at 30 points; backslashes and parentheses are escaped for PDF
            ' literal strings.
            Dim texto = "BT /F1 9 Tf 11 TL 40 800 Td " & String.Join(" ", p.Select(Function(l) "(" & l.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") Tj T*")) & " ET"
            ' The page goes in at index Count, so it is object Count + 1 and its stream, added
            ' next, is Count + 2.
            objetos.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (objetos.Count + 2) & " 0 R >>")
            ' Length counts bytes in the same encoding the writer uses, so it matches the stream
            ' written.
            objetos.Add("<< /Length " & enc.GetByteCount(texto) & " >>" & vbLf & "stream" & vbLf & texto & vbLf & "endstream")
        Next
        Using ms As New MemoryStream
            Dim escribir = Sub(s As String)
                               Dim b = enc.GetBytes(s)
                               ms.Write(b, 0, b.Length)
                           End Sub
            escribir("%PDF-1.4" & vbLf)
            Dim posiciones As New List(Of Long)
            For i = 0 To objetos.Count - 1
                ' Each object's byte offset is kept for the xref table.
                posiciones.Add(ms.Position)
                escribir((i + 1) & " 0 obj" & vbLf & objetos(i) & vbLf & "endobj" & vbLf)
            Next
            Dim xref = ms.Position
            ' Entry 0 is the free head of the table, so Size and the count are one more than the
            ' objects.
            escribir("xref" & vbLf & "0 " & (objetos.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
            ' Each entry is 10 digits, " 00000 n " and a line feed, exactly the 20 bytes an xref
            ' entry takes.
            posiciones.ForEach(Sub(x) escribir(x.ToString("0000000000") & " 00000 n " & vbLf))
            ' startxref gives the xref offset so a reader can find the table from the end of the
            ' file.
            escribir("trailer" & vbLf & "<< /Size " & (objetos.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            Return ms.ToArray
        End Using
    End Function

End Class
