' A Windows Forms screen to list, create, edit and delete route agendas, each with weekdays, a
' vehicle, a start date, an hour and a list of timed zone lines. All data passes through the
' ClsLogistica instance in Cls: BuscarAgendas fills lstAgendaRuta, the agenda being shown or
' edited lives in Cls.AgendaRuta, and two BindingSources feed the agenda grid and the zone-line
' grid. New or Modify marks the agenda "N" or "U" and enables editing. Save copies the controls
' back into Cls.AgendaRuta, validates, and persists inside a transaction. Removed zone lines are
' flagged "D" and hidden rather than taken out of the list.
Imports modEntities
Imports modEstilos.ClsEstilo
Imports modFunciones

Public Class FrmAgendaRuta

    ''' <summary>
    ''' Shared state for the whole form: every handler reads or writes its AgendaRuta, and the
    ''' agenda grid is fed from its lstAgendaRuta.
    ''' </summary>
    Private Cls As New ClsLogistica
    ''' <summary>
    ''' After each change to the zone lines this is rebound to a fresh FindAll result, so the grid
    ''' shows only lines whose EstadoFila is not "D".
    ''' </summary>
    Private bsAgendaRutaLinea As BindingSource
    Private bsAgendaRuta As BindingSource

    ''' <summary>
    ''' Stores the given session in the shared ClsVariablesSesion.Instancia, which AplicarEstilo
    ''' reads when the form loads.
    ''' </summary>
    Public Sub New(ByVal ClsVarS As ClsVariablesSesion)
        Call InitializeComponent()
        ClsVariablesSesion.Instancia = ClsVarS
    End Sub

    Public Sub New()
        Call InitializeComponent()
    End Sub

    Private Sub FrmAgendaRuta_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Me.dgvAgendaRuta.AutoGenerateColumns = False
        Me.dgvAgendaZonaLinea.AutoGenerateColumns = False


        AplicarEstilo(Me, ClsVariablesSesion.Instancia)


        With cbxVechiculos
            .DisplayMember = "v_Descripcion"
            .ValueMember = "id"
            .DataSource = ClsEnumerados.Instancia.lstVehiculo
        End With

        bsAgendaRutaLinea = New BindingSource
        bsAgendaRuta = New BindingSource


        ' The search must run before the binding sources get data, since the two assignments below
        ' read lstAgendaRuta and AgendaRuta from Cls.
        Me.Cls.BuscarAgendas()

        dgvAgendaRuta.DataSource = bsAgendaRuta
        dgvAgendaZonaLinea.DataSource = bsAgendaRutaLinea

        bsAgendaRuta.DataSource = Me.Cls.lstAgendaRuta
        bsAgendaRutaLinea.DataSource = Me.Cls.AgendaRuta.lstAgendaRutaLinea

        ' Starts in browse mode: editing controls and the detail panel are disabled and only the
        ' agenda grid is usable.
        HabGuardarYCancelar(False)
        CerrarTodo()

    End Sub

    Private Sub btoBuscar_Click(sender As System.Object, e As System.EventArgs) Handles btoBuscar.Click

        Me.Cls.BuscarAgendas()
        bsAgendaRuta.DataSource = Me.Cls.lstAgendaRuta
        ' ResetBindings(False) makes the grid reread its items, since only the list changed and
        ' not its schema.
        bsAgendaRuta.ResetBindings(False)


    End Sub

    Private Sub dgvAgendaRuta_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgvAgendaRuta.SelectionChanged

        ' With no selected row, the detail controls keep whatever they showed before.
        If dgvAgendaRuta.SelectedRows.Count > 0 Then
            Me.Cls.AgendaRuta = CType(dgvAgendaRuta.CurrentRow.DataBoundItem, agenda_ruta)
            With Me.Cls.AgendaRuta
                Me.dtpInicio.Value = .inicio
                Me.nudHora.Value = .hora
                Me.cbxVechiculos.SelectedValue = .vehiculo_id
                Me.txtCodigo.Text = .codigo

                For i As Integer = 0 To Me.chkLstDias.Items.Count - 1
                    ' Days are stored as one comma-joined string, and each item is checked when
                    ' its text appears in it; for example, dias "Lunes,Martes" checks Lunes and
                    ' Martes.
                    Me.chkLstDias.SetItemChecked(i, .dias.Contains(Me.chkLstDias.Items(i)))
                Next

            End With

            bsAgendaRutaLinea.DataSource = Me.Cls.AgendaRuta.lstAgendaRutaLinea.FindAll(Function(x) (x.EstadoFila <> "D"))
        
        End If

    End Sub

    ''' <summary>
    ''' Picks a zone, asks for a time, checks the zone and time against other agendas for the
    ''' checked days, then against this agenda's own lines, and only then adds the line.
    ''' </summary>
    Private Sub AgregarZonaToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles AgregarZonaToolStripMenuItem.Click

        Dim dlg As New DlgZona
        If dlg.ShowDialog = DialogResult.OK Then

            Dim lzonalinea As New agenda_ruta_linea
            lzonalinea.Zona = dlg.Tag
            lzonalinea.zona_id = lzonalinea.Zona.id

            ' Joins the checked days and drops the trailing comma; Lunes and Miercoles give
            ' "Lunes,Miercoles", and with none checked the string stays empty.
            Dim v_dias = ""

            For Each i In Me.chkLstDias.CheckedItems
                v_dias &= i & ","
            Next

            If v_dias.Length > 0 Then v_dias = v_dias.Remove(v_dias.Length - 1)


            Dim f As New FrmIngresar("Indique el horario", "Horario", "12:00:00", "H"c, 0, True, True)
            If f.ShowDialog = DialogResult.OK Then
                ' When the dialog is cancelled, the zone is not added.
                lzonalinea.horario = f.Tag
            Else
                Exit Sub
            End If

            
            ' A non-empty message from this check means a conflict, so it is shown and the line is
            ' not added.
            Dim msg As String = Me.Cls.VerificarZonaHorarioDuplicado(v_dias, dlg.Tag, lzonalinea.horario)

            If msg.Length > 0 Then
                MessageBox.Show(msg)
            Else

                ' The local check looks at every line, including ones flagged "D", and matches on
                ' both horario and zona_id.
                If (Not Me.Cls.AgendaRuta.lstAgendaRutaLinea.Exists(Function(x) x.horario = lzonalinea.horario And x.zona_id = lzonalinea.zona_id)) Then
                    Me.Cls.AgendaRuta.lstAgendaRutaLinea.Add(lzonalinea)
                    bsAgendaRutaLinea.DataSource = Me.Cls.AgendaRuta.lstAgendaRutaLinea.FindAll(Function(x) (x.EstadoFila <> "D"))
                Else
                    MessageBox.Show("Atencion la Zona: " & lzonalinea.Zona.v_CodNombre & " en el horario " & lzonalinea.horario.TimeOfDay.ToString & "  ya esta en esta agenda de ruta ")
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Paints the colour column from the zone's hex colour with "#" added, so "FF0000" becomes
    ''' "#FF0000". The selection colour is set too, so highlighting does not hide it. Zones with an
    ''' empty colour keep the default style.
    ''' </summary>
    Private Sub PintarGrilla()


        For Each dgvr As DataGridViewRow In dgvAgendaZonaLinea.Rows

            Dim z As zona
            z = CType(dgvr.DataBoundItem, agenda_ruta_linea).Zona

            If z.color <> "" Then
                dgvr.Cells(Me.colorCol.Name).Style.BackColor = ColorTranslator.FromHtml("#" & z.color)
                dgvr.Cells(Me.colorCol.Name).Style.SelectionBackColor = ColorTranslator.FromHtml("#" & z.color)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Runs after every rebinding, because a new DataSource creates new rows that need their
    ''' colours applied again.
    ''' </summary>
    Private Sub dgvAgendaZonaLinea_DataBindingComplete(sender As Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvAgendaZonaLinea.DataBindingComplete
        PintarGrilla()
    End Sub

    ''' <summary>
    ''' Clears Cls.AgendaRuta, marks it "N", and resets the detail controls before editing is
    ''' enabled.
    ''' </summary>
    Private Sub btoNuevo_Click(sender As System.Object, e As System.EventArgs) Handles btoNuevo.Click
        SplitContainer1.Panel2.Enabled = True
        Me.Cls.AgendaRuta = Nothing
        Me.Cls.AgendaRuta.EstadoFila = "N"c
        Inicializar()
        HabGuardarYCancelar(True)
    End Sub

    ''' <summary>
    ''' Rebuilds the weekday list from lstDiasSemana, so every day starts unchecked, and takes the
    ''' default hour and start date from ClsMain.
    ''' </summary>
    Private Sub Inicializar()

        Me.txtCodigo.Text = ""
        Me.chkLstDias.Items.Clear()

        For Each d As String In ClsEnumerados.Instancia.lstDiasSemana
            Me.chkLstDias.Items.Add(d)
        Next

        Me.nudHora.Value = ClsMain.FechaHora.Hour
        Me.dtpInicio.Value = ClsMain.FechaHoy

        bsAgendaRutaLinea.DataSource = Me.Cls.AgendaRuta.lstAgendaRutaLinea
        Me.bsAgendaRutaLinea.ResetBindings(False)

    End Sub

    ''' <summary>
    ''' Keeps the agenda already selected and marks it "U"; edits apply to the same object that is
    ''' bound in the agenda grid.
    ''' </summary>
    Private Sub btoModificar_Click(sender As System.Object, e As System.EventArgs) Handles btoModificar.Click
        SplitContainer1.Panel2.Enabled = True
        HabGuardarYCancelar(True)
        Me.Cls.AgendaRuta.EstadoFila = "U"c
    End Sub

    Private Sub CerrarTodo()
        SplitContainer1.Panel2.Enabled = False

    End Sub

    ''' <summary>
    ''' Switches between edit and browse modes. The agenda grid is disabled while editing so that a
    ''' selection change cannot replace Cls.AgendaRuta mid-edit.
    ''' </summary>
    Private Sub HabGuardarYCancelar(ByVal flag As Boolean)
        Me.GroupBox1.Enabled = flag
        dtpInicio.Enabled = flag
        cbxVechiculos.Enabled = flag
        btoGuardar.Enabled = flag
        btnCancelar.Enabled = flag
        dgvAgendaRuta.Enabled = Not flag
        dgvAgendaZonaLinea.Enabled = flag
    End Sub

    Private Sub btoGuardar_Click(sender As System.Object, e As System.EventArgs) Handles btoGuardar.Click

        ' ValidateChildren runs the Validating handlers below; if any of them cancels, nothing is
        ' copied or saved.
        If Me.ValidateChildren Then
            HabGuardarYCancelar(False)

            With Me.Cls.AgendaRuta
                .codigo = Me.txtCodigo.Text
                .dias = ""
                For Each v In Me.chkLstDias.CheckedItems
                    .dias &= v & ","
                Next
                ' Removing the last character relies on at least one day being checked, which
                ' chkLstDias_Validating requires before validation passes.
                .dias = .dias.Remove(.dias.Length - 1)
                .vehiculo_id = Me.cbxVechiculos.SelectedValue
                .inicio = Me.dtpInicio.Value
                .hora = Me.nudHora.Value
            End With

            ' Opens the transaction before persisting. It commits only if PersistirAgendaRuta
            ' returns without throwing; on any exception it rolls back and shows the message.
            Me.Cls.IniciarTrn()
            Dim flag As Boolean
            Try
                Me.Cls.PersistirAgendaRuta()
                Me.Cls.gettrn.Commit()
                flag = True
            Catch ex As Exception
                Me.Cls.gettrn.Rollback()
                MessageBox.Show(ex.Message)
            End Try

            ' Only after a commit is the panel closed and the agenda list reloaded.
            If flag Then
                CerrarTodo()
                Me.Cls.BuscarAgendas()
                bsAgendaRuta.DataSource = Me.Cls.lstAgendaRuta
            End If
            
        End If

    End Sub

    Private Sub chkLstDias_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles chkLstDias.Validating
        If Me.chkLstDias.CheckedItems.Count = 0 Then
            ErrorProvider1.SetError(Me.chkLstDias, "Debe seleccionar al menos un dia")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(Me.chkLstDias, Nothing)
        End If

    End Sub

    Private Sub cbxVechiculos_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbxVechiculos.Validating
        ' Checks the combo's displayed text rather than SelectedValue.
        If Me.cbxVechiculos.Text.Length = 0 Then
            ErrorProvider1.SetError(Me.cbxVechiculos, "Debe seleccionar un vehiculo")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(Me.cbxVechiculos, Nothing)
        End If

    End Sub

    Private Sub dgvAgendaZonaLinea_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles dgvAgendaZonaLinea.Validating
        ' RowCount counts the grid's rows, which are only the lines not flagged "D".
        If dgvAgendaZonaLinea.RowCount = 0 Then
            ErrorProvider1.SetError(Me.dgvAgendaZonaLinea, "Debe agregar al menos una zona")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(Me.dgvAgendaZonaLinea, Nothing)
            If Not zonasValidas() Then e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Marks every bound row with the "Zona repetida" error text and returns True if there is at
    ''' least one row; with no rows it returns False.
    ''' </summary>
    Private Function zonasValidas() As Boolean
        Dim flag As Boolean = False

        For Each dgvr As DataGridViewRow In dgvAgendaZonaLinea.Rows

            Dim z As agenda_ruta_linea
            z = CType(dgvr.DataBoundItem, agenda_ruta_linea)
            dgvr.ErrorText = "Zona repetida"
            flag = True

        Next

        Return flag

    End Function

    ''' <summary>
    ''' The line is flagged "D" instead of being removed, then the grid is rebound to the filtered
    ''' list so it drops from view.
    ''' </summary>
    Private Sub EliminarToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles EliminarToolStripMenuItem.Click
        If dgvAgendaZonaLinea.SelectedRows.Count > 0 Then
            If dgvAgendaZonaLinea.CurrentRow.DataBoundItem IsNot Nothing Then

                CType(dgvAgendaZonaLinea.CurrentRow.DataBoundItem, agenda_ruta_linea).EstadoFila = "D"c
                bsAgendaRutaLinea.DataSource = Me.Cls.AgendaRuta.lstAgendaRutaLinea.FindAll(Function(x) (x.EstadoFila <> "D"))

            End If

        End If

    End Sub

    ''' <summary>
    ''' Deleting reuses the save path: the selected agenda is marked "D" and btoGuardar_Click runs,
    ''' so the same validation and transaction apply.
    ''' </summary>
    Private Sub btoEliminar_Click(sender As System.Object, e As System.EventArgs) Handles btoEliminar.Click
        If MessageBox.Show("¿Esta seguro que desea eliminar la agenda de ruta?", "Eliminar", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

            Me.Cls.AgendaRuta = CType(dgvAgendaRuta.CurrentRow.DataBoundItem, agenda_ruta)
            Me.Cls.AgendaRuta.EstadoFila = "D"c
            btoGuardar_Click(sender, e)

        End If

    End Sub

    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        CerrarTodo()
        HabGuardarYCancelar(False)
    End Sub

    Private Sub dgvAgendaZonaLinea_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAgendaZonaLinea.CellContentClick

    End Sub

    ''' <summary>
    ''' Edits the time of the current zone line in place and restores the previous time on any
    ''' conflict.
    ''' </summary>
    Private Sub ModificarHoraToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ModificarHoraToolStripMenuItem.Click

        If dgvAgendaZonaLinea.RowCount > 0 Then

            Dim agendaRL = New agenda_ruta_linea
            agendaRL = dgvAgendaZonaLinea.CurrentRow.DataBoundItem

            Dim v_dias = ""
            For Each i In Me.chkLstDias.CheckedItems
                v_dias &= i & ","
            Next
            If v_dias.Length > 0 Then v_dias = v_dias.Remove(v_dias.Length - 1)


            Dim horarioAnterior As Date = agendaRL.horario
            Dim f As New FrmIngresar("Indique el horario", "Horario", agendaRL.horario, "H"c, 0, True, True)
            
            If f.ShowDialog = DialogResult.OK Then
                agendaRL.horario = f.Tag
            End If


            ' When the time equals 1900-01-01 00:00:00, no duplicate checks run.
            If agendaRL.horario <> "1900-01-01 00:00:00" Then

                Dim msg As String = Me.Cls.VerificarZonaHorarioDuplicado(v_dias, agendaRL.Zona, agendaRL.horario)

                If msg.Length <= 0 Then

                    ' IsNot leaves the edited line out, so it cannot clash with its own new time.
                    If (Not Me.Cls.AgendaRuta.lstAgendaRutaLinea.Exists(Function(x) x IsNot agendaRL And x.horario = agendaRL.horario And x.zona_id = agendaRL.zona_id)) Then
                        ' The time was changed on the bound object itself, so a reset is enough to
                        ' refresh the grid.
                        bsAgendaRutaLinea.ResetBindings(False)
                    Else
                        MessageBox.Show("Atencion la Zona: " & agendaRL.Zona.v_CodNombre & " en el horario " & agendaRL.horario.TimeOfDay.ToString & "  en esta de agenda de ruta ")
                        agendaRL.horario = horarioAnterior
                    End If

                Else
                    MessageBox.Show(msg)
                    agendaRL.horario = horarioAnterior
                End If

            End If


        End If

    End Sub

    Private Sub chkLstDias_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles chkLstDias.SelectedIndexChanged

    End Sub
End Class
