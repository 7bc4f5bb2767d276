' Shows zones in a grid that the user can search, inspect on a map and edit, and returns the
' picked zone in Tag with DialogResult OK. BuscarZona loads the list through the ClsZona instance,
' drops deactivated zones unless the checkbox is on, rebinds the grid and restyles it with
' PintarGrilla. Selecting a row stores the zone in Cls.Zona, which the accept, map, context-menu
' and edit handlers all read. If the map window is open, each selection change also loads that
' zone into it. New, modify and deactivate refresh the list afterwards, and new and modify close
' the map first.
Imports modEntities
Imports modReportes
Imports modPermisos
Public Class DlgZona
    ''' <summary>
    ''' Holds both the loaded zone list and the currently selected zone, shared by every handler.
    ''' </summary>
    Dim Cls As New ClsZona
    Dim bgsZona As New BindingSource
    ''' <summary>
    ''' Map window; it stays Nothing while closed, and it is reset to Nothing after closing so the
    ''' next toggle creates a fresh window.
    ''' </summary>
    Protected Friend WithEvents frmZonas As FrmMapa

    ''' <summary>
    ''' Default text and selected-text colors of the grid, taken after styling so that active rows
    ''' can be restored after being painted red.
    ''' </summary>
    Dim colBack As Drawing.Color
    Dim colSelBack As Drawing.Color
    ''' <summary>
    ''' Fonts are created once, on first paint, and reused on every later repaint.
    ''' </summary>
    Dim fntBaja As Drawing.Font
    Dim fntNormal As Drawing.Font
    Dim fntSubrayada As Drawing.Font

    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Publishes the session to the shared instance before anything else runs, because the style
    ''' and data code reads it from there.
    ''' </summary>
    Sub New(ClsVarS As ClsVariablesSesion)

        InitializeComponent()

        ClsVariablesSesion.Instancia = ClsVarS
        Cls = New ClsZona
        Cls.Zona = New zona
        ' Only the designer-defined columns are shown; this must be set before the first binding.
        dgvZona.AutoGenerateColumns = False
        BuscarZona()
    End Sub

    Private Sub FrmZona_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        modEstilos.ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)
        dgvZona.AutoGenerateColumns = False

        ' Captured after AplicarEstilo so the restored colors match the applied style.
        colBack = dgvZona.DefaultCellStyle.ForeColor
        colSelBack = dgvZona.DefaultCellStyle.SelectionForeColor
        btnZonas.Image = My.Resources.Resources.eye

        BuscarZona()
    End Sub

    Private Sub PintarGrilla()
        If fntBaja Is Nothing Then fntBaja = New Drawing.Font(Me.dgvZona.DefaultCellStyle.Font, Drawing.FontStyle.Strikeout)
        If fntNormal Is Nothing Then fntNormal = New Drawing.Font(Me.dgvZona.DefaultCellStyle.Font, Drawing.FontStyle.Regular)
        If fntSubrayada Is Nothing Then fntSubrayada = New Drawing.Font(Me.dgvZona.DefaultCellStyle.Font, Drawing.FontStyle.Underline)
        For Each et In dgvZona.Rows
            Dim rw As DataGridViewRow = et
            With CType(rw.DataBoundItem, zona)
                ' The color is stored as hex without the hash, so "FF8800" becomes "#FF8800". An
                ' empty value leaves the cell's default color. The selection color is also set, so
                ' the zone color stays visible on the selected row.
                If .color <> "" Then
                    rw.Cells(colColor.Name).Style.BackColor = ColorTranslator.FromHtml("#" & .color)
                    rw.Cells(colColor.Name).Style.SelectionBackColor = ColorTranslator.FromHtml("#" & .color)
                End If
                ' Both branches set every property they touch, so a row that was painted as
                ' deactivated is fully reset when its zone is shown as active.
                If .vEsBaja Then
                    With rw.DefaultCellStyle
                        .ForeColor = Drawing.Color.Red
                        .SelectionForeColor = Drawing.Color.Red
                        .Font = fntBaja
                    End With
                Else
                    With rw.DefaultCellStyle
                        .Font = fntNormal
                        .ForeColor = colBack
                        .SelectionForeColor = colSelBack
                    End With
                End If
            End With

        Next
        ' Underlines the whole description column, not single rows.
        dgvZona.Columns(colDescripcion.Index).DefaultCellStyle.Font = fntSubrayada
    End Sub

    Private Sub BuscarZona()

        ' The text filter is applied by CargarLstZona. An empty box loads every zone.
        If txtZonaBusqueda.Text.Length > 0 Then Cls.CargarLstZona(txtZonaBusqueda.Text) Else Cls.CargarLstZona("")

        If Not chkVerBajas.Checked Then
            ' Replaces Cls.lstZona itself, so later additions in btnNuevaZona_Click work on the
            ' filtered list.
            Cls.lstZona = Cls.lstZona.FindAll(Function(x) Not x.vEsBaja)
        End If
        ' Each reload wraps the list in a new SortList so the grid columns can be sorted.
        bgsZona.DataSource = New SortList(Of zona)(Cls.lstZona)
        dgvZona.DataSource = bgsZona
        PintarGrilla()
    End Sub

    Private Sub CerrarMapa()
        ' Does nothing when the map is already closed or hidden.
        If (Not frmZonas Is Nothing) AndAlso frmZonas.Visible Then
            frmZonas.Close()
            frmZonas = Nothing
        End If
    End Sub

