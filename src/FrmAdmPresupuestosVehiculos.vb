' Lists vehicle quotes (presupuesto) in a grid and runs actions on the selected ones: reprint,
' mail, modify, duplicate, work order, invoice, situation and warning marks. A search reads the
' filter controls and fills Cls.lst_Presupuesto, or uses a fixed list passed to the constructor,
' then binds it sorted by quote number. Each selection change overwrites Cls.Presupuesto and
' Cls.lst_Presupuesto with the selected rows, and the context menu and the action handlers read
' that state. After each successful action the grid is searched again and RefreshNeeded is raised.
' Two actions are left overridable for derived forms.
Imports modEntities
Imports modFunciones
Imports modVentas
Imports modEstilos
Imports modPermisos

Public Class FrmAdmPresupuestosVehiculos

    Inherits Form

    ''' <summary>
    ''' Shared state for the whole form: it carries the optional client and vehicle filters set by
    ''' the constructors, the search result, and, after each selection change, the selected quote(s)
    ''' that every action works on.
    ''' </summary>
    Protected Cls As New ClsPresupuesto 'clase con todas las funciones
    Protected ClsEst As New ClsEstilo(Nothing)

    ''' <summary>
    ''' Default range set by the parameterless constructor and read by SetFechas; the date pickers
    ''' are what the search actually uses.
    ''' </summary>
    Private desde As Date
    Private hasta As Date

    Protected PresupuestoAMostrar As presupuesto
    ''' <summary>
    ''' A non-empty list here replaces the database search entirely (see btnBuscarPresup_Click); the
    ''' New List default keeps the Count check from failing on Nothing in the other constructors.
    ''' </summary>
    Protected ListaPresupuestosAMostrar As New List(Of presupuesto)

    ''' <summary>
    ''' Raised after a successful modify, duplicate, work order, invoice, finalization or situation
    ''' change, so a host form can refresh its own views; the argument says which kind of change
    ''' happened.
    ''' </summary>
    Public Event RefreshNeeded(motivo As ClsEnumerados.MotivoRefresh)

    ''' <summary>
    ''' Stores the quote to show but sets no date range, so desde and hasta keep Date's default
    ''' value.
    ''' </summary>
    Public Sub New(ByVal PresupuestoAMostrar As presupuesto)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Me.PresupuestoAMostrar = PresupuestoAMostrar
    End Sub

    ''' <summary>
    ''' Starts with today as both ends of the range.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        desde = ClsMain.FechaHoy
        hasta = desde
    End Sub

    ''' <summary>
    ''' Restricts every search to this client through Cls.Cliente; the client column is hidden
    ''' because all rows would repeat it.
    ''' </summary>
    Public Sub New(Cliente As cliente)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Cliente = Cliente
        colCliente.Visible = False
    End Sub

    ''' <summary>
    ''' Restricts every search to this vehicle through Cls.Vehiculo, hiding the vehicle column for
    ''' the same reason.
    ''' </summary>
    Public Sub New(Vehiculo As vehiculo)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Vehiculo = Vehiculo
        colPresVehiculo.Visible = False
    End Sub

    ''' <summary>
    ''' Shows only the given quotes; a Nothing or empty list makes the search fall back to the
    ''' normal filtered query.
    ''' </summary>
    Public Sub New(listaPresupuestos As List(Of presupuesto))

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.ListaPresupuestosAMostrar = listaPresupuestos
    End Sub

    ''' <summary>
    ''' Runs the Load setup directly, for callers that use the tab page through Pestaña without
    ''' showing this form. Calling it and then also loading the form would run the setup twice and
    ''' add the situation menu items twice.
    ''' </summary>
    Public Sub Iniciar()
        FrmAdmPresupuestosVehiculos_Load(Me, Nothing)
    End Sub

    Public ReadOnly Property Pestaña As TabPage
        Get
            Return tbpPresupuestos
        End Get
    End Property

    ''' <summary>
    ''' Both overloads go through the search handler; the second also adds the given quote to the
    ''' result when the filters left it out.
    ''' </summary>
    Public Sub RefrescarPresupuestos()
        Me.btnBuscarPresup_Click(Nothing, Nothing, Nothing)
    End Sub

    Public Sub RefrescarPresupuestos(PresupuestoUbicar As presupuesto)
        Me.btnBuscarPresup_Click(Nothing, Nothing, PresupuestoUbicar)
    End Sub

    ''' <summary>
    ''' A default (empty) start date makes the range run from Cls.FirstDay of the month two months
    ''' back to Cls.LastDay of next month, and the passed end date is then ignored.
    ''' </summary>
    Private Sub SetFechas(ByVal de As Date, ByVal ha As Date)
        Me.desde = de
        Me.hasta = ha
        If Me.desde = Nothing Then
            desde = Cls.FirstDay(ClsMain.FechaHoy.AddMonths(-2))
            hasta = Cls.LastDay(ClsMain.FechaHoy.AddMonths(1))
        End If
        dtpDesdePresup.Value = Me.desde
        dtpHastaPresup.Value = Me.hasta
    End Sub

    ''' <summary>
    ''' Narrows both pickers to the quote's own date and sets the branch combo to 0 before
    ''' searching, so the quote is found or added, then makes it the only selected row.
    ''' </summary>
    Public Sub UbicarPresupuesto(unPresupuesto As presupuesto)

        dtpDesdePresup.Value = unPresupuesto.fechahora
        dtpHastaPresup.Value = unPresupuesto.fechahora
        cbxSucursal.SelectedValue = 0I

        btnBuscarPresup_Click(Nothing, Nothing, unPresupuesto)

        ' Clearing the existing selection and the current cell first keeps exactly one row
        ' selected, which is what SelectionChanged needs to load the lines.
        For Each fila As DataGridViewRow In dgvPresupuestos.SelectedRows
            fila.Selected = False
        Next
        dgvPresupuestos.CurrentCell = Nothing
        For Each fila As DataGridViewRow In dgvPresupuestos.Rows
            If DirectCast(fila.DataBoundItem, presupuesto).id = unPresupuesto.id Then
                fila.Selected = True
                dgvPresupuestos.CurrentCell = fila.Cells(DataGridViewTextBoxColumn3.Index)
                ' Called by hand because setting CurrentCell from code may not update
                ' Cls.Presupuesto and the lines grid the way a user click does.
                dgvPresupuestos_SelectionChanged(Nothing, Nothing)
                Exit For
            End If
        Next
    End Sub

    '----------------------------------Manejo de Presupuestos
    Private Sub FrmAdmPresupuestosVehiculos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' One-time setup: style, hotkeys without key-down handling, menus, filter lists and grid
        ' formats. The search itself happens when the tab becomes visible (see the Shown handler).
        ClsEst.AplicarEstilo(Me, False)
        Text = "Administrar Presupuestos"
        ColocarHotKeys(False)

        btnEnviarPorMailPresup.Image = My.Resources.Resources.lock

        ' The mail option is removed from the menu when no active greeting template belongs to the
        ' quote category, so the per-opening visibility check in cmsPresupuesto_Opening has no
        ' effect afterwards.
        If Not ClsEnumerados.Instancia.lstSalutacionPlantillaActiva.Exists(Function(x) x.Salutacion_categoria.vTipoAdic = "PRESUPUESTO") Then
            cmsPresupuesto.Items.Remove(btnEnviarPorMailPresup)
        End If

        dgvPresupuestos.AutoGenerateColumns = False
        dgvPresLineas.AutoGenerateColumns = False

        ' Both picker values are read, handed together to parametro.GetBusquedaInicialDesdeHasta
        ' under the "Presupuestos" key, and written back, so whatever that call leaves in x and y
        ' becomes the initial search range.
        With dtpDesdePresup
            Dim x = .Value
            With dtpHastaPresup
                Dim y = .Value
                parametro.GetBusquedaInicialDesdeHasta(x, y, "Presupuestos", 1)
                .Value = y
            End With
            .Value = x
        End With
        With cbxSucursal
            .ValueMember = "id"
            .DisplayMember = "nombre"
            .DataSource = ClsEnumerados.Instancia.get_lst_SucursalesSesionTodas(False, True, False)
            ' Preselects the session's branch, so the first search is limited to it unless the
            ' user changes the combo.
            .SelectedValue = ClsVariablesSesion.Instancia.Sucursal.id
        End With
        FuncUtiles.cbxAjustaAncho(cbxSucursal)

        With cbxRubros
            .ValueMember = "id"
            .DisplayMember = "DescripcionModif"
            .DataSource = ClsEnumerados.Instancia.get_TreeRubros(True, Nothing)
        End With

        With btnSituacion
            For Each car As caracteristica In ClsEnumerados.Instancia.get_lst_CaracteristicaPresupuestoSituacion(False)
                Dim i As New ToolStripMenuItem

                ' Each situation characteristic becomes a checkable filter item; its Tag holds the
                ' characteristic that ArmarListaCaracteristicas reads back.
                i.Name = "tsmi" & car.descripcion.Replace(" ", "_")
                i.Text = car.descripcion
                i.Tag = car
                AddHandler i.Click, AddressOf tsmiSituacion_Click
                btnSituacion.DropDownItems.Add(i)
            Next
        End With

        cbxSinOT.Text = "AMBOS"

        ' When "new quote" is the only option in the add dropdown, the dropdown is collapsed: the
        ' button takes its text and its click runs btnPresupNuevo_Click directly.
        If (Me.btnAgregarPresup.DropDownItems.Count = 1 AndAlso Me.btnAgregarPresup.DropDownItems.Item(0) Is Me.btnPresupNuevo) Then
            With Me.btnAgregarPresup
                .Text &= " " & Me.btnPresupNuevo.Text
                AddHandler Me.btnAgregarPresup.Click, AddressOf Me.btnPresupNuevo_Click
                .DropDownItems.Clear()
            End With
        End If

        If cfg_Configuracion.Param_USA_WEBSERVICE_FOTOS = False Then
            btnRegenerarArchivoPDF.Visible = False
        End If

        ' Without decimal quantities the quantity column shows whole numbers (N0), for example 3
        ' instead of 3.00.
        If cfg_Configuracion.Param_PRODUCTO_CANTIDAD_CON_DECIMALES <> "SI" Then
            Const iMASC_CANT_SIN_DEC = "N0"
            dgvPresLineas.Columns(colCantidad.Index).DefaultCellStyle.Format = iMASC_CANT_SIN_DEC
        End If

    End Sub

    ''' <summary>
    ''' Showing the form runs the tab-change logic once, which performs the first search and enables
    ''' hotkeys if the quotes tab is the selected one.
    ''' </summary>
    Private Sub FrmAdmOrdenesTrabajo_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        tbcPestanias_SelectedIndexChanged(tbpPresupuestos.Parent, New EventArgs)
    End Sub

    ''' <summary>
    ''' Only toggles the check; the filter takes effect on the next search.
    ''' </summary>
    Private Sub tsmiSituacion_Click(sender As Object, e As EventArgs)
        Dim i As ToolStripMenuItem = sender
        i.Checked = Not i.Checked
    End Sub

    ''' <summary>
    ''' Builds a combined icon strip and a tooltip for each quote row after binding, since both come
    ''' from characteristic lists rather than bound properties.
    ''' </summary>
    Private Sub dgvPresupuestos_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvPresupuestos.DataBindingComplete
        For Each fila As DataGridViewRow In dgvPresupuestos.Rows
            Dim unPresup = DirectCast(fila.DataBoundItem, presupuesto)
            Dim listaImagenes As New List(Of Image)
            fila.Cells(colmagenesPresupuesto.Index).ToolTipText = ""
            ' A fin equal to 1900-01-01 marks a characteristic that is still open; these are
            ' listed oldest first with start time, description and any start observation.
            For Each carac In (From x In unPresup.lst_PresupuestoCaracteristica Where x.fin = "1900-01-01 00:00:00" Order By x.inicio).ToList
                If carac.Caracteristica.vImagen(True, False) IsNot Nothing Then listaImagenes.Add(carac.Caracteristica.vImagen(True, False))
                fila.Cells(colmagenesPresupuesto.Index).ToolTipText &= carac.inicio.ToString("g") & " " & carac.Caracteristica.descripcion & IIf(carac.observacion_inicio.Trim.Length = 0, "", ": " & carac.observacion_inicio.Trim) & vbNewLine
            Next

            If unPresup.lst_PresupuestoCaracteristica.Exists(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.SITUACION") Then
                ' Situation, invoiced and mail-sent characteristics add one icon per distinct
                ' caracteristica_id, whether open or finished, so a mark repeated three times
                ' still shows a single icon.
                For Each carac In (From x In unPresup.lst_PresupuestoCaracteristica Where x.Caracteristica.tipo = "PRESUPUESTO.SITUACION" Group By x.caracteristica_id Into Group Select Group.First.Caracteristica)
                    If carac.vImagen(True, False) IsNot Nothing Then listaImagenes.Add(carac.vImagen(True, False))
                Next
            End If

            If unPresup.lst_PresupuestoCaracteristica.Exists(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.FACTURADO") Then
                For Each carac In (From x In unPresup.lst_PresupuestoCaracteristica Where x.Caracteristica.tipo = "PRESUPUESTO.FACTURADO" Group By x.caracteristica_id Into Group Select Group.First.Caracteristica)
                    If carac.vImagen(True, False) IsNot Nothing Then listaImagenes.Add(carac.vImagen(True, False))
                Next
                Dim sObs As String = ""
                ' Every invoiced entry adds its own tooltip line, newest fin first, even though
                ' only one icon was added for it.
                For Each x In (From c In unPresup.lst_PresupuestoCaracteristica Where c.Caracteristica.tipo = "PRESUPUESTO.FACTURADO" Order By c.fin Descending Select c)
                    sObs = "Presupuesto Facturado" & IIf(x.observacion_inicio.Trim.Length = 0, "", " - " & x.observacion_inicio.Trim)
                    fila.Cells(colmagenesPresupuesto.Index).ToolTipText &= sObs & vbNewLine
                Next
            End If

            If unPresup.lst_PresupuestoCaracteristica.Exists(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.MAIL_ENVIADO") Then
                For Each carac In (From x In unPresup.lst_PresupuestoCaracteristica Where x.Caracteristica.tipo = "PRESUPUESTO.MAIL_ENVIADO" Group By x.caracteristica_id Into Group Select Group.First.Caracteristica)
                    If carac.vImagen(True, False) IsNot Nothing Then listaImagenes.Add(carac.vImagen(True, False))
                Next
                Dim sObs As String = ""
                For Each carac In (From c In unPresup.lst_PresupuestoCaracteristica Where c.Caracteristica.tipo = "PRESUPUESTO.MAIL_ENVIADO" Order By c.fin Descending Select c)
                    sObs = "Mail Enviado -> Usuario: " & carac.UsuarioInicio.usuario & " - Fecha: " & carac.fin & " - Obs: " & carac.observacion_inicio
                    fila.Cells(colmagenesPresupuesto.Index).ToolTipText &= sObs & vbNewLine
                Next
            End If

            ' Exactly one status icon is added, chosen in this order: fully pending, partly
            ' assigned, assigned to a work order, expired. A quote that is both pending and
            ' expired therefore shows the pending icon.
            If DirectCast(fila.DataBoundItem, presupuesto).vPendienteTotal Then
                listaImagenes.Add(My.Resources.Resources.presupuesto_nuevo)
                fila.Cells(colmagenesPresupuesto.Index).ToolTipText &= "Pendiente" & vbNewLine
            ElseIf DirectCast(fila.DataBoundItem, presupuesto).vAsignadoParcial Then
                listaImagenes.Add(My.Resources.Resources.presupuesto_parcial)
                fila.Cells(colmagenesPresupuesto.Index).ToolTipText &= "Pendiente" & vbNewLine
            ElseIf DirectCast(fila.DataBoundItem, presupuesto).vAsignado Then
                listaImagenes.Add(My.Resources.Resources.presupuesto_total)
                fila.Cells(colmagenesPresupuesto.Index).ToolTipText &= "Cargado en una Orden de Trabajo" & vbNewLine
            ElseIf DirectCast(fila.DataBoundItem, presupuesto).vVencido Then
                If presupuesto.vCaracteristicaVencimiento.vImagen(True, False) IsNot Nothing Then listaImagenes.Add(presupuesto.vCaracteristicaVencimiento.vImagen(True, False))
                fila.Cells(colmagenesPresupuesto.Index).ToolTipText &= "Presupuesto vencido" & vbNewLine
            End If

            ' FuncUtiles.UnirImagenes merges the collected icons into one cell image; a row with
            ' none gets the empty placeholder, so the cell never keeps an old image.
            If listaImagenes.Count > 0 Then
                fila.Cells(colmagenesPresupuesto.Index).Value = FuncUtiles.UnirImagenes(listaImagenes, 1)
            Else
                fila.Cells(colmagenesPresupuesto.Index).Value = My.Resources.Resources.vacio
            End If
            unPresup = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Same idea for the line grid, with one status icon per line.
    ''' </summary>
    Private Sub dgvPresLineas_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvPresLineas.DataBindingComplete
        For Each fila As DataGridViewRow In dgvPresLineas.Rows
            Dim listaImagenes As New List(Of Image)
            fila.Cells(colLinPendiente.Index).ToolTipText = ""
            ' A pending line of an expired quote shows the expiry characteristic's icon; a pending
            ' line otherwise shows "new", and a line that is not pending shows the partial icon.
            If DirectCast(fila.DataBoundItem, presupuesto_linea).vPendiente Then
                If DirectCast(fila.DataBoundItem, presupuesto_linea).Presupuesto.vVencido Then
                    If presupuesto.vCaracteristicaVencimiento.vImagen(True, False) IsNot Nothing Then listaImagenes.Add(presupuesto.vCaracteristicaVencimiento.vImagen(True, False))
                    fila.Cells(colLinPendiente.Index).ToolTipText += "Presupuesto vencido"
                Else
                    listaImagenes.Add(My.Resources.Resources.presupuesto_nuevo)
                    fila.Cells(colLinPendiente.Index).ToolTipText = "Pendiente"
                End If
            Else
                listaImagenes.Add(My.Resources.Resources.presupuesto_parcial)
                fila.Cells(colLinPendiente.Index).ToolTipText = "Cargado en una Orden de Trabajo"
            End If
            ' The list can be empty only when the expiry characteristic has no image, in which
            ' case the placeholder is used.
            If listaImagenes.Count > 0 Then
                fila.Cells(colLinPendiente.Index).Value = FuncUtiles.UnirImagenes(listaImagenes, 1)
            Else
                fila.Cells(colLinPendiente.Index).Value = My.Resources.Resources.vacio
            End If
        Next
    End Sub

    ''' <summary>
    ''' The optional third parameter lets other methods pass a quote that must appear in the result;
    ''' a button click leaves it as Nothing.
    ''' </summary>
    Private Sub btnBuscarPresup_Click(sender As Object, e As EventArgs, Optional PresupuestoUbicar As presupuesto = Nothing) Handles btnBuscar.Click
        Cursor = Cursors.WaitCursor
        ' A fixed list from the constructor skips every filter control, including dates, branch,
        ' categories and situations.
        If Me.ListaPresupuestosAMostrar IsNot Nothing AndAlso Me.ListaPresupuestosAMostrar.Count > 0 Then
            Cls.lst_Presupuesto = Me.ListaPresupuestosAMostrar

        Else
            ' Filters passed: picker dates, constructor client or vehicle, the work-order combo as
            ' True, False or Nothing, the branch, the selected category with its children, and the
            ' checked situations.
            Cls.CargarPresupuestos(dtpDesdePresup.Value, dtpHastaPresup.Value, Cls.Cliente, Cls.Vehiculo, RetornarEstadoCheckOT, cbxSucursal.SelectedValue, ArmarListaRubros, ArmarListaCaracteristicas, Nothing, Nothing, Nothing)
        End If
        If PresupuestoUbicar IsNot Nothing AndAlso PresupuestoUbicar.id > 0 Then
            ' A quote to locate is added to the search result when it is missing from it, so the
            ' grid shows that result plus the quote. The id > 0 check skips quotes that have never
            ' been saved.
            If Not Cls.lst_Presupuesto.Exists(Function(x) x.id = PresupuestoUbicar.id) Then
                ' The list is copied before Add so that the added quote does not end up in the
                ' list object Cls.lst_Presupuesto pointed to, which may be
                ' ListaPresupuestosAMostrar.
                Cls.lst_Presupuesto = New List(Of presupuesto)(Cls.lst_Presupuesto)
                Cls.lst_Presupuesto.Add(PresupuestoUbicar)
            End If
        End If

        ' Rows are bound sorted by quote number, wrapped in SortList so the grid can be re-sorted
        ' by column.
        dgvPresupuestos.DataSource = New SortList(Of presupuesto)((From x In Cls.lst_Presupuesto Order By x.nro_presupuesto).ToList)

        Cursor = Cursors.Default
        ' Cls.lst_Presupuesto still holds the whole search result here; this call replaces it with
        ' the selected rows and reloads the lines grid.
        dgvPresupuestos_SelectionChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Only checked items whose characteristic id is above 0 count; with none checked the list is
    ''' empty.
    ''' </summary>
    Private Function ArmarListaCaracteristicas() As List(Of caracteristica)
        Return (From item As ToolStripMenuItem In btnSituacion.DropDownItems
                Where item.Checked And DirectCast(item.Tag, caracteristica).id > 0
                Select DirectCast(item.Tag, caracteristica)).ToList
    End Function

    ''' <summary>
    ''' "SI" gives True and "NO" gives False; "AMBOS" and any other text fall through and return
    ''' Nothing, so no value is passed for that filter.
    ''' </summary>
    Private Function RetornarEstadoCheckOT() As Boolean?
        Select Case cbxSinOT.Text.Trim
            Case "SI"
                Return True
            Case "AMBOS"
            Case "NO"
                Return False
        End Select
    End Function

    ''' <summary>
    ''' A category with id above 0 yields itself followed by its v_lst_Hijos; id 0 or less yields an
    ''' empty list. The combo must have a selected item.
    ''' </summary>
    Private Function ArmarListaRubros() As List(Of rubro)
        Dim rubroSelected = DirectCast(cbxRubros.SelectedItem, rubro)
        Dim lista As New List(Of rubro)
        If rubroSelected.id > 0 Then
            lista.Add(rubroSelected)
            lista.AddRange(rubroSelected.v_lst_Hijos)
        End If
        Return lista
    End Function

    ''' <summary>
    ''' Enter in either date picker runs the search without reaching for the button.
    ''' </summary>
    Private Sub dtpPresup_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpHastaPresup.KeyPress, dtpDesdePresup.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then btnBuscarPresup_Click(Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Rebuilds Cls.lst_Presupuesto from the selection, so after any search it no longer holds the
    ''' search result but only the selected quotes.
    ''' </summary>
    Private Sub dgvPresupuestos_SelectionChanged(sender As Object, e As EventArgs) Handles dgvPresupuestos.SelectionChanged
        Cls.lst_Presupuesto = New List(Of presupuesto)
        ' With one row, that quote becomes Cls.Presupuesto and its lines are shown ordered by
        ' vOrdenAdic.
        If dgvPresupuestos.SelectedRows.Count = 1 AndAlso dgvPresupuestos.CurrentRow IsNot Nothing Then
            Dim unPresupuesto As presupuesto = TryCast(dgvPresupuestos.CurrentRow.DataBoundItem, presupuesto)
            Cls.Presupuesto = unPresupuesto
            Cls.lst_Presupuesto.Add(unPresupuesto)
            dgvPresLineas.DataSource = unPresupuesto.lstPresupuestoLinea.OrderBy(Function(x) x.vOrdenAdic).ToList
        ElseIf dgvPresupuestos.SelectedRows.Count > 1 Then
            Cls.Presupuesto = Nothing
            For Each row As DataGridViewRow In dgvPresupuestos.SelectedRows
                Dim x As presupuesto = TryCast(row.DataBoundItem, presupuesto)
                If x IsNot Nothing Then Cls.lst_Presupuesto.Add(x)
            Next

            dgvPresLineas.DataSource = Nothing
        Else
            Cls.Presupuesto = Nothing
            dgvPresLineas.DataSource = Nothing
        End If
    End Sub

    Protected Overridable Sub btnPresupNuevo_Click(sender As Object, e As EventArgs) Handles btnPresupNuevo.Click
        Throw New NotImplementedException("Debe implementarse en el formulario heredado.")
    End Sub

    ''' <summary>
    ''' Enables menu options from the selection state built in SelectionChanged; the menu does not
    ''' open when there is no current row.
    ''' </summary>
    Private Sub cmsPresupuesto_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsPresupuesto.Opening
        Dim strMensajeToolTipModif As String = ""
        If dgvPresupuestos.CurrentRow Is Nothing Then
            e.Cancel = True
        Else
            ' With several rows, only billing the procedure (trámite) can stay enabled, and all
            ' per-quote actions are disabled.
            If dgvPresupuestos.SelectedRows.Count > 1 Then

                ' Every selected quote must have a procedure line (id above 0) whose procedure
                ' client equals the quote's entidad_id; only then are confirmation, not-billed and
                ' not-annulled checked for all of them.
                If Cls.lst_Presupuesto.All(Function(p) p.Tramite_linea.id > 0 AndAlso p.entidad_id = p.Tramite_linea.Tramite.cliente_id) Then
                    btnFacturarTramite.Enabled = Cls.lst_Presupuesto.All(Function(p) p.v_TramiteClienteConfirmado AndAlso p.v_NoFacturado AndAlso Not p.v_TramiteAnulado)
                Else
                    btnFacturarTramite.Enabled = False
                End If

                btnEnviarPorMailPresup.Visible = False
                btnReimprimirPresupuesto.Enabled = False
                btnModificar.Enabled = False
                btnDuplicar.Enabled = False
                btnOrdenTrabajo.Enabled = False
                btnCargarFactura.Enabled = False
                btnCargarFacturaPrueba.Enabled = False
                btnVueltaAuto.Enabled = False
                btnPrespuestoAdvertencia.Enabled = False
                btnPresupuestoSituacion.Enabled = False
                btnRegenerarArchivoPDF.Enabled = False
            Else
                ' The template is looked up on every opening, so mail appears only while a
                ' PRESUPUESTO template with id above 0 exists.
                Dim s = salutacion.getPlantilla("PRESUPUESTO")
                If s IsNot Nothing AndAlso s.id > 0 Then
                    btnEnviarPorMailPresup.Visible = True
                Else
                    btnEnviarPorMailPresup.Visible = False
                End If

                btnReimprimirPresupuesto.Enabled = True
                btnDuplicar.Enabled = True
                btnVueltaAuto.Enabled = True
                btnPrespuestoAdvertencia.Enabled = True
                btnPresupuestoSituacion.Enabled = True
                btnRegenerarArchivoPDF.Enabled = True

                ' Work order, invoice and modify require a pending quote; the two invoice options
                ' also require it not to be billed. The tooltip explains the disabled modify.
                btnOrdenTrabajo.Enabled = Cls.Presupuesto.vPendiente
                btnCargarFactura.Enabled = Cls.Presupuesto.vPendiente And Cls.Presupuesto.v_NoFacturado
                btnCargarFacturaPrueba.Enabled = Cls.Presupuesto.vPendiente And Cls.Presupuesto.v_NoFacturado
                btnModificar.Enabled = Cls.Presupuesto.vPendiente
                If Not btnModificar.Enabled Then strMensajeToolTipModif = "No Se Puede Modificar Porque el Presupuesto Tiene una OT (Anulada) que se Generó a Partir del mismo." & vbNewLine & _
                                                 "Puede Generar un Duplicado Si Desea Dar Continuidad a un Presupuesto Similar"
                ' A quote tied to its client's procedure line overrides the rules above. For
                ' example, a pending, unbilled quote on a confirmed procedure gets work order and
                ' invoice disabled, billing the procedure enabled, and modify disabled with the
                ' procedure message.
                If Cls.Presupuesto.Tramite_linea.id > 0 AndAlso Cls.Presupuesto.entidad_id = Cls.Presupuesto.Tramite_linea.Tramite.cliente_id Then
                    btnFacturarTramite.Enabled = Cls.Presupuesto.v_TramiteClienteConfirmado And Cls.Presupuesto.v_NoFacturado And Not Cls.Presupuesto.v_TramiteAnulado
                    btnOrdenTrabajo.Enabled = False
                    btnCargarFactura.Enabled = False
                    btnCargarFacturaPrueba.Enabled = False
                    btnModificar.Enabled = Not Cls.Presupuesto.v_TramiteClienteConfirmado
                    If Not btnModificar.Enabled Then strMensajeToolTipModif = "No se Puede Modificar Porque el Presupuesto Esta Relacionado a un Trámite Confirmado."
                Else
                    btnFacturarTramite.Enabled = False
                End If
                btnModificar.ToolTipText = strMensajeToolTipModif
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves reprint and mail: mail sends with the third argument False, reprint
    ''' prints with it True, both with VAT included and in pesos.
    ''' </summary>
    Private Sub btnReimprimirPresupuesto_Click(sender As Object, e As EventArgs) Handles btnReimprimirPresupuesto.Click, btnEnviarPorMailPresup.Click
        Dim bEnviarPorMail As Boolean = (sender Is btnEnviarPorMailPresup)
        Cls.ImprimirPresupuesto(bEnviarPorMail, True, Not bEnviarPorMail, "IVA INCLUIDO", "PESOS")
    End Sub

    ''' <summary>
    ''' Asks for a report type; an empty or blank answer cancels, otherwise the file is regenerated
    ''' for that type without mailing.
    ''' </summary>
    Private Sub RegenerarArchivoPDFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles btnRegenerarArchivoPDF.Click
        Dim s = modServicios.ClsPresupuesto.IngresarTipoReporte(Nothing, "")
        If Not String.IsNullOrWhiteSpace(s) Then
            Cls.ImprimirPresupuesto(False, False, True, s, "PESOS")
        End If
    End Sub

    ''' <summary>
    ''' Modifying needs the "MODIFICAR PRESUPUESTO" permission; only when the edit dialog returns OK
    ''' is the grid searched again and RefreshNeeded raised.
    ''' </summary>
    Private Sub btnPresupModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        If ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "MODIFICAR PRESUPUESTO", True, "", "Creado dinamicamente, agregar descripcion") Then
            ' The dialog gets Cls.Presupuesto.Clone and runs modally with no MDI parent, so this
            ' form waits for it to close.
            With ClsPermisos.loadForm(New FrmFacturaExistencia(Cls.Presupuesto.Clone, False, adicional.PuedeVerPrecios, False), False)
                .MdiParent = Nothing
                If .ShowDialog = DialogResult.OK Then
                    Me.btnBuscarPresup_Click(Nothing, Nothing, Nothing)
                    RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.PresupuestoCreado)
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same edit form with True as the second argument; unlike modify, no permission check is made
    ''' here.
    ''' </summary>
    Private Sub btnPresupDuplicar_Click(sender As Object, e As EventArgs) Handles btnDuplicar.Click
        With ClsPermisos.loadForm(New FrmFacturaExistencia(Cls.Presupuesto.Clone, True, adicional.PuedeVerPrecios, cfg_Configuracion.Param_USA_VEHICULO), False)
            .MdiParent = Nothing
            If .ShowDialog = DialogResult.OK Then
                Me.btnBuscarPresup_Click(Nothing, Nothing, Nothing)
                RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.PresupuestoDuplicado)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens the work order form on the selected quote; OK re-searches and raises
    ''' PresupuestoCreado.
    ''' </summary>
    Private Sub btnOrdenTrabajo_Click(sender As Object, e As EventArgs) Handles btnOrdenTrabajo.Click
        If ClsPermisos.loadForm(New FrmOrdenVehiculo(Cls.Presupuesto.Clone), True).ShowDialog = DialogResult.OK Then
            Me.btnBuscarPresup_Click(Nothing, Nothing, Nothing)
            RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.PresupuestoCreado)
        End If
    End Sub

    ''' <summary>
    ''' Both invoice options share this handler; esOficial is True only for btnCargarFactura, and
    ''' the test option passes False.
    ''' </summary>
    Private Sub btnCargarFactura_Click(sender As Object, e As EventArgs) Handles btnCargarFactura.Click, btnCargarFacturaPrueba.Click
        Dim esOficial = sender.Equals(Me.btnCargarFactura)
        With ClsPermisos.loadMForm(New FrmFacturaExistencia(Cls.Presupuesto.Clone, esOficial, "FACTURA", Nothing))
            .MdiParent = Nothing
            If .ShowDialog = DialogResult.OK Then
                Me.btnBuscarPresup_Click(Nothing, Nothing, Nothing)
                RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.PresupuestoCreado)
            End If
        End With
    End Sub

    ''' <summary>
    ''' A vehiculo_estado_id of 0 means no vehicle-return record is loaded; otherwise that record
    ''' opens without blocking this form.
    ''' </summary>
    Private Sub btnVueltaAuto_Click(sender As Object, e As EventArgs) Handles btnVueltaAuto.Click
        If Cls.Presupuesto.VehiculoEstadoPresupuesto.vehiculo_estado_id = 0 Then
            MessageBox.Show("El presupuesto no tiene cargada la Vuelta al Auto.")
        Else
            With ClsPermisos.loadForm(New FrmVehiculoEstado(Cls.Presupuesto.VehiculoEstadoPresupuesto.Vehiculo_estado), False)
                .MdiParent = Nothing
                .Show()
            End With
        End If
    End Sub

    '----------------------------------------- HOT KEYS
    Private Sub ColocarHotKeys(ByVal agregarTodo As Boolean)
        ' True also switches on key-down handling for the host form, which Load skips; both calls
        ' register the new-quote and work-order shortcuts.
        If agregarTodo Then ClsEst.ManejarKeyDown(tbpPresupuestos.FindForm, True)
        ClsEst.AddHotKey(tbpPresupuestos.FindForm, btnPresupNuevo, "NUEVO", "Nuevo Presupuesto")
        ClsEst.AddHotKey(tbpPresupuestos.FindForm, btnOrdenTrabajo, "ACCION 1", "Cargar Orden de Trabajo")
    End Sub

    ''' <summary>
    ''' Only turns key handling off through ManejarKeyDown; hotkeys are restored when the tab is
    ''' selected again.
    ''' </summary>
    Private Sub QuitarHotKeys()
        ClsEst.ManejarKeyDown(tbpPresupuestos.FindForm, False)
    End Sub

    '-------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub dgvPresupuestos_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvPresupuestos.DataError

    End Sub

    Private Sub btnPrespuestoAdvertencia_DropDownOpening(sender As Object, e As EventArgs) Handles btnPrespuestoAdvertencia.DropDownOpening
        ' The For bound is read once, so this removes item 1 Count-1 times and keeps only the
        ' first, fixed item before the list is rebuilt.
        For i As Integer = 1 To btnPrespuestoAdvertencia.DropDownItems.Count - 1
            btnPrespuestoAdvertencia.DropDownItems.RemoveAt(1)
        Next
        ' Lists the open "GENERADO MECANICO" characteristics of the selected quote, each as an
        ' item to finalize, with its start time and observation in the tooltip.
        For Each car As presupuesto_caracteristica In Cls.Presupuesto.lst_PresupuestoCaracteristica.FindAll(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.GENERADO MECANICO" And x.fin = "1900-01-01 00:00:00")
            Dim i As New ToolStripMenuItem

            i.Name = "btnPresAdvFinalizar" & car.Caracteristica.descripcion.Replace(" ", "_")
            i.Tag = car
            i.Text = "Finalizar: " & car.Caracteristica.descripcion
            i.ToolTipText = car.inicio & ": " & car.observacion_inicio.Trim
            AddHandler i.Click, AddressOf BtnPresAdvFinalizar
            btnPrespuestoAdvertencia.DropDownItems.Add(i)
        Next
    End Sub

    Private Sub BtnPresAdvFinalizar(sender As Object, e As EventArgs)

        ' The item's Tag must hold a quote characteristic; only a successful finalization raises
        ' the event and searches again.
        If Not sender.tag Is Nothing AndAlso TypeOf sender.tag Is presupuesto_caracteristica AndAlso Cls.FinalizarCaracteristicaPresupuesto(sender.tag, "Indique el motivo de la finalización", True) Then
            RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.PresupuestoCreado)
            RefrescarPresupuestos()
        End If

    End Sub

    Private Sub btnPresupuestoSituacion_DropDownOpening(sender As Object, e As EventArgs) Handles btnPresupuestoSituacion.DropDownOpening
        ' Removes item 0 once for each starting item, so the menu is emptied and then refilled
        ' from the current situation characteristics on each opening.
        For i As Integer = 1 To btnPresupuestoSituacion.DropDownItems.Count
            btnPresupuestoSituacion.DropDownItems.RemoveAt(0)
        Next
        For Each car As caracteristica In ClsEnumerados.Instancia.get_lst_CaracteristicaPresupuestoSituacion(False)
            Dim i As New ToolStripMenuItem

            i.Name = "CargarPresupuestoSituacion" & car.descripcion.Replace(" ", "_")
            i.Tag = car
            i.Text = "Registrar: " & car.descripcion
            AddHandler i.Click, AddressOf CargarPresupuestoSituacion
            btnPresupuestoSituacion.DropDownItems.Add(i)
        Next
    End Sub

    Private Sub CargarPresupuestoSituacion(sender As Object, e As EventArgs)

        ' Records the chosen situation on the current quote, asking for a detail text; success
        ' raises the event and searches again.
        If Not sender.tag Is Nothing AndAlso TypeOf sender.tag Is caracteristica AndAlso Cls.PersistirPresupuestoSituacion(sender.tag, "Indique el detalle de la situación") Then
            RaiseEvent RefreshNeeded(ClsEnumerados.MotivoRefresh.PresupuestoCreado)
            RefrescarPresupuestos()
        End If

    End Sub

    ''' <summary>
    ''' An empty grid produces no export.
    ''' </summary>
    Private Sub btnExportarExcel_Click(sender As Object, e As EventArgs) Handles btnExportarExcel.Click
        If dgvPresupuestos.Rows.Count = 0 Then
        Else
            FuncUtiles.DataGridView2Excel(dgvPresupuestos, "Presupuestos", "Presupuestos", "")
        End If

    End Sub

    ''' <summary>
    ''' Has no Handles clause here, so it runs only where a derived form wires or calls it; the base
    ''' version throws.
    ''' </summary>
    Protected Overridable Sub btnFacturarTramite_Click(sender As Object, e As EventArgs)
        Throw New NotImplementedException("Debe implementarse en el formulario heredado.")
    End Sub

    Public Sub tbcPestanias_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles tbcPresupuestos.SelectedIndexChanged
        ' The page's parent must be a TabControl; selecting the quotes tab searches and enables
        ' hotkeys, and leaving it disables key handling.
        If DirectCast(tbpPresupuestos.Parent, TabControl).SelectedTab Is tbpPresupuestos Then
            RefrescarPresupuestos()
            ColocarHotKeys(True)
        Else
            QuitarHotKeys()
        End If
    End Sub

End Class
