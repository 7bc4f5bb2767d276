''' <summary>
''' Answers the modal dialogs (message boxes and modal forms) that a handler opens while a test drives it,
''' so that no test waits on one: every dialog that opens during the action is closed with the answer given,
''' and its text is kept for the test to read.
''' </summary>
Public Class Dialogos
    Public Shared Function Responder(respuesta As DialogResult, accion As Action) As List(Of String)
        Dim vistos As New List(Of String)
        Dim previos = Application.OpenForms.Cast(Of Form).ToList
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form).ToList
                                   If previos.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                                   vistos.Add(Texto(f))
                                   f.DialogResult = respuesta
                                   f.Close()
                               Next
                           End Sub
        t.Start()
        Try
            accion()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return vistos
    End Function

    ''' <summary>The dialog's caption and text (a message box's message, else its controls' texts).</summary>
    Public Shared Function Texto(f As Form) As String
        Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return f.Text & ": " & If(msg IsNot Nothing, CStr(msg.GetValue(f)), String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
    End Function
End Class
