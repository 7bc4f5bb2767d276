' Windows Forms base screen that lists equipment budgets ("presupuesto") and their lines. Budgets
' are filtered by date range, branch, rubro, work-order state and checked situation
' characteristics. A search fills Cls.lst_Presupuesto and binds it to dgvPresupuestos. Selecting a
' row sets Cls.Presupuesto, and the lines grid, the context menu and every action button work on
' that shared object. Actions that change data re-run the search and raise RefreshNeeded so the
' host can update too. The creation handlers throw until a derived form overrides them.
Imports modComunicacion
Imports modEntities
Imports modEstilos
Imports modFunciones
Imports modImagenes
Imports modPermisos
Imports modReportes
Imports modVentas
Public Class FrmAdmPresupuestosEquipos
    ''' <summary>
    ''' Shared state for the whole screen: the filter values (Cliente, ClienteSucursal, Equipo), the
    ''' loaded list and the selected Presupuesto all live here.
    ''' </summary>
    Protected Cls As New ClsPresupuesto
    Protected ClsEst As New ClsEstilo
    ''' <summary>
    ''' Set by the parameterless constructor and by SetFechas. The search itself reads the date
    ''' pickers, not these fields.
    ''' </summary>
    Dim desde As Date, hasta As Date
    Protected PresupuestoAMostrar As presupuesto
    ''' <summary>
    ''' Starts as an empty list, so the search queries the database unless the list constructor
    ''' passed a non-empty list.
    ''' </summary>
    Protected ListaPresupuestosAMostrar As New List(Of presupuesto)
    ''' <summary>
    ''' False hides every price column and swaps the normal "new" button for the no-amount variant
    ''' during Load.
    ''' </summary>
    Dim MostrarImportes As Boolean = True
    ''' <summary>
    ''' Kept between clicks so btnPresupuestoDialogos can toggle one detail window open and closed.
    ''' </summary>
    Protected frmDialogos As FrmDialogos
    ''' <summary>
    ''' Raised after a modification, a duplication, a work order, or a characteristic being
    ''' registered or finalized, so a containing screen can reload.
    ''' </summary>
    Public Event RefreshNeeded(motivo As ClsEnumerados.MotivoRefresh)
    ''' <summary>
    ''' Opens with one budget in mind; the value is stored but the search does not read this field.
    ''' </summary>
    Public Sub New(PresupuestoAMostrar As presupuesto)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.PresupuestoAMostrar = PresupuestoAMostrar
    End Sub
    ''' <summary>
    ''' Sets both stored dates to today.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        desde = ClsMain.FechaHoy
        hasta = desde

    End Sub

    Public Sub New(mostrarImportes As Boolean)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.MostrarImportes = mostrarImportes
    End Sub

    ''' <summary>
    ''' The search passes Cls.Cliente to CargarPresupuestos as a filter, so the client column is
    ''' hidden.
    ''' </summary>
    Public Sub New(Cliente As cliente)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Cliente = Cliente
        colCliente.Visible = False
    End Sub

    ''' <summary>
    ''' Same as the client constructor, but the filter is the client branch passed as
    ''' ClienteSucursal.
    ''' </summary>
    Public Sub New(ClienteSucursal As cliente_sucursal)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.ClienteSucursal = ClienteSucursal
        colCliente.Visible = False
    End Sub
    ''' <summary>
    ''' Filters the search by this equipment and hides the equipment column.
    ''' </summary>
    Public Sub New(Equipo As equipo)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Equipo = Equipo
        colPresEquipo.Visible = False
    End Sub
    ''' <summary>
    ''' A non-empty list here replaces the database query in every later search.
    ''' </summary>
    Public Sub New(listaPresupuestos As List(Of presupuesto))

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.ListaPresupuestosAMostrar = listaPresupuestos

    End Sub
    ''' <summary>
    ''' Runs the Load setup on demand without waiting for the form's own Load event.
    ''' </summary>
    Public Sub Iniciar()
        FrmAdmPresupuestosEquipos_Load(Me, Nothing)
    End Sub
    ''' <summary>
    ''' Exposes the tab page that holds the grids and filters.
    ''' </summary>
    Public ReadOnly Property Pestaña As TabPage
        Get
            Return tbpPresupuestos
        End Get

    End Property

    ''' <summary>
    ''' Re-runs the current search without targeting a particular budget.
    ''' </summary>
    Public Sub RefrescarPresupuestos()
        btnBuscarPresup_Click(Nothing, Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' With a budget whose id is above 0, the grid shows just that budget instead of the filtered
    ''' query.
    ''' </summary>
    Public Sub RefrescarPresupuestos(PresupuestoUbicar As presupuesto)
        btnBuscarPresup_Click(Nothing, Nothing, PresupuestoUbicar)
    End Sub

    Public Sub SetFechas(de As Date, ha As Date)
        ' Para poner los controles de fecha en el mes a partir del cual uno quiere trabajar pero
        ' muestra todos los presupuestos de dicho rango anterior
        desde = de
        hasta = ha
        ' Date's default value counts as Nothing here. Passing it widens the range: two months
        ' back goes to FirstDay and one month ahead goes to LastDay, both measured from
        ' ClsMain.FechaHoy.
        If desde = Nothing Then
            desde = Cls.FirstDay(ClsMain.FechaHoy.AddMonths(-2))
            hasta = Cls.LastDay(ClsMain.FechaHoy.AddMonths(1))
        End If
        dtpDesdePresup.Value = desde
        dtpHastaPresup.Value = hasta

    End Sub

    ''' <summary>
    ''' Narrows both date pickers to the budget's own date and resets the branch filter before
    ''' searching for it.
    ''' </summary>
    Public Sub UbicarPresupuesto(unPresupuesto As presupuesto)

        dtpDesdePresup.Value = unPresupuesto.fechahora
        dtpHastaPresup.Value = unPresupuesto.fechahora
        cbxSucursal.SelectedValue = 0

        ' Because the budget is passed, the search loads just this budget when its id is above 0;
        ' otherwise it queries the narrowed date range.
        btnBuscarPresup_Click(Nothing, Nothing, unPresupuesto)
        ' Clears the default selection first, so only the matching row ends up selected.
        For Each lineaPresup As DataGridViewRow In dgvPresupuestos.SelectedRows
            lineaPresup.Selected = False
        Next


        ' Matches rows by id rather than by reference, then stops at the first hit.
        For Each linePresup As DataGridViewRow In dgvPresupuestos.Rows
            If DirectCast(linePresup.DataBoundItem, presupuesto).id = unPresupuesto.id Then
                linePresup.Selected = True
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' Applies styles, prepares menus, filter combos and column visibility. The grid is filled
    ''' later, when the tab is selected.
    ''' </summary>
    Private Sub FrmAdmPresupuestosEquipos_Load(sender As Object, e As EventArgs) Handles Me.Load
        ClsEst.AplicarEstilo(Me, False)
        With Me
            .Text = "Administrar Presupuestos"
            ' Registers just the two action hotkeys; the key handling itself is added when the tab
            ' is selected.
            ColocarHotKeys(False)
        End With

        btnEnviarPorMailPresup.Image = My.Resources.Resources.lock
        btnPresupuestoDialogos.Image = My.Resources.Resources.historial
        Dim lstSalutacion = ClsEnumerados.Instancia.lstSalutacionPlantillaActiva
        ' The mail option is removed unless an active salutation template has category
        ' "PRESUPUESTO".
        If Not lstSalutacion.Exists(Function(x) x.Salutacion_categoria.vTipoAdic = "PRESUPUESTO") Then
            cmsPresupuesto.Items.Remove(btnEnviarPorMailPresup)
        End If

        ' Columns are defined in the designer; auto-generation would add one column per property
        ' of the bound objects.
        Me.dgvPresupuestos.AutoGenerateColumns = False
        Me.dgvPresLineas.AutoGenerateColumns = False
        ' Gives parametro the pickers' values together with the key "Presupuestos", before the
        ' first search reads the pickers.
        parametro.GetBusquedaInicialDesdeHasta(dtpDesdePresup.Value, dtpHastaPresup.Value, "Presupuestos", 1)
        With cbxSucursal
            .ValueMember = "id"
            .DisplayMember = "nombre"
            ' The branch list comes from the session; the current session branch is then
            ' preselected.
            .DataSource = ClsEnumerados.Instancia.lst_SucursalesSesionTodas(, True)
            .SelectedValue = ClsVariablesSesion.Instancia.Sucursal.id
            FuncUtiles.cbxAjustaAncho(cbxSucursal)
        End With
        With cbxRubros
            .ValueMember = "id"
            .DisplayMember = "DescripcionModif"
            .DataSource = ClsEnumerados.Instancia.get_TreeRubros(True)
        End With

        With btnSituacion
            ' Builds one checkable filter item per situation characteristic. The Tag carries the
            ' caracteristica so ArmarListaCaracteristicas can read it back.
            For Each c As caracteristica In ClsEnumerados.Instancia.get_lst_CaracteristicaPresupuestoSituacion
                Dim tsmi As New ToolStripMenuItem
                tsmi.Name = "tsmi" & c.descripcion.Replace(" ", "_")
                tsmi.Text = c.descripcion
                tsmi.Tag = c
                AddHandler tsmi.Click, AddressOf tsmiSituacion_Click
                btnSituacion.DropDownItems.Add(tsmi)
            Next
        End With

        ' "AMBOS" makes RetornarEstadoCheckOT return Nothing, so the first search does not filter
        ' by work-order state.
        cbxSinOT.Text = "AMBOS"


        ' When "new" is the only dropdown entry, the dropdown is cleared and a plain click on
        ' btnAgregarPresup runs btnPresupNuevo_Click directly.
        If btnAgregarPresup.DropDownItems.Count = 1 AndAlso btnAgregarPresup.DropDownItems(0) Is btnPresupNuevo Then
            btnAgregarPresup.Text &= " "
            AddHandler btnAgregarPresup.Click, AddressOf btnPresupNuevo_Click
            btnAgregarPresup.DropDownItems.Clear()
        End If

        colTotalPresupuesto.Visible = MostrarImportes
        colSubTotalPLinea.Visible = MostrarImportes
        colPrecioPLinea.Visible = MostrarImportes
        colDescRec.Visible = MostrarImportes
        btnPresupNuevo.Visible = MostrarImportes
        ' The expiration column follows a configuration flag, independent of MostrarImportes.
        colVencimiento.Visible = cfg_Configuracion.Param_USA_VENCIMIENTO_EN_PRESUPUESTO
        btnPresupuestoSinImporte.Text = btnPresupNuevo.Text
        btnPresupuestoSinImporte.Visible = Not MostrarImportes
        ' Any value other than "SI" shows quantities as whole numbers with group separators.
        If cfg_Configuracion.Param_PRODUCTO_CANTIDAD_CON_DECIMALES <> "SI" Then
            dgvPresLineas.Columns(colCantidad.Index).DefaultCellStyle.Format = "N0"
        End If

    End Sub
    ''' <summary>
    ''' Forces the tab-selection logic once on first display, which loads the grid and registers
    ''' hotkeys.
    ''' </summary>
    Private Sub FrmAdmOrdenesTrabajo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        tbcPestanias_SelectedIndexChanged(Me.tbpPresupuestos.Parent, New EventArgs)
    End Sub

    ''' <summary>
    ''' Only toggles the check mark; the filter is read when the next search builds its list.
    ''' </summary>
    Private Sub tsmiSituacion_Click(sender As Object, e As EventArgs)
        With DirectCast(sender, ToolStripMenuItem)
            .Checked = Not .Checked
        End With
    End Sub
    ''' <summary>
    ''' Builds a composite status icon and a multi-line tooltip for every budget row after each
    ''' binding.
    ''' </summary>
    Private Sub dgvPresupuestos_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvPresupuestos.DataBindingComplete

        For Each lineaPresup As DataGridViewRow In dgvPresupuestos.Rows
            Dim presup = DirectCast(lineaPresup.DataBoundItem, presupuesto)
            Dim img As New List(Of Image)

            lineaPresup.Cells(colmagenesPresupuesto.Index).ToolTipText = ""
            ' Open characteristics are those whose end equals the placeholder value, the same test
            ' the situation menu uses to offer "Finalizar". They are listed oldest first by start
            ' time.
            For Each pc In presup.lst_PresupuestoCaracteristica.FindAll(Function(x) x.fin = "1900-01-01 00:00:00").OrderBy(Function(x) x.inicio).ToList
                If pc.Caracteristica.vImagen IsNot Nothing Then
                    img.Add(pc.Caracteristica.vImagen)
                End If
                lineaPresup.Cells(colmagenesPresupuesto.Index).ToolTipText &= pc.inicio.ToString("g") & " " & pc.Caracteristica.descripcion & IIf(pc.observacion_inicio.Trim.Length = 0, "", ": " & pc.observacion_inicio.Trim) & vbCrLf

            Next

            If presup.lst_PresupuestoCaracteristica.Exists(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.SITUACION") Then
                ' Grouping by caracteristica_id adds one icon per distinct situation, even if the
                ' budget has several records of it.
                For Each c In From car In presup.lst_PresupuestoCaracteristica Where car.Caracteristica.tipo = "PRESUPUESTO.SITUACION" Group By car.caracteristica_id Into Group Select Group.First.Caracteristica

                    If c.vImagen IsNot Nothing Then
                        img.Add(c.vImagen)
                    End If
                Next
                ' Unlike the icons, the tooltip gets one line for every situation record, open or
                ' finished.
                For Each c In presup.lst_PresupuestoCaracteristica.FindAll(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.SITUACION")
                    lineaPresup.Cells(colmagenesPresupuesto.Index).ToolTipText &= c.inicio.ToString("g") & " " & c.Caracteristica.descripcion & IIf(c.observacion_inicio.Trim.Length = 0, "", ": " & c.observacion_inicio.Trim) & vbCrLf
                Next
            End If

            If presup.lst_PresupuestoCaracteristica.Exists(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.FACTURADO") Then
                For Each c In From car In presup.lst_PresupuestoCaracteristica Where car.Caracteristica.tipo = "PRESUPUESTO.FACTURADO" Group By car.caracteristica_id Into Group Select Group.First.Caracteristica

                    If c.vImagen IsNot Nothing Then
                        img.Add(c.vImagen)
                    End If
                Next

                Dim tooltip As String = ""
                ' Adds a fixed "facturado" line once per matching record, newest end first.
                For Each c In From car In presup.lst_PresupuestoCaracteristica Where car.Caracteristica.tipo = "PRESUPUESTO.FACTURADO" Order By car.fin Descending Select car
                    tooltip = "Presupuesto de Tramite Facturado"
                    lineaPresup.Cells(colmagenesPresupuesto.Index).ToolTipText &= tooltip & vbCrLf
                Next
            End If
            If presup.lst_PresupuestoCaracteristica.Exists(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.MAIL_ENVIADO") Then
                For Each c In From car In presup.lst_PresupuestoCaracteristica Where car.Caracteristica.tipo = "PRESUPUESTO.MAIL_ENVIADO" Group By car.caracteristica_id Into Group Select Group.First.Caracteristica

                    If c.vImagen IsNot Nothing Then
                        img.Add(c.vImagen)
                    End If
                Next

                Dim tooltip As String = ""
                ' One line per mail record, newest end first, with the user, end time and
                ' observation.
                For Each c In From car In presup.lst_PresupuestoCaracteristica Where car.Caracteristica.tipo = "PRESUPUESTO.MAIL_ENVIADO" Order By car.fin Descending Select car
                    tooltip = "Mail Enviado -> Usuario: " & c.UsuarioInicio.usuario & " - Fecha: " & c.fin & " - Obs: " & c.observacion_inicio
                    lineaPresup.Cells(colmagenesPresupuesto.Index).ToolTipText &= tooltip & vbCrLf
                Next
            End If

            ' Checked in this order, and the first true flag decides the status icon. A budget
            ' that is pending and also expired shows the pending icon; the expired icon appears
            ' only when none of the three flags holds.
            If CType(lineaPresup.DataBoundItem, presupuesto).vPendienteTotal Then
                img.Add(My.Resources.Resources.presupuesto_nuevo)
                lineaPresup.Cells(colmagenesPresupuesto.Index).ToolTipText &= "Pendiente" & vbCrLf
            ElseIf CType(lineaPresup.DataBoundItem, presupuesto).vAsignadoParcial Then
                img.Add(My.Resources.Resources.presupuesto_parcial)
                lineaPresup.Cells(colmagenesPresupuesto.Index).ToolTipText &= "Pendiente" & vbCrLf
            ElseIf CType(lineaPresup.DataBoundItem, presupuesto).vAsignado Then
                img.Add(My.Resources.Resources.presupuesto_total)
                lineaPresup.Cells(colmagenesPresupuesto.Index).ToolTipText &= "Cargado en una Orden de Trabajo" & vbCrLf
            Else
                If CType(lineaPresup.DataBoundItem, presupuesto).vVencido Then
                    If presupuesto.vCaracteristicaVencimiento.vImagen IsNot Nothing Then
                        img.Add(presupuesto.vCaracteristicaVencimiento.vImagen)
                    End If
                    lineaPresup.Cells(colmagenesPresupuesto.Index).ToolTipText &= "Presupuesto vencido" & vbCrLf
                End If
            End If

            If img.Count > 0 Then
                ' UnirImagenes combines all collected icons into the one image the cell can show.
                lineaPresup.Cells(colmagenesPresupuesto.Index).Value = FuncUtiles.UnirImagenes(img)
            Else
                ' A blank resource keeps the image cell from showing a missing-image placeholder.
                lineaPresup.Cells(colmagenesPresupuesto.Index).Value = My.Resources.Resources.vacio
            End If
            presup = Nothing
        Next

    End Sub

    ''' <summary>
    ''' Line status icon. A pending line of an expired budget shows the expiration icon, a pending
    ''' line otherwise shows the "new" icon, and a line that is no longer pending shows the partial
    ''' icon.
    ''' </summary>
    Private Sub dgvPresLineas_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvPresLineas.DataBindingComplete
        For Each fila As DataGridViewRow In dgvPresLineas.Rows
            Dim img As New List(Of Image)
            fila.Cells(colLinPendiente.Index).ToolTipText = ""
            If CType(fila.DataBoundItem, presupuesto_linea).vPendiente Then
                If CType(fila.DataBoundItem, presupuesto_linea).Presupuesto.vVencido Then
                    If presupuesto.vCaracteristicaVencimiento.vImagen IsNot Nothing Then
                        img.Add(presupuesto.vCaracteristicaVencimiento.vImagen)
                    End If
                    fila.Cells(colLinPendiente.Index).ToolTipText &= "Presupuesto vencido"
                Else
                    img.Add(My.Resources.Resources.presupuesto_nuevo)
                    fila.Cells(colLinPendiente.Index).ToolTipText = "Pendiente"
                End If

            Else
                img.Add(My.Resources.Resources.presupuesto_parcial)
                fila.Cells(colLinPendiente.Index).ToolTipText = "Cargado en una Orden de Trabajo"

            End If
            If img.Count > 0 Then
                fila.Cells(colLinPendiente.Index).Value = FuncUtiles.UnirImagenes(img)
            Else
                fila.Cells(colLinPendiente.Index).Value = My.Resources.Resources.vacio
            End If
        Next

    End Sub

    ''' <summary>
    ''' Entry point for every refresh. The optional third argument lets code target one budget,
    ''' while the button's Click passes just two arguments.
    ''' </summary>
    Private Sub btnBuscarPresup_Click(sender As Object, e As EventArgs, Optional PresupuestoUbicar As presupuesto = Nothing) Handles btnBuscar.Click
        Me.Cursor = Cursors.WaitCursor
        ' Source priority: first a single target budget with id above 0, then a fixed list from
        ' the constructor, and only then the filtered database query.
        If PresupuestoUbicar IsNot Nothing AndAlso PresupuestoUbicar.id > 0 Then
            Cls.lst_Presupuesto = Nothing
            Cls.lst_Presupuesto.Add(PresupuestoUbicar)
        Else
            If ListaPresupuestosAMostrar IsNot Nothing AndAlso ListaPresupuestosAMostrar.Count > 0 Then

                Cls.lst_Presupuesto = ListaPresupuestosAMostrar

            Else
                ' Filters come from the pickers, the client, the OT tri-state, the branch combo,
                ' the rubro subtree, checked situations, the equipment and the client branch.
                Cls.CargarPresupuestos(dtpDesdePresup.Value, dtpHastaPresup.Value, Cls.Cliente, Nothing, RetornarEstadoCheckOT, cbxSucursal.SelectedValue, ArmarListaRubros, ArmarListaCaracteristicas, Cls.Equipo, Cls.ClienteSucursal)

            End If
        End If
        ' Sorted by budget number and wrapped in SortList, so the grid can sort by column clicks.
        Me.dgvPresupuestos.DataSource = New SortList(Of presupuesto)(Cls.lst_Presupuesto.OrderBy(Function(x) x.nro_presupuesto).ToList)
        Me.Cursor = Cursors.Default
        ' Called directly so Cls.Presupuesto and the lines grid follow the new data even if the
        ' current row did not change.
        dgvPresupuestos_SelectionChanged(Nothing, Nothing)
    End Sub

    Private Function ArmarListaCaracteristicas() As List(Of caracteristica)

        ' Unchecked items and items whose caracteristica id is 0 or less are skipped. With nothing
        ' checked the list is empty.
        Return (From item As ToolStripMenuItem In btnSituacion.DropDownItems Where item.Checked And CType(item.Tag, caracteristica).id > 0 Select CType(item.Tag, caracteristica)).ToList

    End Function
    ''' <summary>
    ''' Maps the combo text to a tri-state: "SI" returns True and "NO" returns False. "AMBOS" and
    ''' any other text return Nothing.
    ''' </summary>
    Private Function RetornarEstadoCheckOT() As Nullable(Of Boolean)
        Select Case cbxSinOT.Text.Trim
            Case "SI"
                Return True
            Case "AMBOS"
                Return Nothing
            Case "NO"
                Return False
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' A rubro with id above 0 yields itself plus its v_lst_Hijos. An id of 0 or less yields an
    ''' empty list.
    ''' </summary>
    Private Function ArmarListaRubros() As List(Of rubro)
        Dim rub = DirectCast(cbxRubros.SelectedItem, rubro)
        Dim lst As New List(Of rubro)
        If rub.id > 0 Then
            lst.Add(rub)
            lst.AddRange(rub.v_lst_Hijos)
        End If
        Return lst
    End Function

    ''' <summary>
    ''' Enter in either date picker runs the search without clicking the button.
    ''' </summary>
    Private Sub dtpPresup_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpDesdePresup.KeyPress, dtpHastaPresup.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            btnBuscarPresup_Click(Nothing, Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Keeps Cls.Presupuesto in step with the grid's current row. Every action and menu reads the
    ''' budget from there.
    ''' </summary>
    Private Sub dgvPresupuestos_SelectionChanged(sender As Object, e As EventArgs) Handles dgvPresupuestos.SelectionChanged
        If dgvPresupuestos.CurrentRow IsNot Nothing Then
            Cls.Presupuesto = DirectCast(dgvPresupuestos.CurrentRow.DataBoundItem, presupuesto)
        Else
            Cls.Presupuesto = Nothing
        End If
        ' Lines are shown in vOrdenAdic order, not in list order.
        dgvPresLineas.DataSource = Cls.Presupuesto.lstPresupuestoLinea.OrderBy(Function(x) x.vOrdenAdic).ToList
        ' The detail window button needs a current row.
        btnPresupuestoDialogos.Enabled = dgvPresupuestos.CurrentRow IsNot Nothing
    End Sub

    ''' <summary>
    ''' Base behaviour throws; a derived form must override this for "new" to work.
    ''' </summary>
    Protected Overridable Sub btnPresupNuevo_Click(sender As Object, e As EventArgs) Handles btnPresupNuevo.Click

        Throw New NotImplementedException("Debe implementarse en el formulario heredado.")
    End Sub

    ''' <summary>
    ''' Same rule as btnPresupNuevo_Click, for the no-amount variant shown when MostrarImportes is
    ''' False.
    ''' </summary>
    Protected Overridable Sub btnPresupuestoSinImporte_Click(sender As Object, e As EventArgs) Handles btnPresupuestoSinImporte.Click

        Throw New NotImplementedException("Debe implementarse en el formulario heredado.")
    End Sub

    ''' <summary>
    ''' Recomputes which actions apply to the current budget each time the context menu opens.
    ''' </summary>
    Private Sub cmsPresupuesto_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsPresupuesto.Opening
        Dim PorQueNoSePuedeModificar As String = ""
        ' With no current row the menu does not open at all.
        If dgvPresupuestos.CurrentRow Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        ' The equipment-state action needs a linked equipment, meaning equipo_id above 0.
        If Cls.Presupuesto.equipo_id > 0 Then
            btnEstadoEquipo.Enabled = True
        Else
            btnEstadoEquipo.Enabled = False
        End If

        'asigna solo si no se genero todavia la OT y no es un presupuesto de un tramite de cliente
        btnOrdenTrabajo.Enabled = Cls.Presupuesto.vPendiente

        'Construye el tooltip para la casuistica de por que no puede modificar el presupuesto

        btnModificar.Enabled = Cls.Presupuesto.vPendiente And Not Cls.Presupuesto.lstPresupuestoLinea.Exists(Function(x) x.lstOrdenProducto.Count Or x.lstOrdenTrabajo.Count)
        ' Both submenus are rebuilt now, so their contents and visibility match the current
        ' budget.
        btnPresupuestoSituacion_DropDownOpening(Nothing, Nothing)
        btnPrespuestoAdvertencia_DropDownOpening(Nothing, Nothing)
        ' Any budget still pending that cannot be modified gets this explanation. Its wording
        ' mentions a cancelled OT, but it also covers lines with product orders.
        If Not btnModificar.Enabled Then
            PorQueNoSePuedeModificar = "No Se Puede Modificar Porque el Presupuesto Tiene una OT (Anulada) que se Generó a Partir del mismo." & vbCrLf & "Puede Generar un Duplicado Si Desea Dar Continuidad a un Presupuesto Similar"
        End If
        'asigno en cascada si se genero todavia la OT y no es un presupuesto de un tramite de cliente
        If Cls.Presupuesto.Tramite_linea.id > 0 AndAlso Cls.Presupuesto.entidad_id = Cls.Presupuesto.Tramite_linea.Tramite.cliente_id Then
            btnOrdenTrabajo.Enabled = False
            btnModificar.Enabled = Not Cls.Presupuesto.v_TramiteClienteConfirmado
            If Not btnModificar.Enabled Then
                PorQueNoSePuedeModificar = "No se Puede Modificar Porque el Presupuesto Esta Relacionado a un Trámite Confirmado."
            End If

        End If
        ' An empty string clears any tooltip left from a previous budget.
        btnModificar.ToolTipText = PorQueNoSePuedeModificar


    End Sub

    ''' <summary>
    ''' One handler for print and mail; the sender decides which one is done.
    ''' </summary>
    Private Sub btnReimprimirPresupuesto_Click(sender As Object, e As EventArgs) Handles btnReimprimirPresupuesto.Click, btnEnviarPorMailPresup.Click
        Dim pasaPorMail As Boolean = sender Is btnEnviarPorMailPresup
        Cls.ImprimirPresupuestoEquipo(tbpPresupuestos.FindForm, pasaPorMail, MostrarImportes)
        ' Re-queries afterwards so the row icons reflect any change made by printing or mailing.
        btnBuscarPresup_Click(Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Modification needs the "MODIFICAR PRESUPUESTO" permission; without it the click does
    ''' nothing.
    ''' </summary>
    Private Sub btnPresupModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        If ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "MODIFICAR PRESUPUESTO") Then
            ' The editor gets Clone of the budget, not the object the grid is bound to.
            With ClsPermisos.loadMForm(New FrmFacturaExistencia(Cls.Presupuesto.Clone, MostrarImportes:=MostrarImportes, unicaVuelta:=False))
                .MdiParent = Nothing
                Dim dr As DialogResult = .ShowDialog
                If dr = DialogResult.OK Then
                    btnBuscarPresup_Click(Nothing, Nothing, Nothing)
                    RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.ModificacionObjeto)
                End If
            End With
        End If

    End Sub

    Private Sub btnPresupDuplicar_Click(sender As Object, e As EventArgs) Handles btnDuplicar.Click
        ' Duplication has no permission check and opens with amounts shown, whatever
        ' MostrarImportes holds.
        With ClsPermisos.loadMForm(New FrmFacturaExistencia(Cls.Presupuesto.CloneAll, duplicado:=True, MostrarImportes:=True, unicaVuelta:=False))
            .MdiParent = Nothing
            Dim dr As DialogResult = .ShowDialog
            If dr = DialogResult.OK Then
                btnBuscarPresup_Click(Nothing, Nothing, Nothing)
                RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.CopiaObjeto)
            End If
        End With

    End Sub

    Private Sub btnOrdenTrabajo_Click(sender As Object, e As EventArgs) Handles btnOrdenTrabajo.Click
        ' On OK the list is reloaded, because creating the order changes the budget's pending
        ' state.
        If ClsPermisos.loadForm(New FrmOrdenEquipo(Cls.Presupuesto.Clone, MostrarImportes), True).ShowDialog = DialogResult.OK Then
            btnBuscarPresup_Click(Nothing, Nothing, Nothing)
            RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.ModificacionObjeto)
        End If
    End Sub

    Private Sub btnEstadoEquipo_Click(sender As Object, e As EventArgs) Handles btnEstadoEquipo.Click
        ' An equipo_estado_id of 0 means no state is loaded, so the user sees a message instead of
        ' an empty form.
        If Cls.Presupuesto.EquipoEstadoPresupuesto.equipo_estado_id = 0 Then
            Dim Mensaje As String = "El presupuesto no tiene cargado el estado del equipo."
            MessageBox.Show(Mensaje)
            Exit Sub
        End If
        Dim f As Form = ClsPermisos.loadForm(New FrmEquipoEstado(Cls.Presupuesto.EquipoEstadoPresupuesto.Equipo_estado))
        f.MdiParent = Nothing
        ' Shown modeless with no MDI parent.
        f.Show()
    End Sub

    ''' <summary>
    ''' agregarTodo True also adds key-down handling and the basic hotkeys; False registers just the
    ''' two action keys.
    ''' </summary>
    Private Sub ColocarHotKeys(agregarTodo As Boolean)
        If agregarTodo Then
            ClsEst.ManejarKeyDown(tbpPresupuestos.FindForm, True)
            ClsEst.HotKeysBasicas(tbpPresupuestos, tbpPresupuestos.FindForm)
        End If
        ClsEst.AddHotKey(tbpPresupuestos.FindForm, btnPresupNuevo, "NUEVO", "Nuevo Presupuesto")
        ClsEst.AddHotKey(tbpPresupuestos.FindForm, btnOrdenTrabajo, "ACCION 1", "Cargar Orden de Trabajo")
    End Sub
    ''' <summary>
    ''' Removes the key-down handling added by ColocarHotKeys(True).
    ''' </summary>
    Private Sub QuitarHotKeys()
        ClsEst.ManejarKeyDown(tbpPresupuestos.FindForm, False)
    End Sub


    ''' <summary>
    ''' Handling this event with an empty body stops the grid from showing its default error dialog.
    ''' </summary>
    Private Sub dgvPresupuestos_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvPresupuestos.DataError
    End Sub


    Private Sub btnPrespuestoAdvertencia_DropDownOpening(sender As Object, e As EventArgs) Handles btnPrespuestoAdvertencia.DropDownOpening
        ' Removes everything except the first item. Removing at index 1, Count - 1 times: with 4
        ' items, 3 removals leave 1.
        For n = 1 To btnPrespuestoAdvertencia.DropDownItems.Count - 1
            btnPrespuestoAdvertencia.DropDownItems.RemoveAt(1)
        Next


        ' Adds one "Finalizar" entry per open "GENERADO MECANICO" record. The Tag holds the record
        ' for BtnPresCaracteristicaFinalizar.
        For Each pc As presupuesto_caracteristica In Cls.Presupuesto.lst_PresupuestoCaracteristica.FindAll(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.GENERADO MECANICO" And x.fin = "1900-01-01 00:00:00")
            Dim tsmi As New ToolStripMenuItem
            tsmi.Name = "btnPresAdvFinalizar" & pc.Caracteristica.descripcion.Replace(" ", "_")
            tsmi.Tag = pc
            tsmi.Text = "Finalizar: " & pc.Caracteristica.descripcion
            tsmi.ToolTipText = pc.inicio & ": " & pc.observacion_inicio.Trim
            AddHandler tsmi.Click, AddressOf BtnPresCaracteristicaFinalizar
            btnPrespuestoAdvertencia.DropDownItems.Add(tsmi)

        Next
        ' The hidden first item is not counted: the menu shows only when finalize items exist.
        btnPrespuestoAdvertencia.Visible = btnPrespuestoAdvertencia.DropDownItems.Count > 1

    End Sub


    ''' <summary>
    ''' Shared by the warning and situation menus. Tag is read late-bound and must be a
    ''' presupuesto_caracteristica.
    ''' </summary>
    Private Sub BtnPresCaracteristicaFinalizar(sender As Object, e As EventArgs)
        ' The budget is refreshed only when FinalizarCaracteristicaPresupuesto returns True.
        If sender.tag IsNot Nothing AndAlso TypeOf sender.tag Is presupuesto_caracteristica AndAlso Cls.FinalizarCaracteristicaPresupuesto(sender.tag, "Indique el motivo de la finalización") Then
            RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.ModificacionObjeto)
            RefrescarPresupuestos()
        End If

    End Sub

    Private Sub btnPresupuestoSituacion_DropDownOpening(sender As Object, e As EventArgs) Handles btnPresupuestoSituacion.DropDownOpening

        ' Removing at index 0, Count times, empties the menu completely before it is rebuilt.
        For n = 1 To btnPresupuestoSituacion.DropDownItems.Count
            btnPresupuestoSituacion.DropDownItems.RemoveAt(0)
        Next

        For Each Ocar As caracteristica In ClsEnumerados.Instancia.get_lst_CaracteristicaPresupuestoSituacion
            Dim tsmi As New ToolStripMenuItem
            tsmi.Tag = Ocar
            btnPresupuestoSituacion.DropDownItems.Add(tsmi)
            ' An open record for this situation decides whether the item registers a new one or
            ' finalizes the existing one.
            Dim Opcar = Cls.Presupuesto.lst_PresupuestoCaracteristica.Find(Function(x) x.caracteristica_id = Ocar.id AndAlso x.fin = "1900-01-01 00:00:00")
            If Opcar Is Nothing Then
                tsmi.Name = "CargarPresupuestoSituacion" & Ocar.descripcion.Replace(" ", "_")
                tsmi.Text = "Registrar: " & Ocar.descripcion
                AddHandler tsmi.Click, AddressOf CargarPresupuestoSituacion
            Else
                tsmi.Name = "FinalizarPresupuestoSituacion" & Ocar.descripcion.Replace(" ", "_")
                tsmi.Text = "Finalizar: " & Ocar.descripcion
                ' Replacing the Tag with the open record lets the finalize handler's type check
                ' pass. Register items keep the caracteristica.
                tsmi.Tag = Opcar
                tsmi.ToolTipText = Opcar.inicio & ": " & Opcar.observacion_inicio.Trim
                AddHandler tsmi.Click, AddressOf BtnPresCaracteristicaFinalizar
            End If
        Next
    End Sub
    ''' <summary>
    ''' Registers a new situation; Tag must be a caracteristica. A refresh follows only if
    ''' persisting succeeds.
    ''' </summary>
    Private Sub CargarPresupuestoSituacion(sender As Object, e As EventArgs)
        If sender.tag IsNot Nothing AndAlso TypeOf sender.tag Is caracteristica AndAlso Cls.PersistirPresupuestoSituacion(sender.tag, "Indique el detalle de la situación.") Then
            RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.ModificacionObjeto)
            RefrescarPresupuestos()
        End If

    End Sub

    ''' <summary>
    ''' The non-zero row count is converted to True, so an empty grid is not exported.
    ''' </summary>
    Private Sub btnExportarExcel_Click(sender As Object, e As EventArgs) Handles btnExportarExcel.Click
        If dgvPresupuestos.Rows.Count Then
            FuncUtiles.DataGridView2Excel(dgvPresupuestos, "Presupuestos", "Presupuestos")
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so a derived form must both override it and wire it to a control.
    ''' </summary>
    Protected Overridable Sub btnFacturarTramite_Click(sender As Object, e As EventArgs)
        Throw New NotImplementedException("Debe implementarse en el formulario heredado.")
    End Sub


    ''' <summary>
    ''' Resets the toggle button's tooltip when the detail window closes by any means.
    ''' </summary>
    Private Sub frmDialogos_FormClosing(sender As Object, e As FormClosingEventArgs)
        ttp.SetToolTip(btnPresupuestoDialogos, "Ver Detalle del Presupuesto")

    End Sub
    Private Sub btnPresupuestoDialogos_Click(sender As Object, e As EventArgs) Handles btnPresupuestoDialogos.Click

        If Cls.Presupuesto IsNot Nothing AndAlso Cls.Presupuesto.id > 0 Then
            ' Acts as a toggle: a missing or hidden window is created from the budget history, a
            ' visible one is closed.
            If frmDialogos Is Nothing OrElse Not frmDialogos.Visible Then
                frmDialogos = New FrmDialogos(Cls.getHistorialPresupuesto(Cls.Presupuesto), True, False)
                AddHandler frmDialogos.FormClosing, AddressOf frmDialogos_FormClosing
                ' The label exists only to read the themed highlight colour.
                Dim lblIndefinido As New Label
                ClsEstilo.AplicarPropiedad(lblIndefinido, "ForeColor", "colorResaltado")
                frmDialogos.SetearColoresDialogos(Nothing, Nothing, Nothing, lblIndefinido.ForeColor)
                frmDialogos.lblContacto.Text = "Cliente:"
                ' The second caption depends on whether Cls.Vehiculo holds an id above 0.
                If Cls.Vehiculo IsNot Nothing AndAlso Cls.Vehiculo.id > 0 Then
                    frmDialogos.lblIniciadaPor.Text = "Vehículo:"
                Else
                    frmDialogos.lblIniciadaPor.Text = "Equipo:"
                End If
                frmDialogos.gbxComunicacion.Text = "Presupuesto Nro.: " & Cls.Presupuesto.nro_presupuesto
                frmDialogos.Text = "Detalle del Presupuesto"
                frmDialogos.Show()
                ttp.SetToolTip(btnPresupuestoDialogos, "Cerrar Detalle del Presupuesto")
            Else
                frmDialogos.Close()
                ' The reference and tooltip are reset only if the window really closed.
                If Not frmDialogos.Visible Then
                    frmDialogos = Nothing
                    ttp.SetToolTip(btnPresupuestoDialogos, "Ver Detalle del Presupuesto")
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Selecting this tab refreshes the budgets and registers hotkeys; selecting another tab
    ''' removes the key handling.
    ''' </summary>
    Public Sub tbcPestanias_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tbcPresupuestos.SelectedIndexChanged
        If DirectCast(tbpPresupuestos.Parent, TabControl).SelectedTab Is tbpPresupuestos Then
            RefrescarPresupuestos()
            ColocarHotKeys(True)
        Else
            QuitarHotKeys()
        End If
    End Sub

End Class
