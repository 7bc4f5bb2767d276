Imports System.Globalization
Imports System.IO

''' <summary>Small helpers shared by the screens: padding, numeric keys, combos, dates, images, progress and export.</summary>
Public Class FuncUtiles

    ''' <summary>An id (a number or a text) and a text, for the lists that fill combos.</summary>
    Public Class datoCadena
        Public Property id As Object
        Public Property valor As String
        Public Overrides Function ToString() As String
            Return valor
        End Function
    End Class

    ''' <summary>The value padded on the left to the length with the fill character (zeros by default).</summary>
    Public Shared Function CerosAIzq(valor As Object, Optional largo As Integer = 8, Optional relleno As Object = "0", Optional recortar As Boolean = False) As String
        Dim s = CStr(If(valor, "")).Trim
        Dim c = CStr(If(relleno, "0"))
        Return s.PadLeft(largo, If(c.Length > 0, c(0), "0"c))
    End Function

    ''' <summary>
    ''' Filters a key typed into a numeric text box: digits, control keys, one decimal separator (either '.' or ','
    ''' becomes the culture's), a leading minus when negatives are allowed, and no more decimals than given.
    ''' Returns the key to keep, or Chr(0) to drop it.
    ''' </summary>
    Public Shared Function contDecimal(sender As Object, tecla As Char, permiteNegativo As Boolean, decimales As Integer) As Char
        Dim txt = TryCast(sender, TextBoxBase)
        Dim texto = If(txt Is Nothing, "", txt.Text)
        Dim sep = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator(0)
        If Char.IsControl(tecla) Then Return tecla
        If tecla = "."c OrElse tecla = ","c Then
            If decimales <= 0 OrElse texto.Contains(sep) Then Return Chr(0)
            Return sep
        End If
        If tecla = "-"c Then
            If Not permiteNegativo OrElse texto.Contains("-") OrElse (txt IsNot Nothing AndAlso txt.SelectionStart > 0) Then Return Chr(0)
            Return tecla
        End If
        If Not Char.IsDigit(tecla) Then Return Chr(0)
        Dim pos = texto.IndexOf(sep)
        If pos >= 0 AndAlso txt IsNot Nothing AndAlso txt.SelectionStart > pos AndAlso txt.SelectionLength = 0 AndAlso texto.Length - pos - 1 >= decimales Then Return Chr(0)
        Return tecla
    End Function

    ''' <summary>Widens the combo's drop-down to its widest item.</summary>
    Public Shared Sub cbxAjustaAncho(cbx As ComboBox)
        Dim ancho = cbx.Width
        Using g = cbx.CreateGraphics
            For Each item In cbx.Items
                ancho = Math.Max(ancho, CInt(g.MeasureString(cbx.GetItemText(item), cbx.Font).Width) + SystemInformation.VerticalScrollBarWidth)
            Next
        End Using
        cbx.DropDownWidth = ancho
    End Sub

    Public Shared Function FechaHoraDesdeInicio(fecha As Date) As Date
        Return fecha.Date
    End Function

    Public Shared Function FechaHoraHastaFin(fecha As Date) As Date
        Return fecha.Date.AddDays(1).AddSeconds(-1)
    End Function

    ''' <summary>The list (items separated by the separator, or by spaces) holds the word, ignoring case.</summary>
    Public Shared Function ContienePalabras(texto As String, palabra As String, Optional separador As String = " ") As Boolean
        If String.IsNullOrEmpty(texto) OrElse String.IsNullOrEmpty(palabra) Then Return False
        Return texto.Split(separador.ToCharArray).Any(Function(p) p.Trim.Equals(palabra.Trim, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>The image in the bytes, or Nothing when there are none or they are not an image.</summary>
    Public Shared Function Bytes2Image(bytes As Byte()) As Image
        If bytes Is Nothing OrElse bytes.Length = 0 Then Return Nothing
        Try
            Return Image.FromStream(New MemoryStream(bytes))
        Catch ex As ArgumentException
            Return Nothing
        End Try
    End Function

    ''' <summary>The images side by side, in one image (the spacing in pixels between them).</summary>
    Public Shared Function UnirImagenes(imagenes As IEnumerable(Of Image), Optional espacio As Integer = 1) As Image
        Dim lst = imagenes.Where(Function(i) i IsNot Nothing).ToList
        If lst.Count = 0 Then Return New Bitmap(1, 1)
        Dim bmp As New Bitmap(lst.Sum(Function(i) i.Width) + espacio * (lst.Count - 1), lst.Max(Function(i) i.Height))
        Using g = Graphics.FromImage(bmp)
            Dim x = 0
            For Each i In lst
                g.DrawImage(i, x, 0, i.Width, i.Height)
                x += i.Width + espacio
            Next
        End Using
        Return bmp
    End Function

    ''' <summary>A small window with the progress bar and label given, for the caller to show and advance.</summary>
    Public Shared Function FormularioProgreso(pb As ProgressBar, lbl As Label) As Form
        Dim frm As New Form With {.Text = "Procesando...", .Size = New Size(420, 110), .FormBorderStyle = FormBorderStyle.FixedDialog,
                                  .StartPosition = FormStartPosition.CenterScreen, .ControlBox = False, .ShowInTaskbar = False}
        lbl.Dock = DockStyle.Top
        pb.Dock = DockStyle.Bottom
        frm.Controls.Add(lbl)
        frm.Controls.Add(pb)
        Return frm
    End Function

    ''' <summary>Shows a "please wait" window with a running bar; CerrarBarraDeProgreso closes it.</summary>
    Public Shared Function CargarBarraDeProgreso() As Form
        Dim frm = FormularioProgreso(New ProgressBar With {.Style = ProgressBarStyle.Marquee}, New Label With {.Text = "Aguarde un momento..."})
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Public Shared Sub CerrarBarraDeProgreso(frm As Form)
        If frm IsNot Nothing Then frm.Close()
    End Sub

    ''' <summary>
    ''' Writes the grid's visible columns and rows to a file a spreadsheet opens (CSV, ';' separated, UTF-8),
    ''' in the user's documents folder, and returns its path; the file is named after titulo when one is given.
    ''' </summary>
    Public Shared Function DataGridView2Excel(dgv As DataGridView, Optional titulo As String = "", Optional hoja As String = "", Optional extra As String = "") As String
        Dim cols = dgv.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible AndAlso Not TypeOf c Is DataGridViewImageColumn).OrderBy(Function(c) c.DisplayIndex).ToList
        Dim campo = Function(v As Object) """" & CStr(If(v, "")).Replace("""", """""") & """"
        Dim sb As New Text.StringBuilder
        sb.AppendLine(String.Join(";", cols.Select(Function(c) campo(c.HeaderText))))
        For Each r As DataGridViewRow In dgv.Rows
            If r.IsNewRow Then Continue For
            sb.AppendLine(String.Join(";", cols.Select(Function(c) campo(r.Cells(c.Index).FormattedValue))))
        Next
        Dim carpeta = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        If String.IsNullOrEmpty(carpeta) Then carpeta = Path.GetTempPath
        Directory.CreateDirectory(carpeta)
        Dim ruta = Path.Combine(carpeta, If(String.IsNullOrWhiteSpace(titulo), dgv.Name, titulo) & "_" & Now.ToString("yyyyMMdd_HHmmss") & ".csv")
        File.WriteAllText(ruta, sb.ToString, New Text.UTF8Encoding(True))
        Return ruta
    End Function

    ''' <summary>The icon stored as a picture (the branch's pic_icon); Nothing when there is none.</summary>
    Public Shared Function Bytes2Icon(bytes As Byte()) As Icon
        If bytes Is Nothing OrElse bytes.Length = 0 Then Return Nothing
        Using ms As New MemoryStream(bytes), bmp As New Bitmap(ms)
            Return Icon.FromHandle(bmp.GetHicon())
        End Using
    End Function

End Class
