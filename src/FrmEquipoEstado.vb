Imports modEntities

''' <summary>
''' The state of an item of equipment: its next service, the checks the screen configuration "FrmEquipoEstado" lists
''' (a JSON object of key and kind: "SI/NO" gives a tick box, anything else a text box) and remarks, all kept in the
''' state's adicionales under their keys. The equipment twin of FrmVehiculoEstado.
''' </summary>
Public Class FrmEquipoEstado
    ''' <summary>
    ''' Holds the item of equipment, the state shown and the transaction used when saving.
    ''' </summary>
    Private Cls As New ClsEquipo
    Private persistir As Boolean = True
    Private soloLectura As Boolean = False
    ''' <summary>
    ''' Set only by the date-range constructor. It switches the form to browsing mode in Load.
    ''' </summary>
    Private conFechas As Boolean = False
    ''' <summary>
    ''' The state to select first when browsing. It is matched by id against the rows in the range.
    ''' </summary>
    Private estadoInicial As equipo_estado

    ''' <summary>Browses the item's states between the dates, starting on the one given (if it is among them).</summary>
    Public Sub New(ByVal Equipo As equipo, ByVal desde As Date, ByVal hasta As Date, ByVal EquipoEstado As equipo_estado)
        MyBase.New()
        InitializeComponent()
        Cls.Equipo = Equipo
        estadoInicial = EquipoEstado
        conFechas = True
        dtpDesde.Value = desde
        dtpHasta.Value = hasta
        ' Browsing mode has no accept or cancel. Cls.EquipoEstado is not set here; the grid
        ' selection sets it in Load.
        spcTodo.Panel2.Controls.Remove(btnAceptar)
        spcTodo.Panel2.Controls.Remove(btnCancelar)
    End Sub

    ''' <summary>Shows one state, read only.</summary>
    Public Sub New(ByVal EquipoEstado As equipo_estado)
        MyBase.New()
        InitializeComponent()
        Cls.EquipoEstado = EquipoEstado
        Cls.Equipo = Cls.EquipoEstado.Equipo
        persistir = False
        soloLectura = True
        spcTodo.Panel2.Controls.Remove(btnAceptar)
        spcTodo.Panel2.Controls.Remove(btnCancelar)
    End Sub

    ''' <summary>Enters or edits a state; with persistir it is saved, otherwise the caller gets it in Tag.</summary>
    Public Sub New(ByVal EquipoEstado As equipo_estado, ByVal persistir As Boolean)
        MyBase.New()
        InitializeComponent()
        Cls.EquipoEstado = EquipoEstado
        Cls.Equipo = Cls.EquipoEstado.Equipo
        Me.persistir = persistir
        ' This is the only constructor that renames the form.
        Me.Name = "FrmEquipoEstadoCargar"
    End Sub

    Private Sub FrmEquipoEstado_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modEstilos.ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)
        Me.WindowState = FormWindowState.Normal
        ' The check boxes are created before setSoloLectura and MostrarEquipoEstado run, so they
        ' are locked in read-only mode and get their stored values.
        CrearCampos()
        If conFechas Then
            ' Browsing forces read-only with no saving, whatever the constructor set.
            persistir = False
            soloLectura = True
            dtpDesdeHasta_ValueChanged(Nothing, Nothing)
            If estadoInicial IsNot Nothing Then
                ' Setting CurrentCell moves the selection, and SelectionChanged then shows that
                ' state. When no id matches, the grid's default selection stays.
                For Each fila As DataGridViewRow In dgvEquipoEstado.Rows
                    If CType(fila.DataBoundItem, equipo_estado).id = estadoInicial.id Then dgvEquipoEstado.CurrentCell = fila.Cells(0)
                Next
            End If
        Else
            ' Without dates, the list panel is collapsed and the form is narrowed by the panel
            ' plus the splitter, so the edit panel keeps its width.
            Me.Width -= spcTodo.Panel1.Width + spcTodo.SplitterWidth
            spcTodo.Panel1Collapsed = True
        End If
        setSoloLectura()
        MostrarEquipo()
        MostrarEquipoEstado()
    End Sub

    ''' <summary>One box per check of the screen configuration, tagged with its key.</summary>
    Private Sub CrearCampos()
        For Each campo In adicional.Leer(Cls.configuracionFormulario)
            ' ToUpper makes "si/no" in any case a tick box. Every other kind gets a label and a
            ' text box.
            If campo.Value.ToUpper = "SI/NO" Then
                flpCampos.Controls.Add(New CheckBox With {.Text = campo.Key, .Tag = campo.Key, .AutoSize = True})
            Else
                flpCampos.Controls.Add(New Label With {.Text = campo.Key & ":", .Width = 150, .TextAlign = ContentAlignment.MiddleRight})
                flpCampos.Controls.Add(New TextBox With {.Tag = campo.Key, .Width = 200})
            End If
            ' A flow break after the last control added puts each check on its own row.
            flpCampos.SetFlowBreak(flpCampos.Controls(flpCampos.Controls.Count - 1), True)
        Next
    End Sub

    Private Sub setSoloLectura()
        If soloLectura Then
            modEstilos.ClsEstilo.HacerSoloLectura(Me)
            ' HacerSoloLectura locks the whole form, so the date pickers and the grid are
            ' re-enabled to keep browsing possible.
            dtpDesde.Enabled = True
            dtpHasta.Enabled = True
            dgvEquipoEstado.Enabled = True
        End If
    End Sub

    Private Sub MostrarEquipo()
        lblEquipo.Text = Cls.Equipo.vCodigoMarcaModelo & " " & Cls.Equipo.descripcion
        pbxEquipo.Image = My.Resources.Resources.equipo_aire
    End Sub

    Private Sub MostrarEquipoEstado()
        With Cls.EquipoEstado
            lblFecha.Text = .fechahora.ToShortDateString & " " & .fechahora.ToShortTimeString
            ' An unsaved state carries FechaVacia, and its date label is hidden.
            lblFecha.Visible = .fechahora <> dbCOLUMNS.FechaVacia
            dtpProximoServicio.Checked = .proximo_servicio <> dbCOLUMNS.FechaVacia
            ' The checked state of dtpProximoServicio means "has a next service". Value is set
            ' only when a real date exists, so the picker is never given FechaVacia.
            If dtpProximoServicio.Checked Then dtpProximoServicio.Value = .proximo_servicio
            MostrarAdicionalControl(spcTodo.Panel2)
        End With
    End Sub

    Private Sub getEquipoEstado()
        With Cls.EquipoEstado
            .Equipo = Cls.Equipo
            ' Unchecked stores FechaVacia. .Date drops the time of day.
            .proximo_servicio = If(dtpProximoServicio.Checked, dtpProximoServicio.Value.Date, dbCOLUMNS.FechaVacia)
            getAdicionalControl(spcTodo.Panel2)
        End With
    End Sub

    ''' <summary>Text boxes and tick boxes show the adicional of their Tag ("SI"/"NO" for tick boxes).</summary>
    Private Sub MostrarAdicionalControl(ByVal c As Control)
        ' Only controls with a non-blank string Tag are filled; the labels created in CrearCampos
        ' have no Tag. The recursion reaches boxes nested in any panel.
        If TypeOf c.Tag Is String AndAlso CStr(c.Tag).Trim.Length > 0 Then
            If TypeOf c Is TextBox Then
                c.Text = Cls.EquipoEstado.getAdicional(c.Tag)
            ElseIf TypeOf c Is CheckBox Then
                ' Any stored value other than "SI", including a missing one, leaves the box
                ' unticked.
                CType(c, CheckBox).Checked = Cls.EquipoEstado.getAdicional(c.Tag) = "SI"
            End If
        End If
        For Each ctrl As Control In c.Controls
            MostrarAdicionalControl(ctrl)
        Next
    End Sub

    Private Sub getAdicionalControl(ByVal c As Control)
        If TypeOf c.Tag Is String AndAlso CStr(c.Tag).Trim.Length > 0 Then
            If TypeOf c Is TextBox Then
                Cls.EquipoEstado.setAdicional(c.Tag, c.Text)
            ElseIf TypeOf c Is CheckBox Then
                ' Tick boxes store "SI" or "NO", which MostrarAdicionalControl reads back.
                Cls.EquipoEstado.setAdicional(c.Tag, IIf(CType(c, CheckBox).Checked, "SI", "NO"))
            End If
        End If
        For Each ctrl As Control In c.Controls
            getAdicionalControl(ctrl)
        Next
    End Sub

    Private Sub dtpDesdeHasta_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDesde.ValueChanged, dtpHasta.ValueChanged
        If conFechas Then
            ' Both ends are inclusive and compared by date only. For example, desde 1 and hasta 3
            ' keep states recorded at any hour of day 3.
            dgvEquipoEstado.DataSource = Cls.Equipo.lstEquipoEstado.FindAll(Function(x) x.fechahora.Date >= dtpDesde.Value.Date And x.fechahora.Date <= dtpHasta.Value.Date)
        End If
    End Sub

    Private Sub dgvEquipoEstado_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvEquipoEstado.SelectionChanged
        If conFechas Then
            If dgvEquipoEstado.CurrentRow IsNot Nothing Then
                Cls.EquipoEstado = dgvEquipoEstado.CurrentRow.DataBoundItem
            Else
                Cls.EquipoEstado = Nothing
            End If
            MostrarEquipoEstado()
        End If
    End Sub

    Private Sub btnAceptar_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles btnAceptar.Validating
        ErrorProvider1.SetError(btnAceptar, Nothing)
        ' Accepting needs a next-service date or at least one ticked box or non-blank text box in
        ' Panel2. A text box holding only spaces does not count.
        If Not dtpProximoServicio.Checked AndAlso Not HayDatos(spcTodo.Panel2) Then
            ErrorProvider1.SetError(btnAceptar, "Cargue al menos un dato")
            e.Cancel = True
        End If
    End Sub

    Private Function HayDatos(ByVal c As Control) As Boolean
        If TypeOf c Is TextBox AndAlso c.Text.Trim.Length > 0 Then Return True
        If TypeOf c Is CheckBox AndAlso CType(c, CheckBox).Checked Then Return True
        ' Recurses into child controls, so boxes inside nested panels are found.
        Return c.Controls.Cast(Of Control).Any(Function(h) HayDatos(h))
    End Function

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' ValidateChildren raises btnAceptar_Validating, and a cancel there stops the save.
        If ValidateChildren() Then
            ' Confirmation is asked only when saving, with No as the default button.
            If Not persistir OrElse MessageBox.Show(My.Resources.Resources.CONFIRMACION_GUARDAR, "Atención",
                    MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The form values are copied into the state before it is saved or handed back.
                getEquipoEstado()
                Dim rta As Boolean = True
                If persistir Then
                    rta = False
                    Cls.IniciarTrn()
                    Try
                        Cls.PersistirEquipoEstado(Cls.EquipoEstado)
                        Cls.gettrn.Commit()
                        rta = True
                    Catch ex As Exception
                        Cls.gettrn.Rollback()
                        MessageBox.Show(My.Resources.Resources.ERROR_GUARDAR & vbNewLine & ex.Message, "Atención")
                    End Try
                End If
                ' After a failed save, rta stays False and the form stays open. Otherwise the
                ' state is returned in Tag, whether or not it was saved.
                If rta Then
                    Me.Tag = Cls.EquipoEstado
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' Closes without setting DialogResult.
        Me.Close()
    End Sub
End Class