#Region "Tratamiento"

    Private Sub BajaZona()
        ' Commit on success, rollback on any exception. The error message includes the exception
        ' text.
        Cls.IniciarTrn()
        Try
            Cls.BajaZona()
            Cls.gettrn.Commit()
            MessageBox.Show("La Zona: " & Cls.Zona.v_CodNombre & " ha sido desactivada.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            Cls.gettrn.Rollback()
            MessageBox.Show("No se ha podido desactivar la zona" & vbNewLine & "Código: " & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Comportamiento"

    Private Sub btnZonas_Click(sender As Object, e As EventArgs) Handles btnZonas.Click


        ' The toggle applies only when the button raised the event. SelectionChanged calls this
        ' handler with a Nothing sender, so only the final block runs and an already open map is
        ' updated. Example: with the map open, a click closes it and exits; with it closed, a
        ' click opens it and loads the current zone if its id is above 0.
        If (sender Is btnZonas) AndAlso (Not frmZonas Is Nothing) AndAlso frmZonas.Visible Then
            frmZonas.Close()
            frmZonas = Nothing
            Exit Sub
        ElseIf ((frmZonas Is Nothing) OrElse Not frmZonas.Visible) And sender Is btnZonas Then
            frmZonas = New FrmMapa
            frmZonas.Show()
        End If

        If Not frmZonas Is Nothing AndAlso frmZonas.Visible AndAlso (Not Cls.Zona Is Nothing) AndAlso Cls.Zona.id > 0 Then
            frmZonas.CargarZona(Cls.Zona)
        End If


    End Sub
    Private Sub txtZonaBusqueda_TextChanged(sender As Object, e As EventArgs) Handles txtZonaBusqueda.TextChanged
        BuscarZona()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Without a selected row and a saved zone (id above 0) the dialog stays open and Tag is
        ' not set.
        If dgvZona.SelectedRows.Count > 0 AndAlso Cls.Zona.id > 0 Then
            Tag = Cls.Zona
            DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub dgvZona_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvZona.DataBindingComplete
        PintarGrilla()
    End Sub

    Private Sub dgvZona_SelectionChanged(sender As Object, e As EventArgs) Handles dgvZona.SelectionChanged
        ' The check skips moments during rebinding when no row or bound item exists yet.
        If Not dgvZona.CurrentRow Is Nothing AndAlso Not dgvZona.CurrentRow.DataBoundItem Is Nothing Then
            Cls.Zona = dgvZona.CurrentRow.DataBoundItem
            btnZonas_Click(Nothing, Nothing)
        End If

    End Sub

#End Region

#Region "ABM"

    Private Sub cmsZona_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsZona.Opening
        ' Every item starts disabled with no tooltip, and each state below enables only what
        ' applies. New is always available.
        For Each t As ToolStripItem In cmsZona.Items
            t.ToolTipText = ""
            t.Enabled = False
        Next
        btnNuevaZona.Enabled = True

        If Not Cls.Zona Is Nothing AndAlso Cls.Zona.id > 0 Then
            If Cls.Zona.vEsBaja Then
                btnModificarZona.Enabled = False
                btnModificarZona.ToolTipText = "No se puede modificar una zona dada de baja"
                btnBajaZona.Enabled = False
                btnBajaZona.ToolTipText = "La zona ya fue dada de baja"
            Else
                btnModificarZona.Enabled = True
                ' Deactivation is offered only for an active zone whose usuario_id and
                ' usuario_chofer_id are both 0.
                If Cls.Zona.usuario_id = 0 AndAlso Cls.Zona.usuario_chofer_id = 0 Then
                    btnBajaZona.Enabled = True
                End If
            End If
            btnFrecuenciaVisitas.Enabled = True

        Else
            btnModificarZona.Enabled = False
            btnModificarZona.ToolTipText = "No hay ninguna zona seleccionada"
            btnBajaZona.Enabled = False
            btnBajaZona.ToolTipText = "No hay ninguna zona seleccionada"
            btnFrecuenciaVisitas.Enabled = False
        End If
    End Sub

    Private Sub btnNuevaZona_Click(sender As Object, e As EventArgs) Handles btnNuevaZona.Click
        CerrarMapa()
        Dim f As New FrmZonaPuntoNueva
        If f.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            MessageBox.Show("La nueva zona ha sido creada con éxito", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The created zone comes back in the child form's Tag. It is added to the in-memory
            ' list, which is sorted by v_CodNombre and rebound without a reload from the data
            ' source.
            Cls.lstZona.Add(f.Tag)
            Cls.lstZona = Cls.lstZona.OrderBy(Function(x) x.v_CodNombre).ToList
            bgsZona.DataSource = New SortList(Of zona)(Cls.lstZona)
            dgvZona.Refresh()
        End If
        f.Dispose()
    End Sub

    Private Sub btnModificarZona_Click(sender As Object, e As EventArgs) Handles btnModificarZona.Click
        CerrarMapa()
        Dim f As New FrmZonaPuntoNueva(Cls.Zona)
        If f.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            MessageBox.Show("La zona: " & Cls.Zona.v_CodNombre & " ha sido modificada con éxito", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Clears the shared cached list of all zones so that later reads do not see the old
            ' data, then reloads the grid.
            ClsEnumerados.Instancia.lstZonaTodas = Nothing
            BuscarZona()
        End If
        f.Dispose()
    End Sub

    Private Sub btnBajaZona_Click(sender As Object, e As EventArgs) Handles btnBajaZona.Click
        ' The deactivated zone stays selected in Cls.Zona, and BajaZona acts on it. The shared
        ' cached zone list is then cleared.
        If MessageBox.Show("¿Está seguro que desea desactivar la zona: " & Cls.Zona.v_CodNombre & "?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then
            BajaZona()
            ClsEnumerados.Instancia.lstZona = Nothing
            ' Setting the box to checked raises CheckedChanged, which reloads the grid so the
            ' deactivated zone stays visible. If it was already checked, no event fires, so the
            ' grid is reloaded directly.
            If chkVerBajas.Checked Then BuscarZona() Else chkVerBajas.Checked = True
        End If
    End Sub

    Private Sub BtnFrecuenciaVisitas_Click(sender As Object, e As EventArgs) Handles btnFrecuenciaVisitas.Click
        If Not Cls.Zona Is Nothing Then
            ' The frequency form is created through ClsPermisos.loadForm. Its MdiParent is cleared
            ' because a form that is an MDI child can't be shown modally.
            Dim f As Form = ClsPermisos.loadForm(New FrmFrecuenciaVisita(Cls.Zona, True), False)
            f.MdiParent = Nothing
            If f.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                dgvZona.Refresh()
            End If
        End If
    End Sub

#End Region

    Private Sub chkVerBajas_CheckedChanged(sender As Object, e As EventArgs) Handles chkVerBajas.CheckedChanged
        ' Checking the box shows deactivated zones; unchecking it filters them out on the next
        ' load.
        BuscarZona()
    End Sub
End Class
