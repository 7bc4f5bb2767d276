' Windows Forms screen for searching, creating, editing, deleting and picking vehicles. The
' constructors choose a layout (grid only, edit panel only, or both) and may bind a client, a list
' of excluded ids and multi-select mode before Load runs. Every handler shares `Cls`: selecting a
' grid row copies that vehicle into `Cls.Vehiculo`, and `CargarVehiculo` shows it in the controls.
' `CargarEnVehiculo` copies the edited values back. Saving then either persists them inside a
' transaction or, when picking, hands them to the caller through `Tag` with `DialogResult` OK.
' `Habilitar` switches the form between browsing and editing.
Imports modFunciones.FuncUtiles
Imports modEntities.ClsVariablesSesion

Public Class FrmVehiculo

    ''' <summary>
    ''' Shared state for every handler: the current vehicle, the optional client filter, the last
    ''' search result list and the transaction used when saving.
    ''' </summary>
    Private Cls As New ClsVehiculo
    ''' <summary>
    ''' When False, Aceptar only copies the controls into the vehicle: no transaction, no success
    ''' message.
    ''' </summary>
    Private persistir As Boolean = True

#Region "Estilos y Seguridad"
    Protected Friend ClsEst As New modEstilos.ClsEstilo(Nothing)
    ''' <summary>
    ''' When True, `cbxPertenece` offers only CLIENTE (id 1). The client constructors set it, and so
    ''' does the `deCliente` argument.
    ''' </summary>
    Private PerteneceSoloCliente As Boolean = False
    ''' <summary>
    ''' Multi-select shows the check column and its panel and hides `lblSeleccion`. It also makes
    ''' `btnAceptarSel` return a list of vehicles in `Tag` instead of one vehicle.
    ''' </summary>
    Private seleccionMultiple As Boolean = False
    ''' <summary>
    ''' Passed to `Cls.CargarVehiculos` on every search. It stays empty unless the four-argument
    ''' client constructor supplies one.
    ''' </summary>
    Private lstBlackVehiculosIds As New List(Of Integer)
#End Region

