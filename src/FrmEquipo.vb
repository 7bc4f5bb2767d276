' Provides a Windows Forms window for browsing, creating, editing, deactivating and picking
' equipment records, with its layout chosen by which constructor is used. All state flows through
' Cls: the grid selection sets Cls.Equipo, CargarDatos copies it into the edit fields, and the
' save or accept handlers copy the fields back before persisting in a transaction or handing the
' item to the caller through Tag. Habilitar switches between browse mode and edit mode. The marca
' combo must be loaded before the modelo combo because changing the marca rebuilds the modelo
' list.
Imports modEntities
Imports modFunciones
Imports modEstilos

Public Class FrmEquipo

    ''' <summary>
    ''' Holds the current item (Equipo), the search results (lstEquipo), the optional client and the
    ''' transaction used by btnGuardar_Click.
    ''' </summary>
    Private Cls As New ClsEquipo
    Private bgsEquipo As New BindingSource
    ''' <summary>
    ''' Set from the constructor that receives an existing equipo; defaults to True.
    ''' </summary>
    Private persistir As Boolean = True
    ''' <summary>
    ''' When True, the grid lists only inactive items and btnEliminar reactivates instead of
    ''' deactivating.
    ''' </summary>
    Private muestraEliminados As Boolean = False
    Protected friend ClsEst as New ClsEstilo

    ''' <summary>
    ''' Full layout: grid and edit panel both shown, with the selection buttons panel
    ''' (spcAbajo.Panel2) collapsed and disabled.
    ''' </summary>
    Sub New()
        InitializeComponent()
        spcAbajo.Panel2Collapsed = True
        spcAbajo.Panel2.Enabled = False
    End Sub

    ''' <summary>
    ''' Chooses the layout: grid only becomes a picker dialog, edit panel only becomes a single-item
    ''' editor, and any other combination keeps both sections without the picker buttons.
    ''' </summary>
    Sub New(ByVal seccionABM As Boolean, ByVal seccionGrilla As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not seccionABM And seccionGrilla Then
            ' Grid-only: the collapsed edit panel's height is added to the splitter so the grid
            ' fills the space, e.g. a 120 px panel moves the splitter down 120 px.
            Dim Altura = spcAbajo.Panel1.Height
            Me.spcTodo.SplitterDistance += Altura
            spcAbajo.Panel1Collapsed = True
            tsEquipo.Items.Remove(btnNuevo)
            tsEquipo.Items.Remove(btnModificar)
            tsEquipo.Items.Remove(btnEliminar)
            tsEquipo.Items.Remove(btnGuardar)
            tsEquipo.Items.Remove(btnCancelar)
            Me.Controls.Remove(tsEquipo)

        ElseIf seccionABM And Not seccionGrilla Then
            ' Edit-only: the form is shrunk to the edit panel's height plus 40, e.g. a 200 px
            ' panel gives a 240 px form.
            Dim AlturaABM = spcTodo.Panel2.Height
            tsEquipo.Visible = False
            lblSeleccion.Visible = False
            spcTodo.Panel1Collapsed = True
            Me.Height = AlturaABM + 40
            tsEquipo.Items.Remove(btnNuevo)
            tsEquipo.Items.Remove(btnModificar)
            tsEquipo.Items.Remove(btnEliminar)
            tsEquipo.Items.Remove(btnGuardar)
            tsEquipo.Items.Remove(btnCancelar)
            tsBuscar.Items.Remove(btnBuscar)
            Me.Controls.Remove(tsEquipo)
            Me.Name = "FrmEquipoNuevo"
        Else
            'Violaste el sistema
            spcAbajo.Panel2Collapsed = True
            Me.Controls.Remove(btnAceptarSel)
            Me.Controls.Remove(btnCancelarSel)
        End If
    End Sub

    ''' <summary>
    ''' Opens the chosen layout filtered to one client; the form name depends on whether the edit
    ''' section is shown.
    ''' </summary>
    Sub New(ByVal seccionABM As Boolean, ByVal seccionGrilla As Boolean, Cliente As cliente)
        MyClass.New(seccionABM, seccionGrilla)
        If seccionABM Then
            Me.Name = "FrmEquiposCliente"
        Else
            Me.Name = "DlgEquiposCliente"
        End If
        Cls.Cliente = Cliente
    End Sub


    ''' <summary>
    ''' Opens the edit-only layout on a given item; an id above 0 means an existing record, so the
    ''' title and form name reflect modification.
    ''' </summary>
    Sub New(ByVal Equipo As equipo, Optional ByVal persistir As Boolean = True)

        ' This call is required by the designer.
        MyClass.New(True, False)

        Cls.Equipo = Equipo
        If Cls.Equipo.id > 0 Then
            Me.Name = "FrmEquipoModif"
            Me.Text = "Modificar Equipo"
        Else
            Me.Text = "Agregar Equipo"
        End If
        Me.persistir = persistir
    End Sub

    ''' <summary>
    ''' The first search only runs if the search box already has text, because btnBuscar_Click
    ''' ignores an empty box.
    ''' </summary>
    Private Sub FrmEquipo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ClsEst.AplicarEstilo(Me, False)
        CargarImagenes()
        If Me.btnAceptarSel.Visible Then
            ClsEst.AddHotKey(Me, Me.btnAceptarSel, "ACEPTAR", "")
        End If
        If Me.btnCancelarSel.Visible Then
            ClsEst.AddHotKey(Me, Me.btnCancelarSel, "CANCELAR", "")
        End If
        btnBuscar_Click(Nothing, Nothing)
        dgvEquipo.DataSource = bgsEquipo
        CargarCombos()
        ' With the grid visible the form starts in browse mode with focus on the search box; in
        ' the edit-only layout the passed item is loaded and editable at once.
        If Not Me.spcTodo.Panel1Collapsed Then
            Habilitar(False)
            txtbuscar.Control.Select()
            btnBuscar_Click(Nothing, Nothing)
        Else
            CargarDatos()
            Habilitar(True)
        End If
    End Sub

    Private Sub CargarCombos()
        With cbxMarca
            .ValueMember = "id"
            .DisplayMember = "descripcion"
            Dim lst As New List(Of marca)
            Dim m1 As New marca
            m1.descripcion = "(Indique la marca)"
            lst.Add(m1)
            ' Lists the marcas that are not dropped and whose pertenece value passes
            ' ContienePalabras for "EQUIPO" with a comma separator, sorted by descripcion, after
            ' the placeholder entry.
            lst.AddRange((From x In ClsEnumerados.Instancia.lstMarca Where Not x.v_Baja AndAlso ContienePalabras(x.pertenece, "EQUIPO", ",")).OrderBy(Function(x) x.descripcion))
            .DataSource = lst
        End With

        ' The modelo list itself is filled by cbxMarca_SelectedIndexChanged each time the marca
        ' changes.
        With cbxModelo
            .ValueMember = "id"
            .DisplayMember = "nombre"
        End With

    End Sub

    Private Sub CargarImagenes()
        btnBuscar.Image = My.Resources.Resources.buscar
        btnNuevo.Image = My.Resources.Resources.add
        btnModificar.Image = My.Resources.Resources.modif
        btnEliminar.Image = My.Resources.Resources.borrar
        btnGuardar.Image = My.Resources.Resources.disk
        btnCancelar.Image = My.Resources.Resources.cross
    End Sub

    ''' <summary>
    ''' Reloads Cls.lstEquipo for the search text, then shows only rows whose activo equals Not
    ''' muestraEliminados, e.g. active rows when muestraEliminados is False, sorted by codigo.
    ''' </summary>
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        If txtbuscar.Text.Length > 0 Then
            Cls.CargarEquipo(txtbuscar.Text)
            bgsEquipo.DataSource = (From eq In Cls.lstEquipo Where eq.activo = Not Me.muestraEliminados Order By eq.codigo).ToList
            bgsEquipo.ResetBindings(False)
        End If
    End Sub

    ''' <summary>
    ''' Keeps Cls.Equipo in step with the grid's current row and refreshes the edit fields;
    ''' modification needs exactly one selected row.
    ''' </summary>
    Private Sub dgvEquipo_SelectionChanged(sender As Object, e As EventArgs) Handles dgvEquipo.SelectionChanged
        If dgvEquipo.CurrentRow IsNot Nothing Then
            Cls.Equipo = dgvEquipo.CurrentRow.DataBoundItem
        Else
            Cls.Equipo = Nothing
        End If
        CargarDatos()
        btnModificar.Enabled = dgvEquipo.SelectedRows.Count = 1
    End Sub

    ''' <summary>
    ''' Marks the current item as new ('N') and active, then opens the edit fields.
    ''' </summary>
    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        Cls.Equipo = Nothing
        Cls.Equipo.EstadoFila = "N"c
        Cls.Equipo.activo = True
        CargarDatos()
        Habilitar(True)
    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        Cls.Equipo.EstadoFila = "U"c
        Habilitar(True)
    End Sub

    ''' <summary>
    ''' Deactivation sets activo False with state 'D'; reactivation sets activo True with state 'U'.
    ''' Either path returns early if the user answers No.
    ''' </summary>
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        If Not Me.muestraEliminados Then
            If MessageBox.Show("¿Está seguro de que desea dar de baja en el dato?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Cls.Equipo.activo = False
                Cls.Equipo.EstadoFila = "D"c
            Else
                Exit Sub
            End If
        Else
            If MessageBox.Show("¿Está seguro de que desea reactivar el dato?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Cls.Equipo.activo = True
                ' Reactivating also resets the baja value of each client link to the default for
                ' its type.
                For Each eqpcte In Cls.Equipo.lstClienteEquipo
                    eqpcte.baja = dbCOLUMNS.getDefaultValue(eqpcte.baja.GetType)
                Next
                Cls.Equipo.EstadoFila = "U"c
            Else
                Exit Sub
            End If
        End If
        ' Passing btnEliminar as sender makes btnGuardar_Click skip field validation and save only
        ' the state change.
        btnGuardar_Click(sender, Nothing)
        btnBuscar_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' True enters edit mode (edit box and save/cancel on, search, grid and toolbar actions off);
    ''' False does the opposite.
    ''' </summary>
    Private Sub Habilitar(ByVal valor As Boolean)
        txtCodigo.Select()
        txtCodigo.Focus()
        Me.tsBuscar.Enabled = Not valor
        Me.dgvEquipo.Enabled = Not valor
        Me.btnNuevo.Enabled = Not valor
        Me.btnModificar.Enabled = Not valor
        Me.btnEliminar.Enabled = Not valor
        Me.gbxEquipo.Enabled = valor
        Me.btnGuardar.Enabled = valor
        Me.btnCancelar.Enabled = valor
    End Sub

    Private Sub LimpiarDatos()
        txtCodigo.Text = ""
        txtDescripcion.Text = ""
    End Sub

    ''' <summary>
    ''' The marca is set before the modelo because setting the marca fires
    ''' cbxMarca_SelectedIndexChanged, which replaces cbxModelo's list; the reverse order would lose
    ''' the modelo selection.
    ''' </summary>
    Private Sub CargarDatos()
        With Cls.Equipo
            txtCodigo.Text = .codigo
            txtDescripcion.Text = .descripcion
            cbxMarca.SelectedValue = .Modelo.marca_id
            cbxModelo.SelectedValue = .modelo_id
            txtCapacidad.Text = .capacidad

            ' Items with no positive id are treated as unsaved and show the prompt text instead of
            ' their code.
            If .id > 0 Then
                lblSeleccion.Text = .vCodigoMarcaModelo
            Else
                lblSeleccion.Text = "(Seleccione un equipo...)"
            End If
        End With
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' Normal saves must pass every Validating handler and the duplicate-code check before the
        ' fields are copied into Cls.Equipo.
        If sender IsNot btnEliminar Then
            If ValidateChildren Then
                If Cls.Equipo.ExisteCodigo(txtCodigo.Text) Then
                    ErrorProvider1.SetError(txtCodigo, "Este código ya existe")
                    Exit Sub
                End If
                With Cls.Equipo
                    .codigo = txtCodigo.Text
                    .descripcion = txtDescripcion.Text
                    .capacidad = txtCapacidad.Text
                    .modelo_id = cbxModelo.SelectedValue
                    ' Modelo is cleared after modelo_id is set, so only the id from the combo goes
                    ' to persistence.
                    .Modelo = Nothing
                End With
            Else
                Exit Sub
            End If
        Else
            If Me.dgvEquipo.SelectedRows.Count <> 1 Then
                MessageBox.Show("Seleccione un equipo.")
                Exit Sub
            End If
        End If
        Dim ok As Boolean = False
        ' PersistirEquipo runs inside a transaction that is committed on success and rolled back
        ' on any exception, with the error shown to the user.
        Cls.IniciarTrn()
        Try
            Cls.PersistirEquipo()
            Cls.gettrn.Commit()
            ok = True
        Catch x As Exception
            Cls.gettrn.Rollback()
            MessageBox.Show("Ha ocurrido un error." & vbNewLine & vbNewLine & x.Message)
        End Try
        ' After a successful save the form returns to browse mode and the grid is reloaded.
        If ok Then
            MessageBox.Show(My.Resources.Resources.EXITO_GUARDAR, "Éxito", MessageBoxButtons.OK, MessageBoxIcon.Information)
            btnCancelar_Click(Nothing, Nothing)
            btnBuscar_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Clears the current item, reloads it from the grid's current row through the selection
    ''' handler, and returns to browse mode.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Cls.Equipo = Nothing
        Me.dgvEquipo_SelectionChanged(Nothing, Nothing)
        Habilitar(False)
    End Sub

    ''' <summary>
    ''' Switches between listing active and inactive items, relabels the controls, blocks Nuevo
    ''' while inactive items are listed, and re-runs the search.
    ''' </summary>
    Private Sub lklEstado_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklEstado.LinkClicked
        Me.muestraEliminados = Not Me.muestraEliminados
        If Me.muestraEliminados Then
            Me.lklEstado.Text = "Ver Activos"
            Me.btnEliminar.Text = "Reactivar"
            Me.btnNuevo.Enabled = False
        Else
            Me.lklEstado.Text = "Ver Inactivos"
            Me.btnEliminar.Text = "Dar de Baja"
            Me.btnNuevo.Enabled = True
        End If
        btnBuscar_Click(Nothing, Nothing)
    End Sub

    Private Sub cbxMarca_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxMarca.SelectedIndexChanged
        Dim lst As New List(Of modelo)
        Dim m1 As New modelo
        m1.nombre = "(Indique el modelo)"
        lst.Add(m1)
        ' Models are added only when a real marca (value above 0) is selected; otherwise only the
        ' placeholder remains.
        If cbxMarca.SelectedValue > 0 Then lst.AddRange(DirectCast(cbxMarca.SelectedItem, marca).v_LstModeloActivos.OrderBy(Function(x) x.nombre))
        cbxModelo.DataSource = lst
        cbxAjustaAncho(cbxModelo)
    End Sub

    ''' <summary>
    ''' The Validating handlers check only enabled controls, so a disabled field never blocks
    ''' ValidateChildren; passing input clears the earlier error.
    ''' </summary>
    Private Sub txtCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        If txtCodigo.Enabled AndAlso txtCodigo.TextLength = 0 Then
            ErrorProvider1.SetError(txtCodigo, "Ingrese el código del equipo")
            e.Cancel = True
            Exit Sub
        End If
        ErrorProvider1.SetError(txtCodigo, Nothing)
    End Sub

    Private Sub txtDescripcion_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDescripcion.Validating
        If txtDescripcion.Enabled AndAlso txtDescripcion.TextLength = 0 Then
            ErrorProvider1.SetError(txtDescripcion, "Ingrese la descripción del equipo")
            e.Cancel = True
            Exit Sub
        End If
        ErrorProvider1.SetError(txtDescripcion, Nothing)
    End Sub

    Private Sub cbxMarca_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbxMarca.Validating
        With DirectCast(sender, ComboBox)
            ' A selected value of 0 or below, as with an unselected placeholder, cancels
            ' validation.
            If .Enabled AndAlso .SelectedValue <= 0 Then
                ErrorProvider1.SetError(sender, "Este campo no puede estar vacío")
                e.Cancel = True
            Else
                ErrorProvider1.SetError(sender, Nothing)
            End If
        End With
    End Sub

    Private Sub cbxModelo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbxModelo.Validating
        With DirectCast(sender, ComboBox)
            If .Enabled AndAlso .SelectedValue <= 0 Then
                ErrorProvider1.SetError(sender, "Este campo no puede estar vacío")
                e.Cancel = True
            Else
                ErrorProvider1.SetError(sender, Nothing)
            End If
        End With
    End Sub

    Private Sub lklHistorico_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklHistorico.LinkClicked
        ' Opens the state history of the selected item for the last month up to today, as a
        ' sibling window in the same MDI parent.
        If Me.dgvEquipo.Rows.Count > 0 AndAlso Me.dgvEquipo.SelectedRows.Count = 1 Then
            Me.WindowState = FormWindowState.Normal
            Dim FrmEquipoEstado As New FrmEquipoEstado(Cls.Equipo, ClsMain.FechaHoy.AddMonths(-1), ClsMain.FechaHoy, Nothing)
            FrmEquipoEstado.MdiParent = Me.MdiParent
            FrmEquipoEstado.Show()
        End If
    End Sub

    Private Sub btnAceptarSel_Click(sender As Object, e As EventArgs) Handles btnAceptarSel.Click
        ' Grid-only picker: returns the selected item through Tag without validation.
        If spcAbajo.Panel1Collapsed Then
            Me.Tag = Cls.Equipo
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            ' An existing item, or a new one in the ABM-only layout, is accepted only when every
            ' field validates. The item is handed to the caller unsaved through Tag.
            If (Cls.Equipo.id > 0 Or spcTodo.Panel1Collapsed) And ValidateChildren Then
                If Cls.Equipo.ExisteCodigo(txtCodigo.Text) Then
                    ErrorProvider1.SetError(txtCodigo, "El código ya existe")
                    Exit Sub
                End If
                With Cls.Equipo
                    .codigo = txtCodigo.Text
                    .descripcion = txtDescripcion.Text
                    .modelo_id = cbxModelo.SelectedValue
                    .capacidad = txtCapacidad.Text
                    ' Unlike btnGuardar_Click, the selected modelo object is kept on the item,
                    ' because it is returned to the caller rather than saved here.
                    .Modelo = cbxModelo.SelectedItem
                    .activo = True
                End With
                Me.Tag = Cls.Equipo
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub

    Private Sub btnCancelarSel_Click(sender As Object, e As EventArgs) Handles btnCancelarSel.Click
        If btnCancelarSel.Visible Then
            Me.Close()
        End If
    End Sub

    Private Sub DgvEquipo_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvEquipo.CellDoubleClick
        ' Double-click accepts only when the form is modal and in the grid-only picker layout.
        If Me.Modal And spcAbajo.Panel1Collapsed Then btnAceptarSel_Click(sender, e)
    End Sub

    Private Sub DgvEquipo_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvEquipo.KeyDown
        ' Suppressing the key press stops DgvEquipo_KeyPress from also seeing this Enter and
        ' accepting a second time.
        If e.KeyCode = Keys.Return And Me.Modal And spcAbajo.Panel1Collapsed Then
            e.SuppressKeyPress = True
            DgvEquipo_CellDoubleClick(Nothing, Nothing)
        End If
    End Sub

    Private Sub DgvEquipo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgvEquipo.KeyPress
        If e.KeyChar = ControlChars.Cr And Me.Modal And spcAbajo.Panel1Collapsed Then
            ' Builds cell arguments from the current cell to reuse the double-click path.
            Dim de As New DataGridViewCellEventArgs(dgvEquipo.CurrentCell.ColumnIndex, dgvEquipo.CurrentCell.RowIndex)
            DgvEquipo_CellDoubleClick(sender, de)
        End If
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the search.
    ''' </summary>
    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbuscar.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            btnBuscar_Click(sender, e)
        End If
    End Sub
End Class
