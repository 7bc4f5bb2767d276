''' <summary>
''' Asks the user for one value. Typed mode: tipo "D" a decimal, "I" a whole number, "H" a time of day
''' (a Date), any other a text ("V" on several lines); a maximum above 0 bounds a number between 0 and it.
''' List mode: one item of the list, picked in a combo. On Aceptar the value (or the item) is in Tag and
''' DialogResult is OK.
''' </summary>
Public Class FrmIngresar
    Inherits Form

    Friend ReadOnly lblMensaje As New Label With {.Dock = DockStyle.Top, .Height = 48, .Padding = New Padding(8)}
    Friend ReadOnly lblEtiqueta As New Label With {.Left = 8, .Top = 60, .Width = 110}
    Friend ReadOnly txtValor As New TextBox With {.Left = 120, .Top = 56, .Width = 250}
    Friend ReadOnly cbxValor As New ComboBox With {.Left = 120, .Top = 56, .Width = 250, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Left = 214, .Width = 75}
    Friend WithEvents btnCancelar As New Button With {.Text = "Cancelar", .Left = 295, .Width = 75, .DialogResult = DialogResult.Cancel}

    Private ReadOnly _tipo As Char = "S"c
    Private ReadOnly _maximo As Decimal
    Private ReadOnly _obligatorio As Boolean
    Private ReadOnly _lista As Boolean

    Public Sub New(mensaje As String, etiqueta As String, valor As Object, tipo As Char, maximo As Decimal, obligatorio As Boolean, Optional seleccionarTexto As Boolean = True)
        Armar(mensaje, etiqueta)
        _tipo = Char.ToUpper(tipo)
        _maximo = maximo
        _obligatorio = obligatorio
        If _tipo = "V"c Then txtValor.Multiline = True : txtValor.Height = 60 : Height += 40
        If _tipo = "H"c AndAlso TypeOf valor Is Date Then valor = CDate(valor).ToString("HH:mm:ss")
        If _tipo = "H"c AndAlso TypeOf valor Is TimeSpan Then valor = CType(valor, TimeSpan).ToString("hh\:mm\:ss")
        txtValor.Text = CStr(If(valor, ""))
        If seleccionarTexto Then txtValor.SelectAll()
        Controls.Add(txtValor)
    End Sub

    Public Sub New(mensaje As String, etiqueta As String, lista As IEnumerable, valueMember As String, displayMember As String, seleccionado As String)
        Armar(mensaje, etiqueta)
        _lista = True
        cbxValor.DisplayMember = displayMember
        cbxValor.ValueMember = valueMember
        cbxValor.DataSource = lista.Cast(Of Object).ToList
        Controls.Add(cbxValor)
        ' The item is found by the text of its value, as callers hand ids over as strings.
        If Not String.IsNullOrEmpty(seleccionado) Then AddHandler Load, Sub() cbxValor.SelectedIndex = CType(cbxValor.DataSource, List(Of Object)).FindIndex(Function(x) CStr(CallByName(x, valueMember, CallType.Get)) = seleccionado)
    End Sub

    Private Sub Armar(mensaje As String, etiqueta As String)
        Text = etiqueta
        Size = New Size(400, 170)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False : MinimizeBox = False
        lblMensaje.Text = mensaje
        lblEtiqueta.Text = etiqueta & ":"
        btnAceptar.Top = ClientSize.Height - 32 : btnCancelar.Top = btnAceptar.Top
        btnAceptar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right : btnCancelar.Anchor = btnAceptar.Anchor
        Controls.AddRange({lblMensaje, lblEtiqueta, btnAceptar, btnCancelar})
        AcceptButton = btnAceptar
        CancelButton = btnCancelar
    End Sub

    ''' <summary>The value typed, checked and converted to its type; an error message when it doesn't hold.</summary>
    Friend Function Validar(ByRef valor As Object) As String
        Dim s = txtValor.Text.Trim
        If s = "" Then
            If _obligatorio Then Return "Debe ingresar un valor."
            valor = If(_tipo = "D"c OrElse _tipo = "I"c, CObj(0D), CObj(""))
            Return ""
        End If
        Select Case _tipo
            Case "D"c, "I"c
                Dim d As Decimal
                Dim sep = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                If Not Decimal.TryParse(s.Replace(".", sep).Replace(",", sep), d) Then Return "Debe ingresar un número."
                If _tipo = "I"c AndAlso d <> Math.Truncate(d) Then Return "Debe ingresar un número entero."
                If _maximo > 0 AndAlso (d < 0 OrElse d > _maximo) Then Return "El valor debe estar entre 0 y " & _maximo & "."
                valor = If(_tipo = "I"c, CObj(CInt(d)), CObj(d))
            Case "H"c
                Dim t As TimeSpan
                If Not TimeSpan.TryParse(s, t) OrElse t.TotalHours >= 24 OrElse t.Ticks < 0 Then Return "Debe ingresar una hora válida (hh:mm)."
                valor = Date.Today.Add(t)
            Case Else
                valor = s
        End Select
        Return ""
    End Function

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If _lista Then
            If cbxValor.SelectedItem Is Nothing Then Return
            Tag = cbxValor.SelectedItem
        Else
            Dim valor As Object = Nothing
            Dim err = Validar(valor)
            If err <> "" Then
                MessageBox.Show(err, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            Tag = valor
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
