''' <summary>A question with its detail and the buttons given; the button pressed is the DialogResult.</summary>
Public Class FrmConfirmar
    Inherits Form

    Friend ReadOnly lblPregunta As New Label With {.Dock = DockStyle.Top, .Height = 40, .Padding = New Padding(8), .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)}
    Friend ReadOnly lblDetalle As New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(8)}
    Friend ReadOnly pnlBotones As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}

    Public Sub New(pregunta As String, detalle As String, botones As MessageBoxButtons, porDefecto As MessageBoxDefaultButton, Optional b1 As Boolean = False, Optional b2 As Boolean = False)
        Armar(pregunta, detalle, botones, porDefecto)
    End Sub

    Public Sub New(ubicacion As Point, pregunta As String, detalle As String, botones As MessageBoxButtons, porDefecto As MessageBoxDefaultButton, Optional b1 As Boolean = False)
        Armar(pregunta, detalle, botones, porDefecto)
        ' Armar runs first, so a non-empty point overrides its CenterParent start and places the
        ' form there, while Point.Empty keeps it centred.
        If ubicacion <> Point.Empty Then StartPosition = FormStartPosition.Manual : Location = ubicacion
    End Sub

    Private Sub Armar(pregunta As String, detalle As String, botones As MessageBoxButtons, porDefecto As MessageBoxDefaultButton)
        Text = "Confirmar"
        Size = New Size(460, 200)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False : MinimizeBox = False
        lblPregunta.Text = pregunta
        lblDetalle.Text = detalle
        ' lblDetalle is added first because docking is laid out from the last control in the
        ' collection back, so the Fill label takes only what the top label and bottom panel leave.
        Controls.AddRange({lblDetalle, lblPregunta, pnlBotones})
        Dim resultados As DialogResult()
        Select Case botones
            Case MessageBoxButtons.YesNo : resultados = {DialogResult.Yes, DialogResult.No}
            Case MessageBoxButtons.YesNoCancel : resultados = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
            Case MessageBoxButtons.OKCancel : resultados = {DialogResult.OK, DialogResult.Cancel}
            Case MessageBoxButtons.RetryCancel : resultados = {DialogResult.Retry, DialogResult.Cancel}
            Case MessageBoxButtons.AbortRetryIgnore : resultados = {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
            ' OK and any value not listed above give a single Aceptar button.
            Case Else : resultados = {DialogResult.OK}
        End Select
        Dim textos As New Dictionary(Of DialogResult, String) From {{DialogResult.Yes, "Sí"}, {DialogResult.No, "No"}, {DialogResult.OK, "Aceptar"},
            {DialogResult.Cancel, "Cancelar"}, {DialogResult.Retry, "Reintentar"}, {DialogResult.Abort, "Anular"}, {DialogResult.Ignore, "Omitir"}}
        ' A RightToLeft flow puts the first-added button rightmost, so adding in reverse shows the
        ' buttons left to right in the order of resultados, e.g. Sí then No.
        For Each r In resultados.Reverse
            ' The name, "btn" plus the result (e.g. btnYes), is how the accept and cancel buttons
            ' are found below.
            pnlBotones.Controls.Add(New Button With {.Text = textos(r), .DialogResult = r, .Name = "btn" & r.ToString})
        Next
        ' The default-button values step by 256, so the division gives the button's position;
        ' Button3 (512, giving 2) with YesNo is clamped to 1, the No button.
        Dim indice = Math.Min(CInt(porDefecto) \ &H100, resultados.Length - 1)
        AcceptButton = CType(pnlBotones.Controls("btn" & resultados(indice).ToString), Button)
        If resultados.Contains(DialogResult.Cancel) Then CancelButton = CType(pnlBotones.Controls("btnCancel"), Button)
        ' Escape gives Cancel when there is one, otherwise No; OK and AbortRetryIgnore sets get no
        ' cancel button.
        If resultados.Contains(DialogResult.No) AndAlso Not resultados.Contains(DialogResult.Cancel) Then CancelButton = CType(pnlBotones.Controls("btnNo"), Button)
    End Sub

End Class
