' Shows and edits one vehicle status record (odometer readings and per-wheel tire data) for a
' vehicle held in a ClsVehiculo, either one record on its own or several picked from a
' date-filtered history grid. The constructor that is used sets the mode through the persistir,
' soloLectura and conFechas flags, and Load then reads those flags to set up the layout,
' autocomplete, locking and display. Tire fields are bound by their Tag: every TextBox or CheckBox
' with a non-blank string Tag is read from, and written back to, the record's "adicional" entry
' under that key. Accept first checks that some field has data, then copies the fields into the
' record, saves it in a transaction when persistir is set, and returns it through Tag with
' DialogResult OK.
Imports modEntities

Public Class FrmVehiculoEstado
    ''' <summary>
    ''' Holds the current Vehiculo and VehiculoEstado that every show and save method reads and
    ''' writes, and supplies the transaction used when saving.
    ''' </summary>
    Private Cls As New ClsVehiculo
    ''' <summary>
    ''' When True, Accept asks for confirmation and saves to the database; when False the filled
    ''' record is only handed back to the caller.
    ''' </summary>
    Private persistir As Boolean = True
    Private soloLectura As Boolean = False
    ''' <summary>
    ''' Set only by the date-range constructor; Load uses it to keep the history grid panel open and
    ''' to force read-only mode.
    ''' </summary>
    Private conFechas As Boolean = False
    ''' <summary>
    ''' True while fields are being filled from the record, so the TextChanged copy handlers do not
    ''' spread one wheel's value to the others.
    ''' </summary>
    Private cargando As Boolean = False

    ''' <summary>
    ''' Date-range browsing: the pickers are set before Load, and the record shown comes from the
    ''' grid selection. Removing the buttons from the panel also keeps them out of validation.
    ''' </summary>
    Public Sub New(ByVal Vehiculo As vehiculo, ByVal desde As Date, ByVal hasta As Date)
        MyBase.New()
        InitializeComponent()
        Cls.Vehiculo = Vehiculo
        conFechas = True
        dtpDesde.Value = desde
        dtpHasta.Value = hasta
        spcTodo.Panel2.Controls.Remove(btnAceptar)
        spcTodo.Panel2.Controls.Remove(btnCancelar)
    End Sub

    ''' <summary>
    ''' Opens the vehicle's record for entry; persistir decides whether Accept saves or only returns
    ''' the record.
    ''' </summary>
    Public Sub New(ByVal Vehiculo As vehiculo, ByVal persistir As Boolean)
        ' El siguiente método lo requiere el Diseñador de Windows Forms.
        MyBase.New()
        InitializeComponent()
        Cls.Vehiculo = Vehiculo
        Me.persistir = persistir
        Me.Name = "FrmVehiculoEstadoCargar"
    End Sub

    ''' <summary>
    ''' Read-only view of an existing record: nothing is saved, controls are locked and the buttons
    ''' are removed, while the date panel stays collapsed because conFechas is False.
    ''' </summary>
    Public Sub New(ByVal VehiculoEstado As vehiculo_estado)
        MyBase.New()
        InitializeComponent()
        Cls.VehiculoEstado = VehiculoEstado
        Cls.Vehiculo = Cls.VehiculoEstado.Vehiculo
        persistir = False
        soloLectura = True
        spcTodo.Panel2.Controls.Remove(btnAceptar)
        spcTodo.Panel2.Controls.Remove(btnCancelar)
    End Sub

    ''' <summary>
    ''' Edits an existing record, taking the vehicle from the record itself.
    ''' </summary>
    Public Sub New(ByVal VehiculoEstado As vehiculo_estado, ByVal persistir As Boolean)
        ' El siguiente método lo requiere el Diseñador de Windows Forms.
        MyBase.New()
        InitializeComponent()
        Cls.VehiculoEstado = VehiculoEstado
        Cls.Vehiculo = Cls.VehiculoEstado.Vehiculo
        Me.persistir = persistir
        Me.Name = "FrmVehiculoEstadoCargar"
    End Sub

    Private Sub FrmVehiculoEstado_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modEstilos.ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)
        Me.WindowState = FormWindowState.Normal
        ' Date mode fills the grid from the current range here; the grid's selection handler then
        ' loads the record to display.
        If conFechas Then
            persistir = False
            soloLectura = True
            dtpDesdeHasta_ValueChanged(Nothing, Nothing)
        Else
            ' The form shrinks by the left panel's width plus the splitter before collapsing it,
            ' so the right panel keeps its size.
            Me.Width -= spcTodo.Panel1.Width + spcTodo.SplitterWidth
            spcTodo.Panel1Collapsed = True
        End If
        setSourceDimension()
        setSourceMarcas()
        ' Locking runs before the values are shown; filling controls later does not depend on them
        ' being editable.
        setSoloLectura()
        MostrarVehiculo()
        MostrarVehiculoEstado()
        If Not soloLectura Then
            txtkmActual.Select()
        End If
    End Sub

    Private Sub setSourceMarcas()
        Dim MySourceMarcaNeumat As AutoCompleteStringCollection = New AutoCompleteStringCollection()
        ' Keeps only brands whose comma-separated pertenece list contains NEUMATICO in any case,
        ' e.g. "Auto,neumatico" qualifies but "NEUMATICOS" does not. The five wheel boxes share
        ' one collection.
        MySourceMarcaNeumat.AddRange((From m As marca In ClsEnumerados.Instancia.lstMarca
                                        Where m.pertenece.ToUpper().Split(","c).Contains("NEUMATICO")
                                        Select m.descripcion).ToArray)

        setSourceTextBox(txtMarcaDI, MySourceMarcaNeumat)
        setSourceTextBox(txtMarcaDD, MySourceMarcaNeumat)
        setSourceTextBox(txtMarcaTI, MySourceMarcaNeumat)
        setSourceTextBox(txtMarcaTD, MySourceMarcaNeumat)
        setSourceTextBox(txtMarcaAux, MySourceMarcaNeumat)
    End Sub

    Private Sub setSourceDimension()
        Dim MySourceDimension As AutoCompleteStringCollection = New AutoCompleteStringCollection()
        MySourceDimension.AddRange(ClsEnumerados.Instancia.lstPropiedadesDimensiones.ToArray)
        setSourceTextBox(txtDimensionNeum, MySourceDimension)
    End Sub

    ''' <summary>
    ''' HacerSoloLectura locks the whole form, and then the date pickers and grid are enabled again
    ''' so browsing still works.
    ''' </summary>
    Private Sub setSoloLectura()
        If soloLectura Then
            modEstilos.ClsEstilo.HacerSoloLectura(Me)
            dtpDesde.Enabled = True
            dtpHasta.Enabled = True
            dgvVehiculoEstado.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Any error while assigning autocomplete is swallowed, leaving that box without suggestions
    ''' while Load continues.
    ''' </summary>
    Private Sub setSourceTextBox(ByRef txt As TextBox, ByVal MySource As AutoCompleteStringCollection)
        Try
            txt.AutoCompleteCustomSource = MySource
            txt.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            txt.AutoCompleteSource = AutoCompleteSource.CustomSource
        Catch ex As Exception
            '/No hace nada
        End Try
    End Sub

    Private Sub MostrarVehiculo()
        ' CAMION and MOTO get no picture; other types use the AUTO characteristic image and fall
        ' back to the embedded resource when it has none.
        Select Case Cls.Vehiculo.Modelo.tipo
            Case "CAMION", "MOTO"
            Case Else
                Dim carac As caracteristica = caracteristica.getCaracteristica("AUTO", "VUELTA AL AUTO", False, True, False)
                If carac IsNot Nothing AndAlso carac.imagen IsNot Nothing Then
                    pbxVehiculo.Image = carac.vImagen(True, False)
                Else
                    pbxVehiculo.Image = My.Resources.Resources.vehiculo_auto
                End If
        End Select

        ' The default "1,6" passes IsNumeric; commas become dots because Val reads only a dot as
        ' the decimal separator, giving 1.6, which is shown rounded to two decimals followed by
        ' "mm".
        Dim limite As String = parametro.GetValor("LIMITE LEGAL PROFUNDIDAD", "1,6", "Límite de utilización legal a imprimir en la Vuelta al Auto.")
        If IsNumeric(limite) Then
            lblLimiteLegal.Text = Math.Round(CDec(Val(limite.Replace(",", "."))), 2) & "mm"
        Else
            lblLimiteLegal.Text = ""
        End If
    End Sub

    Private Sub MostrarVehiculoEstado()
        With Cls.VehiculoEstado
            lblFecha.Text = .fechahora.ToShortDateString & " " & .fechahora.ToShortTimeString
            ' A fechahora of 1900-01-01 00:00 is treated as unset, and the date label is hidden.
            lblFecha.Visible = .fechahora <> CDate("1900-01-01 00:00:00")

            txtkmActual.Text = .km_actual
            txtKmPromedio.Text = .km_promedio

            '/PNEUMATICOS
            cargando = True
            MostrarAdicionalesControles()
            cargando = False
        End With
    End Sub

    Private Sub getVehiculoEstado()
        With Cls.VehiculoEstado
            .Vehiculo = Cls.Vehiculo
            ' Blank or non-numeric km text is stored as 0.
            .km_actual = IIf(IsNumeric(txtkmActual.Text), txtkmActual.Text, 0)
            .km_promedio = IIf(IsNumeric(txtKmPromedio.Text), txtKmPromedio.Text, 0)

            '/PNEUMATICOS
            getAdicionalesControles()
        End With
    End Sub

    Private Sub MostrarAdicionalesControles()
        ' Starts at the form and walks every nested container through MostrarAdicionalControl.
        For Each c As Control In Me.Controls
            MostrarAdicionalControl(c)
        Next
    End Sub
    ''' <summary>
    ''' Only controls whose exact type is TextBox or CheckBox take part, so subclasses are skipped;
    ''' the Tag string is the key. A CheckBox is checked only when the stored value is exactly "SI".
    ''' Children are visited for every control, including tagged ones.
    ''' </summary>
    Private Sub MostrarAdicionalControl(ByRef c As Control)
        With Cls.VehiculoEstado
            Dim tipoControl As Type = c.GetType
            If tipoControl Is GetType(TextBox) Then
                If c.Tag IsNot Nothing AndAlso TypeOf c.Tag Is String AndAlso CStr(c.Tag).Trim.Length > 0 Then
                    CType(c, TextBox).Text = .getAdicional(c.Tag)
                End If
            ElseIf tipoControl Is GetType(CheckBox) Then
                If c.Tag IsNot Nothing AndAlso TypeOf c.Tag Is String AndAlso CStr(c.Tag).Trim.Length > 0 Then
                    Dim valor As Boolean = .getAdicional(c.Tag) = "SI"
                    CType(c, CheckBox).Checked = valor
                End If
            End If
        End With
        For Each ctrl As Control In c.Controls
            MostrarAdicionalControl(ctrl)
        Next
    End Sub

    Private Sub getAdicionalesControles()
        For Each c As Control In Me.Controls
            getAdicionalControl(c)
        Next
    End Sub
    ''' <summary>
    ''' Mirrors MostrarAdicionalControl over the same tagged controls: numeric text is stored as
    ''' Decimal, other text (including blank) as a string, and checkboxes as "SI"/"NO".
    ''' </summary>
    Private Sub getAdicionalControl(ByRef c As Control)
        With Cls.VehiculoEstado
            Dim tipoControl As Type = c.GetType

            If tipoControl Is GetType(TextBox) Then
                If c.Tag IsNot Nothing AndAlso TypeOf c.Tag Is String AndAlso CStr(c.Tag).Trim.Length > 0 Then
                    If IsNumeric(CType(c, TextBox).Text) Then
                        .setAdicional(c.Tag, CDec(CType(c, TextBox).Text))
                    Else
                        .setAdicional(c.Tag, CType(c, TextBox).Text)
                    End If
                End If
            ElseIf tipoControl Is GetType(CheckBox) Then
                If c.Tag IsNot Nothing AndAlso TypeOf c.Tag Is String AndAlso CStr(c.Tag).Trim.Length > 0 Then
                    .setAdicional(c.Tag, IIf(CType(c, CheckBox).Checked, "SI", "NO"))
                End If
            End If
        End With
        For Each ctrl As Control In c.Controls
            getAdicionalControl(ctrl)
        Next
    End Sub

    ''' <summary>
    ''' Keeps history records whose date, ignoring time, falls inclusively within both pickers; e.g.
    ''' a range from the 1st to the 5th includes a record on the 5th at 23:59.
    ''' </summary>
    Private Sub dtpDesdeHasta_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDesde.ValueChanged, dtpHasta.ValueChanged
        If dgvVehiculoEstado.Visible Then
            dgvVehiculoEstado.DataSource = Cls.Vehiculo.lstVehiculoEstado.FindAll(Function(VHest As vehiculo_estado) VHest.fechahora.Date >= dtpDesde.Value.Date And VHest.fechahora.Date <= dtpHasta.Value.Date).ToList
        End If
    End Sub

    ''' <summary>
    ''' The selected row's bound record becomes current, or is cleared when no row is selected, and
    ''' the fields are then redrawn.
    ''' </summary>
    Private Sub dgvVehiculoEstado_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvVehiculoEstado.SelectionChanged
        If dgvVehiculoEstado.Visible Then
            If dgvVehiculoEstado.CurrentRow IsNot Nothing Then
                Cls.VehiculoEstado = dgvVehiculoEstado.CurrentRow.DataBoundItem
            Else
                Cls.VehiculoEstado = Nothing
            End If
        End If
        MostrarVehiculoEstado()
    End Sub

    Private Sub txtNumero_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtProfundidadDI.KeyPress, txtPresionDI.KeyPress, txtPresRecomDI.KeyPress, _
        txtProfundidadDD.KeyPress, txtPresionDD.KeyPress, txtPresRecomDD.KeyPress, txtProfundidadTI.KeyPress, txtPresionTI.KeyPress, txtPresRecomTI.KeyPress, _
        txtProfundidadTD.KeyPress, txtPresionTD.KeyPress, txtPresRecomTD.KeyPress, txtProfundidadAux.KeyPress, txtPresionAux.KeyPress, txtPresRecomAux.KeyPress, _
        txtkmActual.KeyPress, txtKmPromedio.KeyPress
        ' Each keystroke in the numeric fields is replaced by the character contDecimal returns.
        e.KeyChar = modFunciones.FuncUtiles.contDecimal(sender, e.KeyChar, False, 2)
    End Sub

    Private Sub chkCheckedBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkReemplazarDI.CheckedChanged, _
        chkReemplazarDD.CheckedChanged, chkReemplazarTI.CheckedChanged, chkReemplazarTD.CheckedChanged, chkReemplazarAux.CheckedChanged, _
        chkOkDI.CheckedChanged, chkOkDD.CheckedChanged, chkOkTI.CheckedChanged, chkOkTD.CheckedChanged, chkOkAux.CheckedChanged, _
        chkValvulaDI.CheckedChanged, chkValvulaDD.CheckedChanged, chkValvulaTI.CheckedChanged, chkValvulaTD.CheckedChanged, chkValvulaAux.CheckedChanged
        ' Within one wheel's container, OK excludes Replace and Valve: checking OK clears both,
        ' and checking either of them clears OK. Unchecking does nothing, so the resulting
        ' CheckedChanged events end there.
        Dim sel As CheckBox = sender
        If sel.Checked Then
            If sel.Name.StartsWith("chkOk") Then
                Checkear(sel.Parent, "chkReemplazar", False)
                Checkear(sel.Parent, "chkValvula", False)
            Else
                Checkear(sel.Parent, "chkOk", False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the first CheckBox among padre's direct children whose name starts with nombre is
    ''' changed; the search stops there whether or not it changed anything.
    ''' </summary>
    Private Sub Checkear(ByVal padre As Control, ByVal nombre As String, ByVal valor As Boolean)
        For Each c As Control In padre.Controls
            If TypeOf (c) Is CheckBox AndAlso c.Name.StartsWith(nombre) Then
                If CType(c, CheckBox).Checked = valor Then
                    Exit Sub 'se hace para no queear loop infinito con el evento CheckedChanged
                Else
                    CType(c, CheckBox).Checked = valor
                    Exit Sub
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Front-left recommended pressure is copied to front-right, rear-left and spare; the rear-left
    ''' change then fires its own handler and fills rear-right, so typing once fills all five.
    ''' </summary>
    Private Sub txtPresRecomDI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPresRecomDI.TextChanged
        If cargando Then Exit Sub
        txtPresRecomDD.Text = txtPresRecomDI.Text
        txtPresRecomTI.Text = txtPresRecomDI.Text
        txtPresRecomAux.Text = txtPresRecomDI.Text
    End Sub
    Private Sub txtPresRecomTI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPresRecomTI.TextChanged
        If cargando Then Exit Sub
        txtPresRecomTD.Text = txtPresRecomTI.Text
    End Sub
    ''' <summary>
    ''' Brand typed for the front-left wheel is copied to the other four.
    ''' </summary>
    Private Sub txtMarcaDI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMarcaDI.TextChanged
        If cargando Then Exit Sub
        txtMarcaDD.Text = txtMarcaDI.Text
        txtMarcaTI.Text = txtMarcaDI.Text
        txtMarcaTD.Text = txtMarcaDI.Text
        txtMarcaAux.Text = txtMarcaDI.Text
    End Sub

    ''' <summary>
    ''' Requires data in at least one control under Panel2, searched through nested containers;
    ''' otherwise the error is shown on the button and validation is cancelled, which makes
    ''' ValidateChildren in Accept return False.
    ''' </summary>
    Private Sub btnAceptar_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles btnAceptar.Validating
        ErrorProvider1.SetError(btnAceptar, Nothing)
        Dim controles As List(Of Control) = (From c As Control In spcTodo.Panel2.Controls Select c).ToList
        If Not ValidarControles(controles) Then
            ErrorProvider1.SetError(btnAceptar, "Cargue al menos un dato")
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Depth-first search that returns True at the first control with data; a control without data
    ''' but with children is searched through those children.
    ''' </summary>
    Private Function ValidarControles(ByRef controles As List(Of Control)) As Boolean
        Dim valido As Boolean = False
        For Each c As Control In controles
            If validarControl(c) Then
                valido = True
                Exit For
            ElseIf c.Controls.Count > 0 Then
                Dim aux As List(Of Control) = (From c1 As Control In c.Controls Select c1).ToList
                If (ValidarControles(aux)) Then
                    valido = True
                    Exit For
                End If
            End If
        Next
        Return valido
    End Function
    ''' <summary>
    ''' Counts as data: a TextBox with non-blank text other than "0" (so "0.0" counts), a checked
    ''' CheckBox, or a ComboBox with non-blank text. Any other control type counts as empty.
    ''' </summary>
    Private Function validarControl(ByRef c As Control) As Boolean
        If c.GetType Is GetType(TextBox) Then
            If CType(c, TextBox).Text.Trim.Length = 0 Or CType(c, TextBox).Text.Trim = "0" Then Return False
        ElseIf c.GetType Is GetType(CheckBox) Then
            If Not CType(c, CheckBox).Checked Then Return False
        ElseIf c.GetType Is GetType(ComboBox) Then
            If CType(c, ComboBox).Text.Trim.Length = 0 Then Return False
        Else
            Return False
        End If
        Return True
    End Function

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' ValidateChildren raises btnAceptar_Validating, so the "at least one field" check runs
        ' here.
        If ValidateChildren() Then
            ' When saving, the user must answer Yes, and the default button is No.
            If Not persistir OrElse MessageBox.Show(My.Resources.Resources.CONFIRMACION_GUARDAR, "Atención", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                getVehiculoEstado()
                Dim rta As Boolean = True
                If persistir Then
                    rta = False
                    ' On any exception the transaction is rolled back, the error is shown and rta
                    ' stays False, so the form stays open with the entered values.
                    Cls.IniciarTrn()
                    Try
                        Cls.PersistirVehiculoEstado(Cls.VehiculoEstado)

                        Cls.gettrn.Commit()
                        rta = True
                    Catch ex As Exception
                        Cls.gettrn.Rollback()
                        MessageBox.Show(My.Resources.Resources.ERROR_GUARDAR & vbNewLine & ex.Message, "Atención")
                    End Try
                End If
                If rta Then
                    ' The caller reads the record from Tag after DialogResult OK; when nothing is
                    ' saved, this is the only way the result comes back.
                    Me.Tag = Cls.VehiculoEstado
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' Closes without copying fields into the record or setting Tag.
        Me.Close()
    End Sub
End Class