#Region "Formularios"
    ''' <summary>
    ''' Opens the full layout (edit panel plus grid) and stores the given session as the shared
    ''' session instance.
    ''' </summary>
    Public Sub New(ByVal VariableSesion As modEntities.ClsVariablesSesion)
        Me.New(True, True)
        modEntities.ClsVariablesSesion.Instancia = VariableSesion
    End Sub

    ''' <summary>
    ''' Three layouts. Grid only (ABM False, grid True) collapses the edit panel and drops the edit
    ''' toolbar. ABM only (ABM True, grid False) collapses the grid pane and drops the toolbar and
    ''' the search button. Any other combination, including both False, keeps both sections and
    ''' collapses the selection-buttons panel.
    ''' </summary>
    Public Sub New(ByVal seccionABM As Boolean, ByVal seccionGrilla As Boolean)
        InitializeComponent()
        If seccionABM = False And seccionGrilla Then
            'Solo Grilla
            Dim h As Integer = spcAbajo.Panel1.Height
            ' The edit panel's height is read before it collapses, so the top pane grows by
            ' exactly the space the edit panel used.
            Me.spcTodo.SplitterDistance += h
            spcAbajo.Panel1Collapsed = True

            tsAbm.Items.Remove(btnNuevo)
            tsAbm.Items.Remove(btnModificar)
            tsAbm.Items.Remove(btnEliminar)
            tsAbm.Items.Remove(btnAceptar)
            tsAbm.Items.Remove(btnCancelar)
            Me.Controls.Remove(tsAbm)

        ElseIf seccionABM And seccionGrilla = False Then
            'Solo ABM
            Dim h As Integer = spcTodo.Panel2.Height
            tsAbm.Visible = False
            lblSeleccion.Visible = False
            spcTodo.Panel1Collapsed = True
            ' The form height becomes the edit pane height plus 40 pixels for the remaining
            ' chrome.
            Me.Height = h + 40

            tsAbm.Items.Remove(btnNuevo)
            tsAbm.Items.Remove(btnModificar)
            tsAbm.Items.Remove(btnEliminar)
            tsAbm.Items.Remove(btnAceptar)
            tsAbm.Items.Remove(btnCancelar)

            tsBuscador.Items.Remove(btnBuscar)

            Me.Controls.Remove(tsAbm)

            Me.Name = "FrmVehiculoNuevo"
        Else
            'ABM y Grilla
            spcAbajo.Panel2Collapsed = True

            ' With `Panel2` collapsed, `btnAceptarSel` reports not visible. So the double-click
            ' and Enter shortcuts that call its handler do nothing in this layout.
            Me.Controls.Remove(btnAceptarSel)
            Me.Controls.Remove(btnCancelarSel)
        End If
    End Sub
    ''' <summary>
    ''' Client-scoped variant. It stores the client, so Load runs a search automatically when the
    ''' client id is above 0, and it limits ownership to CLIENTE.
    ''' </summary>
    Public Sub New(ByVal seccionABM As Boolean, ByVal seccionGrilla As Boolean, ByVal Cliente As modEntities.cliente)
        Me.New(seccionABM, seccionGrilla)
        If seccionABM Then
            Me.Name = "FrmVehiculosCliente"
        Else
            Me.Name = "DlgVehiculosCliente"
        End If
        Me.Cls.Cliente = Cliente

        PerteneceSoloCliente = True
    End Sub


    ''' <param name="seccionABM"></param>
    ''' <param name="seccionGrilla"></param>
    ''' <param name="Cliente">Instancia de la Entidad Cliente</param>
    ''' <param name="lstBlackVehiculosIds">Lista de Vehiculos los cuales no deben permitir su selección</param>
    Public Sub New(ByVal seccionABM As Boolean, ByVal seccionGrilla As Boolean, ByVal Cliente As modEntities.cliente, ByVal lstBlackVehiculosIds As List(Of Integer))

        ' Same as the client constructor, plus the excluded-id list. It also turns on
        ' multi-select, so this variant always returns a list.
        Me.New(seccionABM, seccionGrilla)
        If seccionABM Then
            Me.Name = "FrmVehiculosCliente"
        Else
            Me.Name = "DlgVehiculosCliente"
        End If

        Me.Cls.Cliente = Cliente
        Me.PerteneceSoloCliente = True
        Me.lstBlackVehiculosIds = lstBlackVehiculosIds
        Me.seleccionMultiple = True
    End Sub


    ''' <summary>
    ''' Edit-one-vehicle variant: edit panel only, with the given vehicle loaded at Load time. The
    ''' form is renamed only for an existing vehicle (id &gt; 0). With `persistir` False, Aceptar
    ''' returns the vehicle without writing it.
    ''' </summary>
    Public Sub New(ByVal Vehiculo As modEntities.vehiculo, Optional ByVal persistir As Boolean = True, Optional ByVal deCliente As Boolean = False)
        Me.New(True, False)
        Cls.Vehiculo = Vehiculo
        If Cls.Vehiculo.id > 0 Then
            Me.Name = "FrmVehiculoModif"
        End If
        chkActivo.Visible = False
        Me.persistir = persistir
        Me.Text = "Modificar Vehículo"

        PerteneceSoloCliente = deCliente

    End Sub

#End Region

    ''' <summary>
    ''' Order matters: styles and multi-select UI first, then the combo sources, then editing off.
    ''' The last step depends on the layout. If the grid pane is shown, the search box gets focus,
    ''' plus an automatic search when there is a client. Otherwise `Cls.Vehiculo` is loaded into the
    ''' controls and editing starts at once.
    ''' </summary>
    Private Sub FrmVehiculo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ClsEst = New modEstilos.ClsEstilo(Nothing)
        ClsEst.AplicarEstilo(Me, False)

        ' The check-column panel and the check column exist only in multi-select mode.
        Me.spcGrilla.Panel1Collapsed = Not seleccionMultiple
        Me.colCheck.Visible = seleccionMultiple


        For Each elem As System.Windows.Forms.ToolStripItem In Me.tsAbm.Items
            elem.ForeColor = Me.lblChapa.ForeColor
        Next

        ' Hotkeys are registered only for selection buttons that are actually visible in this
        ' layout.
        If Me.btnAceptarSel.Visible Then ClsEst.AddHotKey(Me, Me.btnAceptarSel, "ACEPTAR", "")
        If Me.btnCancelarSel.Visible Then ClsEst.AddHotKey(Me, Me.btnCancelarSel, "CANCELAR", "")

        If Not Cls.lstVehiculo Is Nothing Then
            dgvVehiculo.DataSource = Cls.lstVehiculo
        End If

        With cbxMarca
            .ValueMember = "id"
            .DisplayMember = "descripcion"

            Dim lst As New List(Of modEntities.marca)
            Dim datvacio As New modEntities.marca
            datvacio.descripcion = "(Indique la marca)"
            lst.Add(datvacio)
            ' The placeholder entry comes first. After it come brands not marked `v_Baja` whose
            ' comma-separated `pertenece` contains the word VEHICULO, sorted by description.
            lst.AddRange((From x As modEntities.marca In modEntities.ClsEnumerados.Instancia.lstMarca Where x.v_Baja = False AndAlso modFunciones.FuncUtiles.ContienePalabras(x.pertenece, "VEHICULO", ",") Order By x.descripcion))
            .DataSource = lst
            modFunciones.FuncUtiles.cbxAjustaAncho(cbxMarca)
        End With

        With Me.cbxModelo
            .ValueMember = "id"
            .DisplayMember = "nombre"
        End With

        With cbxPertenece
            .ValueMember = "id"
            .DisplayMember = "valor"
            Dim lst As New List(Of modFunciones.FuncUtiles.datoCadena)
            lst.Add(New modFunciones.FuncUtiles.datoCadena With {.id = 1, .valor = "CLIENTE"})
            ' PROPIO is offered only when the form is not restricted to a client's vehicles.
            If PerteneceSoloCliente = False Then lst.Add(New modFunciones.FuncUtiles.datoCadena With {.id = 2, .valor = "PROPIO"})
            .DataSource = lst
        End With

        ' `dtpAnio_Validating` repeats this next-year limit on the year.
        Me.dtpAnio.MaxDate = modEntities.ClsMain.FechaHoy.AddYears(1) 'Se permiten vehiculos 0KM

        ' Start in browse mode. The edit-only layout re-enables editing just below.
        Habilitar(False)

        If spcTodo.Panel1Collapsed = False Then

            txtbuscar.Control.Select()

            If Cls.Cliente IsNot Nothing AndAlso Cls.Cliente.id > 0 Then
                ' Called with Nothing arguments. The search handler ignores sender and e.
                btnBuscar_Click(Nothing, Nothing)
            End If
        Else
            CargarVehiculo()
            Habilitar(True)

        End If
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click

        Cls.Vehiculo = Nothing
        ' Marks the row as new ("N"), the counterpart of "U" for modify and "D" for delete.
        Cls.Vehiculo.EstadoFila = "N"c

        CargarVehiculo()
        Habilitar(True)

    End Sub

    ''' <summary>
    ''' The fields already show the selected vehicle because `SelectionChanged` loaded it. This only
    ''' marks it for update and unlocks editing.
    ''' </summary>
    Private Sub btnEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        Cls.Vehiculo.EstadoFila = "U"c
        Habilitar(True)

    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        ' Without a current row there is no vehicle to delete, so nothing is asked.
        If dgvVehiculo.CurrentRow Is Nothing Then Exit Sub

        If MessageBox.Show("¿Está seguro de que desea eliminar el vehículo " & Cls.Vehiculo.chapa & " " & Cls.Vehiculo.descripcion & "?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Cls.Vehiculo.EstadoFila = "D"c
            ' After the delete, the search runs again so the grid reflects the change.
            Cls.Baja(True)
            btnBuscar_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub cbxMarca_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxMarca.SelectedIndexChanged
        ' Every brand change rebuilds the model list from scratch, so the model must be set after
        ' the brand (see `CargarVehiculo`).
        Dim lst As New List(Of modEntities.modelo)
        Dim datvacio As New modEntities.modelo
        datvacio.nombre = "(Indique el modelo)"
        lst.Add(datvacio)
        ' A `SelectedValue` of 0 or less (the placeholder) leaves only the placeholder. Otherwise
        ' the brand's active models are added, sorted by name.
        If cbxMarca.SelectedValue > 0 Then
            lst.AddRange((From x As modEntities.modelo In DirectCast(cbxMarca.SelectedItem, modEntities.marca).v_LstModeloActivos Order By x.nombre))
        End If
        cbxModelo.DataSource = lst
        modFunciones.FuncUtiles.cbxAjustaAncho(cbxModelo)
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        ' Every search reloads `Cls.lstVehiculo` using the search text and the excluded ids.
        Cls.CargarVehiculos(txtbuscar.Text, False, Me.lstBlackVehiculosIds)
        ' `LinkVisited` serves as the show-inactive toggle. When set, all vehicles and the Activo
        ' column are shown. Otherwise only vehicles with `activo` True are bound.
        If lblFiltroInactivos.LinkVisited Then
            dgvVehiculo.DataSource = Cls.lstVehiculo
            colActivoVehiculo.Visible = True
        Else
            dgvVehiculo.DataSource = Cls.lstVehiculo.FindAll(Function(x) x.activo)
            colActivoVehiculo.Visible = False
        End If

    End Sub

    Private Sub txtbuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbuscar.KeyPress
        ' Enter runs the search and moves focus to the grid, so the arrow keys can pick a result.
        If e.KeyChar = Chr(Keys.Return) Then
            btnBuscar_Click(sender, e)
            dgvVehiculo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' True means edit mode: the data panel and Aceptar/Cancelar are on, and the grid and
    ''' Nuevo/Modificar/Eliminar are off. False is the reverse.
    ''' </summary>
    Private Sub Habilitar(ByVal valor As Boolean)
        pnlDatos.Enabled = valor
        btnAceptar.Enabled = valor
        btnCancelar.Enabled = valor
        dgvVehiculo.Enabled = Not valor
        btnNuevo.Enabled = Not valor
        btnModificar.Enabled = Not valor
        btnEliminar.Enabled = Not valor
        If valor Then
            ' In the edit-only layout with a plate already filled, focus skips to the brand.
            ' Otherwise it goes to the plate.
            If spcTodo.Panel1Collapsed And txtChapa.Text.Trim.Length > 0 Then
                cbxMarca.Select()
            Else
                txtChapa.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Fills the controls from `Cls.Vehiculo`. Called after a grid selection, for a new vehicle,
    ''' and at Load in the edit-only layout.
    ''' </summary>
    Private Sub CargarVehiculo()
        With Cls.Vehiculo
            txtChapa.Text = .chapa
            ' The brand is set first: its `SelectedIndexChanged` rebuilds `cbxModelo`, so setting
            ' the model before it would be lost.
            cbxMarca.SelectedValue = .Modelo.marca_id
            cbxModelo.SelectedValue = .modelo_id
            ' When the brand or model is not in the filtered lists (a deleted brand or an inactive
            ' model), its text is shown anyway so the stored value stays visible.
            If cbxMarca.SelectedValue Is Nothing OrElse cbxMarca.SelectedValue = 0 Then
                cbxMarca.Text = .Modelo.Marca.descripcion
            End If
            If cbxModelo.SelectedValue Is Nothing OrElse cbxModelo.SelectedValue = 0 Then
                cbxModelo.Text = .Modelo.nombre
            End If

            If .anio > 0 Then
                ' The year becomes January 1 of that year. Day and month are both 01, so the
                ' day-month order of the current culture does not change the result.
                dtpAnio.Value = System.DateTime.Parse("01-01-" & .anio)
            Else
                ' A new vehicle starts at next year, the picker's maximum (0KM).
                dtpAnio.Value = System.DateTime.Parse("01-01-" & modEntities.ClsMain.FechaHoy.AddYears(1).Year)
            End If

            txtDescripcion.Text = .descripcion
            ' For an existing vehicle the active flag, the summary label and the ownership text
            ' come from the record. A new one defaults to active with a prompt label.
            If .id > 0 Then
                'En ALTA no muestro el valor ACTIVO
                chkActivo.Checked = .activo
                lblSeleccion.Text = .vChapaMarcaModelo
                cbxPertenece.Text = .pertenece
            Else
                chkActivo.Checked = True
                lblSeleccion.Text = "(Seleccione un vehículo...)"
            End If
            nudPeso.Value = .vAdicPeso
            nudVolumen.Value = .vAdicVolumen

        End With
    End Sub

    ''' <summary>
    ''' In single-select mode the current row's vehicle becomes `Cls.Vehiculo`, or Nothing when
    ''' there is no row, and the controls are refreshed. In multi-select mode only the label is
    ''' hidden and `Cls.Vehiculo` stays unchanged.
    ''' </summary>
    Private Sub dgvVehiculo_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvVehiculo.SelectionChanged
        If Not Me.seleccionMultiple Then

            If Not lblSeleccion.Visible Then
                lblSeleccion.Visible = True
            End If

            If Not dgvVehiculo.CurrentRow Is Nothing Then
                Cls.Vehiculo = dgvVehiculo.CurrentRow.DataBoundItem
            Else
                Cls.Vehiculo = Nothing
            End If
            CargarVehiculo()
        Else
            lblSeleccion.Visible = False
        End If
    End Sub
  
    ''' <summary>
    ''' Blank text cancels validation, so focus stays and `ValidateChildren` fails. Disabled
    ''' controls always clear their error.
    ''' </summary>
    Private Sub txtChapa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtChapa.Validating
        If txtChapa.Enabled Then
            If txtChapa.TextLength = 0 Then
                ErrorProvider1.SetError(txtChapa, "Ingrese la chapa/patente del vehículo")
                e.Cancel = True
            Else
                ErrorProvider1.SetError(txtChapa, Nothing)
            End If
        Else
            ErrorProvider1.SetError(txtChapa, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Shared by brand and model. A `SelectedValue` of 0 means the placeholder, so validation
    ''' fails.
    ''' </summary>
    Private Sub cbx_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbxMarca.Validating, cbxModelo.Validating
        Dim cbx As ComboBox = sender
        If cbx.Enabled AndAlso cbx.SelectedValue = 0 Then
            ErrorProvider1.SetError(sender, "Indique el dato")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(sender, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Rejects any year beyond next year, matching `MaxDate` set in Load.
    ''' </summary>
    Private Sub dtpAnio_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dtpAnio.Validating
        If dtpAnio.Enabled Then
            If dtpAnio.Value.Year > modEntities.ClsMain.FechaHoy.AddYears(1).Year Then
                ErrorProvider1.SetError(sender, "Indique un año válido")
                e.Cancel = True
            Else
                ErrorProvider1.SetError(sender, Nothing)
            End If
        Else
            ErrorProvider1.SetError(sender, Nothing)
        End If
    End Sub

    Private Sub txtDescripcion_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDescripcion.Validating
    End Sub

    ''' <summary>
    ''' Unlike the other validators, this one checks no Enabled state. An ownership value of 0
    ''' always fails.
    ''' </summary>
    Private Sub cbxPertenece_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbxPertenece.Validating
        If DirectCast(sender, ComboBox).SelectedValue = 0 Then
            ErrorProvider1.SetError(sender, "Indique el dato")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(sender, Nothing)
        End If
    End Sub

    Private Sub txtDescripcion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescripcion.KeyDown
        ' Enter in the description accepts the selection, but only when the selection panel is
        ' shown.
        If e.KeyCode = Keys.Enter And spcAbajo.Panel2Collapsed = False Then
            btnAceptarSel_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub dgvVehiculo_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvVehiculo.CellDoubleClick
        ' Double-clicking a row acts like the selection Aceptar. The handler ignores this unless
        ' `btnAceptarSel` is visible.
        btnAceptarSel_Click(Nothing, Nothing)

    End Sub

    Private Sub cbx_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxMarca.Enter, cbxModelo.Enter
    End Sub

    ''' <summary>
    ''' Copies the controls into `Cls.Vehiculo`, the reverse of `CargarVehiculo`. Plate and
    ''' description are trimmed and only the year of `dtpAnio` is kept.
    ''' </summary>
    Private Sub CargarEnVehiculo()

        With Cls.Vehiculo
            .chapa = txtChapa.Text.Trim
            .modelo_id = cbxModelo.SelectedValue
            .Modelo = Nothing
            .anio = dtpAnio.Value.Year
            .descripcion = txtDescripcion.Text.Trim
            .activo = chkActivo.Checked
            ' Ownership is stored as the display text (CLIENTE or PROPIO), not the id.
            ' `CargarVehiculo` reads it back the same way.
            .pertenece = cbxPertenece.Text

            .vAdicPeso = nudPeso.Value
            .vAdicVolumen = nudVolumen.Value
        End With
    End Sub
    ''' <summary>
    ''' Save flow: the Visible guard, field validation, the duplicate-plate check, the copy into the
    ''' entity, an optional transactional write, and finally a return to browse mode.
    ''' </summary>
    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If btnAceptar.Visible Then
            If ValidateChildren Then
                ' A duplicate plate stops the save with an error on the plate field and leaves
                ' editing enabled.
                If Cls.Vehiculo.ExistePatente(txtChapa.Text, True) Then
                    ErrorProvider1.SetError(txtChapa, "La patente ya existe")
                    Exit Sub
                End If
                CargarEnVehiculo()

                Dim resOK As Boolean = False

                If Me.persistir Then
                    ' The write runs inside a transaction. Commit happens only if
                    ' `PersistirVehiculo` succeeds. Any exception rolls back and shows its
                    ' message, and the form stays in edit mode.
                    Cls.IniciarTrn()
                    Try
                        Cls.PersistirVehiculo()
                        Cls.gettrn.Commit()
                        resOK = True
                    Catch ex As Exception
                        Cls.gettrn.Rollback()
                        MessageBox.Show("Ha ocurrido un error." & vbCrLf & ex.Message, "Atención")
                    End Try
                Else
                    resOK = True
                End If

                If resOK Then
                    If (Me.persistir) Then
                        MessageBox.Show("Los datos se actualizaron correctamente.", "Exito", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    ' Copying the plate into the search box means the search run by Cancelar lists
                    ' the saved vehicle.
                    txtbuscar.Text = txtChapa.Text
                    btnCancelar_Click(Nothing, Nothing)
                End If
            End If
        End If
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' Cancelar also ends a successful save. It leaves edit mode and reruns the search,
        ' discarding unsaved control values.
        If btnCancelar.Visible Then
            Habilitar(False)
            btnBuscar_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnAceptarSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptarSel.Click
        If btnAceptarSel.Visible Then
            If seleccionMultiple Then
                Dim lstVehiculos As New List(Of modEntities.vehiculo)
                For Each fila As DataGridViewRow In dgvVehiculo.Rows
                    ' Only rows whose check cell reads "True" are collected. If none are checked,
                    ' an empty list is returned.
                    If fila.Cells(colCheck.Index).Value = "True" Then 'Value no se comporta como boolean
                        Dim vehiculo As modEntities.vehiculo = fila.DataBoundItem
                        lstVehiculos.Add(vehiculo)
                    End If
                Next
                ' Setting `DialogResult` closes a modal dialog. The caller reads the vehicle list
                ' from `Tag`.
                Me.Tag = lstVehiculos
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else

                ' An existing vehicle (id > 0), or a new one in the ABM-only layout, is accepted
                ' only when every field validates; otherwise the click does nothing.
                If (Cls.Vehiculo.id > 0 Or spcTodo.Panel1Collapsed) And ValidateChildren Then
                    ' The same duplicate-plate rule as saving applies before a single vehicle is
                    ' handed back.
                    If Cls.Vehiculo.ExistePatente(txtChapa.Text, True) Then
                        ErrorProvider1.SetError(txtChapa, "La patente ya existe")
                        Exit Sub
                    End If
                    CargarEnVehiculo()
                    ' The caller receives the edited vehicle object in `Tag`, filled by
                    ' `CargarEnVehiculo`.
                    Me.Tag = Cls.Vehiculo
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub

    Private Sub btnCancelarSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelarSel.Click
        ' Closes without setting `Tag` or `DialogResult` OK.
        If btnCancelarSel.Visible Then
            Me.Close()
        End If
    End Sub

    Private Sub cbxMarca_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cbxMarca.KeyDown
        ' Enter in the brand combo is swallowed and turned into Tab, moving to the next field
        ' instead of submitting.
        If e.KeyValue = Keys.Enter Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub btnVehiculoEstados_Click(sender As Object, e As EventArgs) Handles btnVehiculoEstados.Click
        ' Opens the state history for the current vehicle, covering one month back to today, as a
        ' sibling MDI child.
        Dim f = New FrmVehiculoEstado(Cls.Vehiculo, modEntities.ClsMain.FechaHoy.AddMonths(-1), modEntities.ClsMain.FechaHoy)
        f.MdiParent = Me.MdiParent
        f.Show()
    End Sub


    Private Sub btnCargarVehiculoEstado_Click(sender As Object, e As EventArgs) Handles btnCargarVehiculoEstado.Click
        ' Unlike the history button, this opens the state form with no `MdiParent`, as a separate
        ' window.
        Dim f = New FrmVehiculoEstado(Cls.Vehiculo, True)
        f.Show()
    End Sub

    Private Sub lblFiltroInactivos_Click(sender As Object, e As EventArgs) Handles lblFiltroInactivos.Click
        ' Flips the show-inactive toggle and refreshes the grid with it.
        lblFiltroInactivos.LinkVisited = Not lblFiltroInactivos.LinkVisited
        btnBuscar_Click(Nothing, Nothing)
    End Sub


    Private Sub cbxModelo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxModelo.SelectedIndexChanged
        ' Rebuilding the model list can leave no selection, so Nothing is ignored.
        If cbxModelo.SelectedItem Is Nothing Then Exit Sub
        Dim mod1 As New modEntities.modelo
        mod1 = cbxModelo.SelectedItem
        If mod1.Foto IsNot Nothing Then
            'Mostrar Foto En PictureBox
            Dim lstFoto As New List(Of modEntities.foto)
            lstFoto.Add(mod1.Foto)
            ' The model's single photo goes through the web service before its image bytes are
            ' read.
            modWebServices.ClsFoto.GetWsFotosReales(lstFoto, True)
            With mod1.Foto
                tip.OwnerDraw = True
                ' The tooltip gets a "model: " prefix only when the photo's `modelo_id` is not 0.
                tip.SetToolTip(pbxFoto, IIf(.modelo_id = 0, "", .Modelo.nombre & ": ") & .vAdicNombreArchivo)
                If .vEsImagen Then
                    Dim img As Image = modFunciones.FuncUtiles.Bytes2Image(.fotoReal)
                    ' If the bytes do not convert to an image, the picture box keeps what it
                    ' showed before.
                    If img Is Nothing Then
                        Exit Sub
                    End If
                    pbxFoto.Visible = True
                    ' With `AutoSize` set while the image is assigned, the box takes the image's
                    ' natural size. `StretchImage` then keeps that size.
                    pbxFoto.SizeMode = PictureBoxSizeMode.AutoSize
                    pbxFoto.Image = img
                    pbxFoto.SizeMode = PictureBoxSizeMode.StretchImage
                End If
            End With
        Else
            ' Models without a photo hide the picture box.
            pbxFoto.Visible = False
        End If
    End Sub

    Private Sub chkMarcarTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcarTodos.CheckedChanged
        If Me.dgvVehiculo.CurrentRow Is Nothing OrElse Me.dgvVehiculo.CurrentRow.DataBoundItem Is Nothing Then Exit Sub

        For Each fila As DataGridViewRow In Me.dgvVehiculo.Rows
            fila.Cells(colCheck.Index).Value = chkMarcarTodos.Checked
        Next
    End Sub
End Class
