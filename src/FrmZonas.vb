' Maintains delivery zones in a grid-and-detail form: the grid lists the shared zone list,
' optionally filtered by a search box, and the row picked fills the editors and becomes Cls.Zona.
' Editing or creating a zone unlocks the editor panel and locks the grid, so that zone stays fixed
' until it is saved or cancelled. Saving copies the editors back into the zone and persists it
' inside one transaction, restoring the old field values if anything fails. Every rebind of the
' grid is followed by PintarGrilla, because the color cells are styled per row and not through
' binding.
Imports modEntities
Imports modEstilos
Imports modFunciones
Imports modEntidad
Imports modRecursos

Public Class FrmZonas
    ''' <summary>
    ''' Holds the zone being shown or edited in Cls.Zona, which every handler below reads, and owns
    ''' the transaction used when saving.
    ''' </summary>
    Dim Cls As New ClsLogistica
    Dim bgsZonas As New BindingSource

    Public Sub New(VariableSesion As ClsVariablesSesion)
        InitializeComponent()
        ClsVariablesSesion.Instancia = VariableSesion
        dgvZonas.AutoGenerateColumns = False
    End Sub

    Private Sub FrmOcupacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)

        ' The combo is bound before any row is selected, so that setting SelectedValue to a zone's
        ' usuario_id can find the matching user.
        With cbxVendedor
            .DisplayMember = "usuario"
            .ValueMember = "entidad_id"
            .DataSource = ClsEnumerados.Instancia.lst_Usuario
        End With

        dgvZonas.DataSource = bgsZonas
        bgsZonas.DataSource = ClsEnumerados.Instancia.lstZona
        bgsZonas.ResetBindings(False)

        ' Starts in read-only mode, then runs an empty search, which binds the whole list and
        ' paints the color cells.
        CerrarTodo()
        btnBuscar_Click(sender, e)

        txtbuscar.Control.Select()

    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' Matching is a case-insensitive substring test on nombre or codigo, so "nor" finds a zone
        ' named "Norte". The filtered result is a new list, so edits made through the grid still
        ' reach the same zone objects.
        If txtbuscar.TextLength > 0 Then
            bgsZonas.DataSource = (From z As zona In ClsEnumerados.Instancia.lstZona
                                   Where z.nombre.ToLower.Contains(txtbuscar.Text.ToLower) _
                                   Or z.codigo.ToLower.Contains(txtbuscar.Text.ToLower)
                                   Select z).ToList()
        Else
            bgsZonas.DataSource = ClsEnumerados.Instancia.lstZona
        End If
        ' PersistirZona changes lstZona in place, which the source, already holding it, would not read again.
        bgsZonas.ResetBindings(False)
        PintarGrilla()
    End Sub

    Private Sub PintarGrilla()
        ' Cell styles are lost when the rows are rebuilt by a rebind, so this has to run after
        ' each one. Rows whose color is empty keep the default style.
        For Each _row As DataGridViewRow In dgvZonas.Rows
            With DirectCast(_row.DataBoundItem, zona)
                If .color <> "" Then
                    _row.Cells(colColor.Name).Style.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & .color)
                    _row.Cells(colColor.Name).Style.SelectionBackColor = System.Drawing.ColorTranslator.FromHtml("#" & .color)
                End If
            End With
        Next
    End Sub

    Private Sub dgvZonas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvZonas.SelectionChanged
        ' Copies the current row's zone into the editors. When the zone has no color, pnlColor
        ' keeps whatever color it already had.
        If dgvZonas.SelectedRows.Count > 0 Then
            Cls.Zona = DirectCast(dgvZonas.CurrentRow.DataBoundItem, zona)
            With Cls.Zona
                txtCodigo.Text = .codigo
                txtDescripcion.Text = .descripcion
                txtNombre.Text = .nombre
                txtImporte.Text = CStr(.importe)
                If .color <> "" Then
                    pnlColor.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & .color)
                End If
                cbxVendedor.SelectedValue = .usuario_id
                chkZonaDefecto.Checked = .vEsZonaDefecto
                VerificarZona()
            End With
        End If
    End Sub

    Private Sub VerificarZona()
        ' The button shows an add icon when the zone has no points and an edit icon otherwise.
        ' With 4 points, for example, the label reads "Poligono de 4 vertices".
        If Cls.Zona.lstZonaPunto.Count > 0 Then
            btnModificarPoligono.Image = My.Resources.Resources.modif
        Else
            btnModificarPoligono.Image = My.Resources.Resources.add
        End If
        Me.lblPoligono.Text = "Poligono de " & Cls.Zona.lstZonaPunto.Count & " vertices"
    End Sub

