''' <summary>
''' The history of a communication (an order's or a quote's): each entry with its date, user and text.
''' The caller names the captions (lblContacto, lblIniciadaPor, gbxComunicacion) and the colours.
''' </summary>
Public Class FrmDialogos
    Inherits Form

    ''' <summary>
    ''' Docked to the top with a fixed height of 64, leaving room for the two caption rows at y 18
    ''' and 40; the dialog text box fills the space left below it.
    ''' </summary>
    Public ReadOnly gbxComunicacion As New GroupBox With {.Dock = DockStyle.Top, .Height = 64, .Text = "Comunicación"}
    Public ReadOnly lblContacto As New Label With {.Text = "Contacto:", .Location = New Point(8, 18), .AutoSize = True}
    Public ReadOnly lblIniciadaPor As New Label With {.Text = "Iniciada por:", .Location = New Point(8, 40), .AutoSize = True}
    ''' <summary>
    ''' These value labels sit at x 100, beside the captions at x 8. CargarComunicacion fills them
    ''' on every load.
    ''' </summary>
    Friend ReadOnly lblContactoValor As New Label With {.Location = New Point(100, 18), .AutoSize = True}
    Friend ReadOnly lblIniciadaPorValor As New Label With {.Location = New Point(100, 40), .AutoSize = True}
    Friend ReadOnly rtbDialogos As New RichTextBox With {.Dock = DockStyle.Fill}

    ''' <summary>
    ''' This is fixed once in the constructor. True shows the newest entry first. It changes only
    ''' the display order, never which entry counts as the first one.
    ''' </summary>
    Private ReadOnly ordenDescendente As Boolean
    Private colorPropio As Color = SystemColors.WindowText
    Private colorOtro As Color = SystemColors.WindowText
    ''' <summary>
    ''' Colour of each entry's bold header line; the body text uses colorPropio or colorOtro.
    ''' </summary>
    Private colorResaltado As Color = SystemColors.HotTrack
    ''' <summary>
    ''' Keeps the last history loaded so that SetearColoresDialogos can redraw the same entries with
    ''' the new colours.
    ''' </summary>
    Private lineas As List(Of comunicacion_linea)

    Public Sub New(historia As List(Of comunicacion_linea), soloLectura As Boolean, ordenDescendente As Boolean)
        Me.ordenDescendente = ordenDescendente
        Text = "Comunicación"
        Size = New Size(520, 420)
        StartPosition = FormStartPosition.CenterParent
        rtbDialogos.ReadOnly = soloLectura
        gbxComunicacion.Controls.AddRange({lblContacto, lblIniciadaPor, lblContactoValor, lblIniciadaPorValor})
        ' The fill box is added before the top-docked group box so that the group box takes its
        ' strip first and the text box gets only the rest; swapping the two adds would let the
        ' text run under the header.
        Controls.Add(rtbDialogos)
        Controls.Add(gbxComunicacion)
        CargarComunicacion(historia)
    End Sub

    ''' <summary>Entries of the session's user, of others, the background and the entry headers; an empty colour keeps the current one.</summary>
    Public Sub SetearColoresDialogos(Optional propio As Color = Nothing, Optional otro As Color = Nothing, Optional fondo As Color = Nothing, Optional resaltado As Color = Nothing)
        ' An argument left out arrives as Color.Empty (Nothing), so IsEmpty keeps the colour
        ' already set.
        If Not propio.IsEmpty Then colorPropio = propio
        If Not otro.IsEmpty Then colorOtro = otro
        ' The background goes straight onto the control and is not stored, because Clear in
        ' CargarComunicacion keeps BackColor.
        If Not fondo.IsEmpty Then rtbDialogos.BackColor = fondo
        If Not resaltado.IsEmpty Then colorResaltado = resaltado
        CargarComunicacion(lineas)
    End Sub

    Public Sub CargarComunicacion(historia As List(Of comunicacion_linea))
        ' A Nothing history becomes an empty list, which leaves both value labels blank and the
        ' box empty.
        lineas = If(historia, New List(Of comunicacion_linea))
        Dim orden = If(ordenDescendente, lineas.OrderByDescending(Function(x) x.fechahora), lineas.OrderBy(Function(x) x.fechahora)).ToList
        ' The earliest entry by fechahora is taken whatever the display order; its user is shown
        ' as who started the communication.
        Dim primera = lineas.OrderBy(Function(x) x.fechahora).FirstOrDefault
        ' The contact is the first positive entidad_id in list order, not date order; if no entry
        ' has one, FirstOrDefault yields 0 and that 0 is passed to Nombre.
        lblContactoValor.Text = If(primera Is Nothing, "", Nombre(lineas.Select(Function(x) x.entidad_id).FirstOrDefault(Function(x) x > 0)))
        lblIniciadaPorValor.Text = If(primera Is Nothing, "", primera.Usuario.ApeyNom)
        ' Clearing before appending keeps repeated loads, such as a colour change, from doubling
        ' the text.
        rtbDialogos.Clear()
        For Each l In orden
            ' The header reads day/month/year hour:minute, a dash and the user's name, then the
            ' valoracion in brackets only when it is not empty; it is drawn bold in the highlight
            ' colour.
            Agregar($"{l.fechahora:dd/MM/yyyy HH:mm} - {l.Usuario.ApeyNom}" & If(l.valoracion <> "", $" ({l.valoracion})", "") & vbLf, colorResaltado, True)
            ' The body is coloured as the user's own when usuario_id equals the session user's id.
            ' The two line feeds leave one blank line before the next header.
            Agregar(l.observaciones & vbLf & vbLf, If(l.usuario_id = ClsVariablesSesion.Instancia.Usuario.id, colorPropio, colorOtro), False)
        Next
    End Sub

    Private Sub Agregar(texto As String, color As Color, negrita As Boolean)
        ' The caret moves to the end first so that the colour and font set next apply to the text
        ' appended after them.
        rtbDialogos.SelectionStart = rtbDialogos.TextLength
        rtbDialogos.SelectionColor = color
        rtbDialogos.SelectionFont = New Font(rtbDialogos.Font, If(negrita, FontStyle.Bold, FontStyle.Regular))
        rtbDialogos.AppendText(texto)
    End Sub

    Private Shared Function Nombre(entidadId As Integer) As String
        ' The entity is read through the session's connection and transaction; if it is not found
        ' the name is an empty string.
        Dim e = entidad.FillById(entidadId, ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
        Return If(e Is Nothing, "", e.ApeyNom)
    End Function

End Class
