Imports modEntities

''' <summary>The look of the system's screens: fonts and colours applied to a form and its controls.</summary>
Public Class ClsEstilo

    Public Shared ReadOnly Fuente As New Font("Microsoft Sans Serif", 8.25F)
    Public Shared ReadOnly ColorEncabezado As Color = Color.FromArgb(52, 73, 94)
    Public Shared ReadOnly ColorAlternado As Color = Color.FromArgb(236, 240, 241)

    ''' <summary>Named colours of the palette that AplicarPropiedad and getColor accept.</summary>
    Private Shared ReadOnly Paleta As New Dictionary(Of String, Color)(StringComparer.OrdinalIgnoreCase) From {
        {"colorResaltado", Color.FromArgb(192, 57, 43)}, {"SEMAFORO_VERDE", Color.FromArgb(39, 174, 96)},
        {"SEMAFORO_AMARILLO", Color.FromArgb(241, 196, 15)}, {"SEMAFORO_ROJO", Color.FromArgb(192, 57, 43)}}

    Public Sub New(Optional sesion As ClsVariablesSesion = Nothing)
    End Sub

    Public Shared Sub AplicarEstilo(c As Control)
        AplicarEstilo(c, False, ClsVariablesSesion.Instancia)
    End Sub

    Public Shared Sub AplicarEstilo(c As Control, sesion As ClsVariablesSesion)
        AplicarEstilo(c, False, sesion)
    End Sub

    Public Shared Sub AplicarEstilo(c As Control, esDialogo As Boolean)
        AplicarEstilo(c, esDialogo, ClsVariablesSesion.Instancia)
    End Sub

    ''' <summary>Styles the control and all its children: the grids get the system's header and alternating row colours, and
    ''' under Mono the binding that the .NET grid does by itself (EnlazarColumnas).</summary>
    Public Shared Sub AplicarEstilo(c As Control, esDialogo As Boolean, sesion As ClsVariablesSesion)
        If c Is Nothing Then Return
        Dim frm = TryCast(c, Form)
        If frm IsNot Nothing AndAlso esDialogo Then frm.StartPosition = FormStartPosition.CenterParent
        Dim dgv = TryCast(c, DataGridView)
        If dgv IsNot Nothing Then
            dgv.EnableHeadersVisualStyles = False
            dgv.ColumnHeadersDefaultCellStyle.BackColor = ColorEncabezado
            dgv.ColumnHeadersDefaultCellStyle.ForeColor = Color.White
            dgv.AlternatingRowsDefaultCellStyle.BackColor = ColorAlternado
            EnlazarColumnas(dgv)
        End If
        For Each h As Control In c.Controls
            AplicarEstilo(h, False, sesion)
        Next
    End Sub

    ''' <summary>The keys of the hot-key names.</summary>
    Private Shared ReadOnly Teclas As New Dictionary(Of String, Keys)(StringComparer.OrdinalIgnoreCase) From {
        {"ACEPTAR", Keys.F12}, {"CANCELAR", Keys.Escape}, {"BUSCAR", Keys.F3}, {"BUSCAR2", Keys.F4}, {"NUEVO", Keys.F2}, {"NUEVA", Keys.F2},
        {"ACCION 1", Keys.F5}, {"ACCION 2", Keys.F6}, {"ACCION 3", Keys.F7}, {"ACCION 4", Keys.F8}}

    ''' <summary>Pressing the key of the name (ACEPTAR F12, CANCELAR Esc, BUSCAR F3, NUEVO F2, ACCION n F5...) on the form clicks the button or item.</summary>
    Public Sub AddHotKey(frm As Form, boton As Object, clave As String, descripcion As String)
        If frm Is Nothing OrElse boton Is Nothing OrElse Not Teclas.ContainsKey(clave) Then Return
        Dim tecla = Teclas(clave)
        frm.KeyPreview = True
        AddHandler frm.KeyDown, Sub(s, e)
                                    If e.KeyData <> tecla Then Return
                                    e.Handled = True
                                    If TypeOf boton Is ToolStripItem Then CType(boton, ToolStripItem).PerformClick() Else CType(boton, Button).PerformClick()
                                End Sub
    End Sub

    ''' <summary>Sets a colour property of the control (ForeColor, BackColor) to a named colour of the palette.</summary>
    Public Shared Sub AplicarPropiedad(c As Control, propiedad As String, nombreColor As String)
        Dim p = c.GetType.GetProperty(propiedad)
        If p IsNot Nothing Then p.SetValue(c, getColor(nombreColor))
    End Sub

    ''' <summary>A colour from a palette name, an HTML colour ("#RRGGBB" or a name) or "R,G,B"; black when it can't be read.</summary>
    Public Shared Function getColor(valor As String) As Color
        valor = If(valor, "").Trim
        If Paleta.ContainsKey(valor) Then Return Paleta(valor)
        Dim partes = valor.Split(","c)
        If partes.Length = 3 AndAlso partes.All(Function(x) IsNumeric(x)) Then Return Color.FromArgb(CInt(partes(0)), CInt(partes(1)), CInt(partes(2)))
        If IsNumeric(valor) Then Return Color.FromArgb(CInt(valor))
        Try
            Return ColorTranslator.FromHtml(valor)
        Catch ex As Exception
            Return Color.Black
        End Try
    End Function

    ''' <summary>Leaves the form for reading only: text boxes read only, the other input controls and buttons disabled.</summary>
    Public Shared Sub HacerSoloLectura(c As Control)
        For Each h As Control In c.Controls
            If TypeOf h Is TextBoxBase Then
                CType(h, TextBoxBase).ReadOnly = True
            ElseIf TypeOf h Is DataGridView Then
                CType(h, DataGridView).ReadOnly = True
            ElseIf TypeOf h Is ButtonBase OrElse TypeOf h Is ComboBox OrElse TypeOf h Is DateTimePicker OrElse TypeOf h Is NumericUpDown OrElse TypeOf h Is ListControl Then
                h.Enabled = False
            End If
            HacerSoloLectura(h)
        Next
    End Sub

End Class
