''' <summary>A text to read (warnings, lists) with a question under it; ShowDialog returns the button pressed.</summary>
Public Class FrmInfo
    Inherits Form

    Friend ReadOnly txtInfo As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}
    Friend ReadOnly lblPregunta As New Label With {.Dock = DockStyle.Bottom, .Height = 28, .TextAlign = ContentAlignment.MiddleLeft, .Padding = New Padding(4)}
    Friend ReadOnly pnlBotones As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}

    Public Sub New(titulo As String, texto As String, pregunta As String, botones As MessageBoxButtons, botonDefecto As MessageBoxDefaultButton, Optional soloLectura As Boolean = True)
        Text = titulo
        Size = New Size(480, 340)
        StartPosition = FormStartPosition.CenterParent
        txtInfo.Text = texto
        lblPregunta.Text = pregunta
        ' The later a Bottom control is added, the lower it sits: pnlBotones docks at the very
        ' bottom with lblPregunta above it, and txtInfo fills the rest.
        Controls.AddRange({txtInfo, lblPregunta, pnlBotones})
        ' OK is the starting value, so MessageBoxButtons.OK and any value the Select does not list
        ' give a single Aceptar button.
        Dim resultados As DialogResult() = {DialogResult.OK}
        Select Case botones
            Case MessageBoxButtons.OKCancel : resultados = {DialogResult.OK, DialogResult.Cancel}
            Case MessageBoxButtons.YesNo : resultados = {DialogResult.Yes, DialogResult.No}
            Case MessageBoxButtons.YesNoCancel : resultados = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
            Case MessageBoxButtons.RetryCancel : resultados = {DialogResult.Retry, DialogResult.Cancel}
            Case MessageBoxButtons.AbortRetryIgnore : resultados = {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
        End Select
        Dim nombres As New Dictionary(Of DialogResult, String) From {{DialogResult.OK, "Aceptar"}, {DialogResult.Cancel, "Cancelar"}, {DialogResult.Yes, "Sí"},
            {DialogResult.No, "No"}, {DialogResult.Retry, "Reintentar"}, {DialogResult.Abort, "Anular"}, {DialogResult.Ignore, "Omitir"}}
        Dim lst = resultados.Select(Function(r) New Button With {.Text = nombres(r), .DialogResult = r, .Width = 80}).ToList
        ' The buttons are reversed because the RightToLeft panel puts the first-added button
        ' rightmost; lst keeps the order of resultados for the indexes below.
        pnlBotones.Controls.AddRange(lst.AsEnumerable.Reverse.ToArray)
        ' The default-button enum steps by 256 (Button2 is 256, giving 1), and the result is
        ' clamped to the last button; e.g. Button3 with OKCancel selects Cancel.
        Dim idx = Math.Min(lst.Count - 1, CInt(botonDefecto) \ 256)
        AcceptButton = lst(idx)
        ' Escape presses the last button, which is Cancel, or No for YesNo; OK and
        ' AbortRetryIgnore get no cancel button.
        If resultados.Contains(DialogResult.Cancel) OrElse resultados.Contains(DialogResult.No) Then CancelButton = lst.Last
    End Sub

End Class
