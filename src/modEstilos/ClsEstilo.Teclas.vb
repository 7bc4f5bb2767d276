''' <summary>Keyboard handling of a screen or of a tab hosted in another screen.</summary>
Partial Public Class ClsEstilo

    Private ReadOnly _conEnter As New HashSet(Of Form)

    ''' <summary>Turns the screen's key handling on (Enter moves to the next control) or off.</summary>
    Public Sub ManejarKeyDown(frm As Form, activar As Boolean)
        If frm Is Nothing Then Return
        frm.KeyPreview = activar
        If activar AndAlso _conEnter.Add(frm) Then
            AddHandler frm.KeyDown, Sub(s, e)
                                        If Not frm.KeyPreview OrElse e.KeyData <> Keys.Enter OrElse TypeOf frm.ActiveControl Is Button OrElse TypeOf frm.ActiveControl Is DataGridView Then Return
                                        e.Handled = True
                                        frm.SelectNextControl(frm.ActiveControl, True, True, True, True)
                                    End Sub
        End If
    End Sub

    ''' <summary>The basic keys of a screen or tab: Esc closes the screen.</summary>
    Public Sub HotKeysBasicas(contenedor As Control, frm As Form)
        If frm Is Nothing Then Return
        frm.KeyPreview = True
        AddHandler frm.KeyDown, Sub(s, e)
                                    If e.KeyData = Keys.Escape AndAlso frm.KeyPreview AndAlso contenedor.Visible Then e.Handled = True : frm.Close()
                                End Sub
    End Sub

End Class