#Region "Acciones de Botones de habilitacion de Controles. "
    ''' <summary>
    ''' Returns the form to browse mode: the editors are locked and the grid is enabled, so the
    ''' selection can change Cls.Zona again.
    ''' </summary>
    Private Sub CerrarTodo()
        Panel2.Enabled = False
        dgvZonas.Enabled = True
        btnGuardar.Enabled = False
        btnEditar.Enabled = True
        btnNuevo.Enabled = True
        PintarGrilla()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Panel2.Enabled = True
        btnGuardar.Enabled = True
        ' The grid is disabled while editing, so a selection change cannot swap Cls.Zona before it
        ' is saved.
        dgvZonas.Enabled = False
        Cls.Zona.EstadoFila = "U"c
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        Panel2.Enabled = True
        btnEditar.Enabled = False
        txtNombre.Text = ""
        txtCodigo.Text = ""
        txtDescripcion.Text = ""
        txtImporte.Text = ""
        chkZonaDefecto.Checked = False
        lklColor.Text = "Elegir Color"
        lklColor.BackColor = Color.FromArgb(131, 130, 129)
        btnGuardar.Enabled = True
        dgvZonas.Enabled = False
        Cls.Zona = Nothing
        Cls.Zona.EstadoFila = "N"c
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        ' The row is marked "D" and persisted at once. The search is then cleared and rerun, so
        ' the grid rebinds to the full list.
        If dgvZonas.SelectedRows.Count > 0 Then
            If MessageBox.Show("¿Esta seguro que desea eliminar la zona " & Cls.Zona.nombre & "?", "Atencion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Cls.Zona = DirectCast(dgvZonas.CurrentRow.DataBoundItem, zona)
                Cls.Zona.EstadoFila = "D"c
                Cls.PersistirZona()
                txtbuscar.Text = ""
                btnBuscar_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' Points cleared and not saved are read again from the database.
        Cls.Zona.lstZonaPunto = Nothing
        VerificarZona()
        CerrarTodo()

    End Sub


    Private Sub lklColor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklColor.LinkClicked
        ' The dialog opens on the panel's current color, and cancelling leaves that color
        ' unchanged. The zone's color field is only set from the panel when saving.
        Dim dc As New ColorDialog()
        dc.AllowFullOpen = True
        dc.ShowHelp = True
        dc.Color = Me.pnlColor.BackColor
        If dc.ShowDialog = DialogResult.OK Then
            pnlColor.BackColor = dc.Color
        End If

    End Sub

#End Region

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' ValidateChildren returns False when any Validating handler sets e.Cancel, for example an
        ' empty name or code, and nothing is saved.
        If ValidateChildren() Then
            Dim confirmado As Boolean
            With Cls.Zona
                ' These values are kept so that a failed save leaves the zone, which the grid also
                ' holds, exactly as it was.
                Dim antColor As String = .color
                Dim antNombre As String = .nombre
                Dim antCodigo As String = .codigo
                Dim antDescripcion As String = .descripcion
                Dim antImporte = .importe
                Dim antUsuario = .usuario_id
                Dim antAdicionales As String = .adicionales
                ' Stores the color as ARGB hex, alpha included: opaque red is &HFFFF0000, so
                ' "FFFF0000" is stored.
                .color = Hex(pnlColor.BackColor.ToArgb)
                .nombre = txtNombre.Text
                .codigo = txtCodigo.Text
                .descripcion = txtDescripcion.Text
                ' An empty amount leaves the previous importe unchanged. CInt of an empty
                ' selection gives 0.
                If txtImporte.Text.Length > 0 Then
                    .importe = CDec(txtImporte.Text)
                End If
                .usuario_id = CInt(cbxVendedor.SelectedValue)
                .setAdicional("zona_defecto", CStr(IIf(chkZonaDefecto.Checked, "1", "0")))

                Cls.IniciarTrn()

                Try
                    ' Persisting the zone and clearing the default flag on the other zones share
                    ' one transaction, so either both are committed or both are rolled back.
                    Cls.PersistirZona()
                    If chkZonaDefecto.Checked Then
                        Cls.QuitarZonaDefectoAOtras()
                    End If
                    Cls.gettrn.Commit()
                    confirmado = True
                Catch ex As Exception
                    Cls.gettrn.Rollback()
                    .color = antColor
                    .nombre = antNombre
                    .codigo = antCodigo
                    .descripcion = antDescripcion
                    .importe = antImporte
                    .usuario_id = antUsuario
                    .adicionales = antAdicionales
                    MessageBox.Show(ex.Message)
                End Try
            End With
            If confirmado Then
                MessageBox.Show("Los datos se actualizaron correctamente.", "Alta de Zona", MessageBoxButtons.OK, MessageBoxIcon.Information)
                CerrarTodo()
            End If
        End If
        ' The grid is rebound even when validation or the save failed, so it shows the current
        ' state of the list.
        txtbuscar.Text = ""
        btnBuscar_Click(Nothing, Nothing)
    End Sub

    Private Sub txtNombre_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtNombre.Validating
        ' Setting e.Cancel keeps focus on the box and makes ValidateChildren fail. A name made
        ' only of spaces counts as empty.
        If txtNombre.Text.Trim.Length = 0 Then
            ErrorProvider1.SetError(txtNombre, "Ingrese el nombre.")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(txtNombre, Nothing)
        End If
    End Sub

    Private Sub txtCodigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        If txtCodigo.Text.Trim.Length = 0 Then
            ErrorProvider1.SetError(txtCodigo, "Ingrese el código.")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(txtCodigo, Nothing)
        End If
    End Sub

    Private Sub txtImporte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtImporte.KeyPress
        ' Every key typed in the amount box is passed through FuncUtiles.contDecimal, and the
        ' character it returns replaces the one typed.
        e.KeyChar = FuncUtiles.contDecimal(txtImporte, e.KeyChar, False, 2)
    End Sub

    Private Sub btnModificarPoligono_Click(sender As Object, e As EventArgs) Handles btnModificarPoligono.Click
        ' The dialog hands back the edited zone through its Tag. It replaces Cls.Zona only when
        ' the user confirms with OK.
        Using frm As New FrmZonaPuntoNueva(Cls.Zona)
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Cls.Zona = CType(frm.Tag, zona)
            End If
        End Using
    End Sub

    Private Sub btnEliminarPoligono_Click(sender As Object, e As EventArgs) Handles btnEliminarPoligono.Click
        If MessageBox.Show("¿Desea eliminar los puntos del poligono?", "Eliminar Puntos", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            ' Only the zone's in-memory point list is emptied here. Cancelling the edit sets the
            ' list to Nothing, so the points are read again.
            Cls.Zona.lstZonaPunto.Clear()
            VerificarZona()
        End If
    End Sub
End Class
