' Lists trámites for a date range, sucursal, estado and option filter, shows the lines of the
' selected trámite, and offers menu actions to create, modify, annul and cancel trámites, attach
' or confirm presupuestos, generate work orders and print labels. Data flows from btnBuscar_Click,
' which fills Cls.lstTramite through CargarTramitesCliente and narrows it with FiltrarOpciones, to
' the grid. Grid selection sets Cls.Tramite, which feeds the lines grid and Cls.TramiteLinea, and
' both context menus read that state. Most actions finish with RefrescarTramites, which reruns the
' search and reselects the previous trámite by id. The RefreshNeeded event tells the host about
' inserts and updates.
Imports modEntities
Imports modEntities.ClsEnumerados
Imports modEntities.ClsMain
Imports System.ComponentModel
Imports modPermisos
Imports modVentas
Imports modFunciones
Imports modEntities.adicional
Imports modEstilos
Imports modWebServices.modWebServices
Imports modFunciones.generadorHTML
Imports modImagenes
Imports modWebServices
Imports modEntities.ClsFiltroSetencia.ClsFiltro
Imports modEntities.ClsFiltroSetencia
Imports System.Math
Imports modComunicacion.EmailsParaEnvio

Public Class FrmAdmTramites
    ''' <summary>
    ''' Cls is the working state for every handler: the loaded list, the selected trámite and line,
    ''' the client filter and the transaction used by confirm and cancel. Handlers act on whatever
    ''' the last selection stored there.
    ''' </summary>
    Protected Cls As New ClsTramite
    Protected ClsEst As New ClsEstilo
    Public Event RefreshNeeded(ByVal motivo As MotivoRefresh)
    Public Event UbicarPrespuesto(ByVal Pres As presupuesto)
    ''' <summary>
    ''' Created in Load only when a characteristic of type TRAMITE exists, so every use first checks
    ''' it for Nothing.
    ''' </summary>
    Private frmImgAdm As FrmImagenesTramiteAdm
    Dim colFore As Color
    ''' <summary>
    ''' Captured from the grid defaults during Load; CellFormatting uses it as the back color for an
    ''' unknown estado.
    ''' </summary>
    Dim colBack As Color
    Dim colSelFore As Color
    Dim colSelBack As Color
    ''' <summary>
    ''' Holds the designer color of the no-facturados panel, read in Load before Load repaints that
    ''' panel Silver. PintarEstados restores this value, not Silver, when a state is turned off.
    ''' </summary>
    Dim pnlBack As Color
    ''' <summary>
    ''' Passed to CargarTramitesCliente on every search. When True, it also stops btnTramiteNuevo
    ''' from opening the new-trámite dialog.
    ''' </summary>
    Dim esClienteBeneficiario As Boolean = False
    ''' <summary>
    ''' Compared with each characteristic tipo after Trim and ToUpper, so a stored value such as '
    ''' tramite ' also matches.
    ''' </summary>
    Dim tipoCarTramite As String = "TRAMITE"
    ''' <summary>
    ''' Is False while btnBuscar_Click rebinds the grid, so the selection events raised during
    ''' binding do not push each intermediate trámite to the image tab. It is set True again before
    ''' the final selection call.
    ''' </summary>
    Dim buscaFotos As Boolean


    Public Sub New()


        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shows or hides the trámite toolbar and both new-trámite buttons together; with False the
    ''' form can only browse.
    ''' </summary>
    Public Sub New(ByVal tramite As Boolean)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        tsTramite.Visible = tramite
        btnAgregar.Visible = tramite
        btnTramiteNuevo.Visible = tramite
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

    ''' <summary>
    ''' Fixes the client filter for all searches and hides the client column. The desde and hasta
    ''' fields are filled from get_FirstDay and get_LastDay of Date.MinValue.
    ''' </summary>
    Public Sub New(ByVal Cliente As cliente, ByVal beneficiario As Boolean)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Cls.Cliente = Cliente
        colCliente.Visible = False
        Me.esClienteBeneficiario = beneficiario
        desde = Cls.get_FirstDay(Date.MinValue)
        hasta = Cls.get_LastDay(Date.MinValue)
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub
    ''' <summary>
    ''' Runs the Load handler directly, so the setup happens even when the form itself is never
    ''' shown.
    ''' </summary>
    Public Sub Iniciar()
        FrmAdmTramites_Load(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Exposes the tab page so another form can host it. tbcPestanias_SelectedIndexChanged casts
    ''' its Parent to TabControl, so a host must place it in one.
    ''' </summary>
    Public ReadOnly Property Pestaña() As TabPage
        Get
            Return tbpTramites
        End Get
    End Property

    Public Overloads Sub RefrescarTramites()
        btnBuscar_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Reloads with only TramiteBuscado when its id is positive; otherwise it behaves like the
    ''' overload without parameters.
    ''' </summary>
    Public Overloads Sub RefrescarTramites(ByVal TramiteBuscado As tramite)
        btnBuscar_Click(Nothing, Nothing, TramiteBuscado)
    End Sub
    Dim desde As Date
    Dim hasta As Date
    ''' <summary>
    ''' When desde is Date.MinValue, the range becomes get_FirstDay of one month before FechaHoy
    ''' through get_LastDay of tomorrow. The parameters shadow the desde and hasta fields, so only
    ''' the pickers change.
    ''' </summary>
    Private Sub setFechas(desde As Date, hasta As Date)
        If desde = Date.MinValue Then
            desde = Cls.get_FirstDay(FechaHoy.AddMonths(-1))
            hasta = Cls.get_LastDay(FechaHoy.AddDays(1))
        End If
        dtpDesde.Value = desde
        dtpHasta.Value = hasta

    End Sub
    ''' <summary>
    ''' Narrows the pickers to the trámite's own date, selects sucursal value 0, reloads with that
    ''' single trámite and selects its row. Rows are matched by id, and the loop stops at the first
    ''' match.
    ''' </summary>
    Public Sub UbicarTramite(ByVal unTramite As tramite)
        dtpDesde.Value = unTramite.fechahora
        dtpHasta.Value = unTramite.fechahora
        cbxSucursal.SelectedValue = 0
        RefrescarTramites(unTramite)
        ' Clears the previous selection first, so that only the matching row ends up selected.
        For Each r As DataGridViewRow In dgvTramites.SelectedRows
            r.Selected = False
        Next
        For Each r As DataGridViewRow In dgvTramites.Rows
            If DirectCast(r.DataBoundItem, tramite).id = unTramite.id Then
                r.Selected = True
                Exit Sub
            End If

        Next
    End Sub

    ' Define los fonts como variables estáticas para reutilizar.
    Private Shared fontRegular As Font = Nothing
    ''' <summary>
    ''' Both fonts are Shared, so every instance reuses the fonts built from the first instance's
    ''' grid font. A later instance with a different grid font still gets these.
    ''' </summary>
    Private Shared fontStrikeout As Font = Nothing

    ''' <summary>
    ''' Both fonts are created together from the grid's default family and size, so checking
    ''' fontRegular alone is enough.
    ''' </summary>
    Private Sub InitializeFonts()
        ' Inicializa los fonts una vez si aún no están configurados.
        If fontRegular Is Nothing Then
            ' Usa la fuente original del control para crear fontRegular y fontStrikeout.
            Dim baseFont As Font = dgvTramites.DefaultCellStyle.Font
            fontRegular = New Font(baseFont.FontFamily, baseFont.Size, FontStyle.Regular)
            fontStrikeout = New Font(baseFont.FontFamily, baseFont.Size, FontStyle.Strikeout)
        End If
    End Sub

    ''' <summary>
    ''' Styles are applied before the grid and panel colors are captured, so the captured values
    ''' reflect whatever AplicarEstilo set. The legend colors are painted last, after pnlBack has
    ''' saved the earlier value.
    ''' </summary>
    Private Sub FrmAdmTramites_Load(sender As Object, e As EventArgs) Handles Me.Load
        ClsEst.AplicarEstilo(Me)
        Me.Text = "Gestión de Trámites"
        ColocarHotKeys()

        colFore = dgvTramites.DefaultCellStyle.ForeColor
        colBack = dgvTramites.DefaultCellStyle.BackColor
        colSelFore = dgvTramites.DefaultCellStyle.SelectionForeColor
        colSelBack = dgvTramites.DefaultCellStyle.SelectionBackColor
        pnlBack = pnlNoFacturados.BackColor

        btnModificarTramite.Image = My.Resources.lock

        With dtpDesde
            ' Supplies the initial search range stored under the key Tramites, working on both
            ' picker values.
            parametro.GetBusquedaInicialDesdeHasta(.Value, dtpHasta.Value, "Tramites")
        End With

        With cbxSucursal
            .ValueMember = "id"
            .DisplayMember = "nombre"
            .DataSource = ClsEnumerados.Instancia.get_lst_SucursalesSesionTodas
            ' Defaults to the session sucursal; every search passes SelectedValue as the sucursal
            ' filter.
            .SelectedValue = ClsVariablesSesion.Instancia.Sucursal.id
            FuncUtiles.cbxAjustaAncho(cbxSucursal)
        End With

        cbxOpcionesFiltros.SelectedIndex = 0

        ' When the drop-down holds only btnTramiteNuevo, the split button becomes a direct button.
        ' Its text takes in the item's text, a click runs btnTramiteNuevo_Click and the item list
        ' is emptied. Example: the texts 'Agregar' and 'Nuevo' give 'Agregar Nuevo'.
        If btnAgregar.DropDownItems.Count = 1 AndAlso btnAgregar.DropDownItems(0) Is btnTramiteNuevo Then

            btnAgregar.Text &= " " & btnTramiteNuevo.Text
            AddHandler btnAgregar.Click, AddressOf btnTramiteNuevo_Click
            btnAgregar.DropDownItems.Clear()
        End If

        If tsTramite.Items.Count = 0 Then
            tsTramite.Visible = False
        End If

        ' The image tab is added only when the TRAMITE characteristic is configured. It starts
        ' with whatever Cls.Tramite holds at this point and is updated later through SetTramite.
        If ClsEnumerados.Instancia.lstCaracteristica.Exists(Function(x) x.tipo.Trim.ToUpper = tipoCarTramite) Then
            frmImgAdm = New FrmImagenesTramiteAdm(Cls.Tramite, True)
            tcpDetalleTramite.TabPages.Add(frmImgAdm.tbpImagenes)
            frmImgAdm.FrmImagenesTramiteAdm_Load(frmImgAdm, Nothing)

        End If

        'COLOR DE LOS ESTADOS
        lblEstadoSinFact.BackColor = Color.Silver
        ' These legend colors match the estado cell colors applied in dgvTramites_CellFormatting.
        lblEstadoFacturado.BackColor = Color.YellowGreen
        lblEstadoCancelado.BackColor = Color.DarkSalmon

        pnlNoFacturados.BackColor = Color.Silver
        pnlFacturados.BackColor = Color.YellowGreen
        pnlCancelados.BackColor = Color.DarkSalmon


    End Sub

    ''' <summary>
    ''' Runs the tab-change logic once at startup. If the trámites tab is selected, that logs the
    ''' access, registers hotkeys and loads the grid.
    ''' </summary>
    Private Sub FrmAdmTramties_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        tbcPestanias_SelectedIndexChanged(tbpTramites.Parent, New System.EventArgs)
    End Sub


    ''' <summary>
    ''' Sets a row-level font after each rebind: strikethrough for annulled trámites and regular
    ''' otherwise. CellFormatting applies the same rule to each cell.
    ''' </summary>
    Private Sub dgvTramites_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvTramites.DataBindingComplete
        InitializeFonts()
        For Each r As DataGridViewRow In dgvTramites.Rows

            If DirectCast(r.DataBoundItem, tramite).v_anulado Then
                r.DefaultCellStyle.Font = fontStrikeout
            Else
                r.DefaultCellStyle.Font = fontRegular
            End If

        Next
    End Sub

    ''' <summary>
    ''' Holds the estado filter toggled by the three link labels. It is passed to
    ''' CargarTramitesCliente on each search, including when it is empty.
    ''' </summary>
    Dim lstEstados As New List(Of String)
    ''' <summary>
    ''' Runs the full reload cycle: remember the selected id, load or set the list, apply the option
    ''' filter, rebind, reselect the remembered trámite, then show or collapse the detail panel. The
    ''' refresh calls made by the actions in this form all land here.
    ''' </summary>
    Protected Sub btnBuscar_Click(sender As Object, e As EventArgs, Optional ByVal TramiteBuscado As tramite = Nothing) Handles btnBuscar.Click
        buscaFotos = False
        ' Saved before the reload because binding the new list changes Cls.Tramite;
        ' UbicarTramite(t) uses it to restore the selection.
        Dim t = Cls.Tramite.id

        ' A given trámite with a positive id replaces the search. The list is reset and holds only
        ' that trámite, ignoring dates, sucursal and estados.
        If Not TramiteBuscado Is Nothing AndAlso TramiteBuscado.id > 0 Then
            Cls.lstTramite = Nothing
            Cls.lstTramite.Add(TramiteBuscado)
        Else

            Cls.CargarTramitesCliente(dtpDesde.Value, dtpHasta.Value, Cls.Cliente, Me.esClienteBeneficiario, cbxSucursal.SelectedValue, chkVerOrdenAnulados.Checked, lstEstados)

        End If
        ' Count is used as a Boolean. Any nonzero count shows the grid and the detail panel; zero
        ' unbinds the grid and collapses Panel2.
        If Cls.lstTramite.Count Then

            Me.FiltrarOpciones()

            dgvTramites.DataSource = Cls.lstTramite
            dgvTramites_SelectionChanged(Nothing, Nothing)
            ' Does nothing when t is 0 or the trámite is no longer in the list; the row made
            ' current by binding then stays current.
            UbicarTramite(t)
            spcTramites.Panel2Collapsed = False
        Else
            dgvTramites.DataSource = Nothing
            spcTramites.Panel2Collapsed = True
        End If
        buscaFotos = True
        ' This second selection call runs with buscaFotos True, so the image tab receives the
        ' trámite that ends up selected.
        dgvTramites_SelectionChanged(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Replaces Cls.lstTramite with the trámites that match the option chosen in
    ''' cbxOpcionesFiltros; any other option leaves the list as loaded. SIN FACTURAR and FACTURADOS
    ''' check lines whose presupuesto belongs to the trámite's client. SIN OT and CON OT check lines
    ''' whose presupuesto belongs to the beneficiary.
    ''' </summary>
    Private Sub FiltrarOpciones()
        Dim lst As New List(Of tramite)
        Select Case cbxOpcionesFiltros.SelectedItem
            Case "SIN FACTURAR"
                For Each mTramite In Cls.lstTramite

                    ' A trámite is kept when at least one client line has an empty invoice number
                    ' text. Example: client lines with invoice numbers '' and 'A-1' put the
                    ' trámite in both the SIN FACTURAR and the FACTURADOS result.
                    If mTramite.TienePresupuestoCliente AndAlso mTramite.lstTramiteLinea.Exists(Function(y) y.v_FacturasNro.Length = 0 AndAlso
                                                                                                y.Presupuesto.entidad_id = mTramite.cliente_id) Then
                        lst.Add(mTramite)
                    End If

                Next
                Cls.lstTramite = lst
            Case "FACTURADOS"
                For Each mTramite In Cls.lstTramite

                    If mTramite.TienePresupuestoCliente AndAlso mTramite.lstTramiteLinea.Exists(Function(y) y.v_FacturasNro.Length > 0 AndAlso
                                                                                                y.Presupuesto.entidad_id = mTramite.cliente_id) Then
                        lst.Add(mTramite)
                    End If

                Next
                Cls.lstTramite = lst
            Case "SIN OT"
                For Each mTramite In Cls.lstTramite

                    ' Follows the same pattern, keyed on v_OrdenesTrabajoNro and
                    ' cliente_beneficiario_id, so it keeps beneficiary presupuestos with no work
                    ' order number.
                    If mTramite.TienePresupuestoBeneficiario AndAlso mTramite.lstTramiteLinea.Exists(Function(y) y.v_OrdenesTrabajoNro.Length = 0 AndAlso
                                                                                                y.Presupuesto.entidad_id = mTramite.cliente_beneficiario_id) Then
                        lst.Add(mTramite)
                    End If

                Next
                Cls.lstTramite = lst
            Case "CON OT"
                For Each mTramite In Cls.lstTramite

                    If mTramite.TienePresupuestoBeneficiario AndAlso mTramite.lstTramiteLinea.Exists(Function(y) y.v_OrdenesTrabajoNro.Length > 0 AndAlso
                                                                                                    y.Presupuesto.entidad_id = mTramite.cliente_beneficiario_id) Then
                        lst.Add(mTramite)
                    End If

                Next
                Cls.lstTramite = lst
        End Select

        For Each tr In Cls.lstTramite
            Dim estado = tr.estado

        Next


    End Sub

    ''' <summary>
    ''' Syncs Cls.Tramite with the grid's current row and clears Cls.TramiteLinea in both branches,
    ''' so line actions need a fresh line selection. The lines grid is rebound after Cls.Tramite has
    ''' been set.
    ''' </summary>
    Private Sub dgvTramites_SelectionChanged(sender As Object, e As EventArgs) Handles dgvTramites.SelectionChanged
        If dgvTramites.CurrentRow IsNot Nothing Then
            Cls.Tramite = DirectCast(dgvTramites.CurrentRow.DataBoundItem, tramite)
            ' Skipped during a reload, so the image tab is updated once, at the end of
            ' btnBuscar_Click.
            If buscaFotos AndAlso frmImgAdm IsNot Nothing Then
                frmImgAdm.SetTramite(Cls.Tramite)

            End If
            Cls.TramiteLinea = Nothing
        Else
            Cls.Tramite = Nothing
            Cls.TramiteLinea = Nothing
            If frmImgAdm IsNot Nothing Then frmImgAdm.SetTramite(Nothing)
        End If

        dgvTramiteLineas.DataSource = Cls.getSourceLineasTramite

    End Sub
    ''' <summary>
    ''' Pressing Enter in either date picker runs a search without pressing Buscar.
    ''' </summary>
    Private Sub dtpOTrabajo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dtpDesde.KeyPress, dtpHasta.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            RefrescarTramites()
        End If
    End Sub

    Private Sub btnTramiteNuevo_Click(sender As Object, e As EventArgs) Handles btnTramiteNuevo.Click


        ' A new trámite needs a client with a positive id and is not offered in beneficiary mode.
        If Me.Cls.Cliente.id > 0 And Not Me.esClienteBeneficiario Then
            Dim DlgTramite As Form = ClsPermisos.loadForm(New FrmTramite(Me.Cls.Cliente), True)

            If (DlgTramite.ShowDialog = DialogResult.OK) Then
                ' The host is notified first, and then this grid reloads.
                RaiseEvent RefreshNeeded(MotivoRefresh.INSERT)
                RefrescarTramites()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Cancels the menu when no row is current or the trámite is annulled. Otherwise it reloads the
    ''' trámite with its relations and sets the buttons: Modificar only if no line has a
    ''' presupuesto, Anular only if no line has a work order number, Cancelar only if the trámite is
    ''' not already CANCELADO and no line has an invoice. UbicarTramite also calls it to refresh
    ''' these states after a reload.
    ''' </summary>
    Private Sub cmsTramite_Opening(sender As Object, e As CancelEventArgs) Handles cmsTramite.Opening
        If dgvTramites.CurrentRow Is Nothing OrElse Cls.Tramite.v_anulado Then
            e.Cancel = True
        Else
            'Cargo el Tramite para evitar problemas con el tema de edición por caracteristica 'Personalizada'
            Cls.Tramite.Refresh()
            ' CargarRelaciones takes a list, so the single trámite is wrapped in one, and
            ' Cls.Tramite is set to the list element afterwards.
            Dim lst As New List(Of tramite)
            lst.Add(Cls.Tramite)
            tramite.CargarRelaciones(lst)
            Cls.Tramite = lst(0)

            btnModificarTramite.Enabled = Not Cls.Tramite.v_anulado AndAlso Not Cls.Tramite.lstTramiteLinea.Exists(Function(x) x.presupuesto_id > 0)
            btnAnular.Enabled = Not Cls.Tramite.v_anulado AndAlso Not Cls.Tramite.lstTramiteLinea.Exists(Function(x) Not String.IsNullOrWhiteSpace(x.v_OrdenesTrabajoNro))
            btnCancelar.Enabled = Not Cls.Tramite.v_anulado AndAlso Cls.Tramite.estado <> "CANCELADO" AndAlso Not Cls.Tramite.lstTramiteLinea.Exists(Function(x) x.vTieneFacturaAsociada)
        End If



    End Sub

    Private Sub btnModificarTramite_Click(sender As Object, e As EventArgs) Handles btnModificarTramite.Click
        ' Needs exactly one selected row and the MODIFICAR TRAMITE permission. The annulled check
        ' repeats the menu rule for calls that do not pass through the menu.
        If dgvTramites.SelectedRows.Count = 1 AndAlso ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario,
                                                                                     "MODIFICAR TRAMITE", True, "", "Creado dinamicamente, agregar descripcion") Then

            Dim SucId = Cls.Tramite.sucursal_id
            Dim SucSesId = ClsVariablesSesion.Instancia.Sucursal.id

            If Cls.Tramite.v_anulado() Then
                MessageBox.Show("No se puede modificar un Trámite anulado.")
                Exit Sub
            End If

            Dim frm As Form = ClsPermisos.loadForm(New FrmTramite(Cls.Tramite), True)

            If frm.ShowDialog = DialogResult.OK Then

                RefrescarTramites()

                RaiseEvent RefreshNeeded(MotivoRefresh.UPDATE)
            End If

        End If

    End Sub
    ''' <summary>
    ''' The default button is No. Because AndAlso short-circuits, AnularTramite runs only after Yes,
    ''' and the grid reloads only when it returns True.
    ''' </summary>
    Private Sub btnAnular_Click(sender As Object, e As EventArgs) Handles btnAnular.Click
        If MessageBox.Show("¿Está seguro de que desea anular el Trámite Nro: " & Cls.Tramite.numero & "?" & ControlChars.NewLine &
                           "La Anulación Quitará la Relacion que Exite entre este Tramite y los Presupuestos.",
                           "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.Yes AndAlso
            Cls.AnularTramite(True, "TRAMITE.ANULADO") Then

            MessageBox.Show("El Trámite se ha anulado correctamente.", "Éxito", MessageBoxButtons.OK, MessageBoxIcon.Information)
            RefrescarTramites()
            RaiseEvent RefreshNeeded(MotivoRefresh.UPDATE)
        End If
    End Sub
    ''' <summary>
    ''' Puts the current cell in column 1 of the row with that id, then replays the selection and
    ''' context-menu logic so that Cls.Tramite and the menu button states match the row. An id of 0
    ''' or less does nothing.
    ''' </summary>
    Private Sub UbicarTramite(ByVal TramiteId As Integer)
        If TramiteId > 0 Then
            Dim rr = From r In dgvTramites.Rows Select fila = CType(r, DataGridViewRow) Where CType(fila.DataBoundItem, tramite).id = TramiteId
            If rr.Count > 0 Then dgvTramites.CurrentCell = rr.First.Cells(1)
            dgvTramites_SelectionChanged(Nothing, Nothing)
            ' A fresh CancelEventArgs is passed only to run the enabling logic; its Cancel value
            ' is not read here.
            cmsTramite_Opening(Nothing, New CancelEventArgs())
        End If

    End Sub
    ''' <summary>
    ''' Hides every item first, then shows items according to the selected line. With no line, or
    ''' with an annulled trámite, the menu stays empty.
    ''' </summary>
    Private Sub cmsTramiteLinea_Opening(sender As Object, e As CancelEventArgs) Handles cmsTramiteLinea.Opening

        For Each i As ToolStripItem In cmsTramiteLinea.Items
            i.Visible = False
        Next

        If Cls.TramiteLinea IsNot Nothing AndAlso Not Cls.TramiteLinea.Tramite.v_anulado() Then
            btnAgregarNovedad.Visible = True
            ' Creating or searching a client presupuesto is offered only while the trámite has
            ' none.
            btnNuevoPresupuestoCliente.Visible = Not Cls.Tramite.TienePresupuestoCliente
            btnBuscarPresupuestos.Visible = Not Cls.Tramite.TienePresupuestoCliente
            btnCargarOTBeneficiario.Visible = Cls.PuedeGenerarOTBeneficiario
            If Cls.TramiteLinea IsNot Nothing AndAlso Cls.TramiteLinea.presupuesto_id > 0 Then

                ' Visible for an unconfirmed presupuesto with no work order numbers that belongs
                ' to either the client or the beneficiary. The Or operator evaluates both sides.
                btnModificarPresupuesto.Visible = (Cls.TramiteLinea.Presupuesto.entidad_id = Cls.Tramite.cliente_id AndAlso
                                                  Not Cls.TramiteLinea.Presupuesto.v_TramiteClienteConfirmado AndAlso
                                                  Cls.TramiteLinea.Presupuesto.vOrdenesTrabajoNro.Length = 0) _
                                                  Or (Cls.TramiteLinea.Presupuesto.entidad_id = Cls.Tramite.cliente_beneficiario_id AndAlso
                                                  Cls.TramiteLinea.Presupuesto.vOrdenesTrabajoNro.Length = 0 AndAlso
                                                   Not Cls.TramiteLinea.Presupuesto.v_TramiteClienteConfirmado)

                ' Needs an unconfirmed client presupuesto and exactly one line with a presupuesto
                ' in the trámite. Example: two lines with presupuesto_id 5 and 8 give a count of
                ' 2, so the button stays hidden.
                btnConfirmarPresupuestoCliente.Visible = Not Cls.TramiteLinea.Presupuesto.v_TramiteClienteConfirmado AndAlso
                                                        Cls.TramiteLinea.Presupuesto.entidad_id = Cls.Tramite.cliente_id AndAlso
                                                        Cls.Tramite.lstTramiteLinea.FindAll(Function(x) x.presupuesto_id > 0).Count = 1

            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens a new presupuesto for the trámite's client, with the trámite number as comment. On OK,
    ''' the created presupuesto comes back in frm.Tag and is related to the trámite through the
    ''' PRESUPUESTO.TRAMITE characteristic.
    ''' </summary>
    Private Sub btnNuevoPresupuestoCliente_Click(sender As Object, e As EventArgs) Handles btnNuevoPresupuestoCliente.Click
        Dim frm As Form
        Dim esBene As Boolean = False
        Dim coment As String = "Nro. de Trámite: " & Cls.Tramite.numero
        Dim frmCotizacion As New FrmFacturaExistencia("PRESUPUESTO", PuedeVerPrecios, False, SeleccionarClientePresupuesto(esBene), False, Nothing, coment, True)
        frm = ClsPermisos.loadForm(frmCotizacion, False)
        frm.MdiParent = Nothing
        If frm.ShowDialog() = DialogResult.OK Then
            CType(frmCotizacion.frmMje, Form).Close()
            ' Find returns Nothing if no characteristic has exactly this tipo, and that value is
            ' passed to RelacionarPresupuesto as it is.
            Dim caracteristica = ClsEnumerados.Instancia.lstCaracteristica.Find(Function(x) x.tipo = "PRESUPUESTO.TRAMITE")
            If Cls.RelacionarPresupuesto(CType(frm.Tag, presupuesto), caracteristica, "Presupuesto:") Then RefrescarTramites()
        End If
    End Sub


    ''' <summary>
    ''' Picks an existing presupuesto, opens it for editing and, on OK, relates it to the trámite.
    ''' The beneficiary's presupuestos are searched only when the sender is btnModificarPresupuesto;
    ''' otherwise the client's are searched.
    ''' </summary>
    Private Sub btnBuscarPresupuestos_click(sender As Object, e As EventArgs) Handles btnBuscarPresupuestos.Click


        Dim esBene As Boolean = False
        If sender Is btnModificarPresupuesto Then
            esBene = True
        End If
        Dim lstPresupFact As New List(Of presupuesto_linea)
        Dim frmBuscar As New modServicios.DlgPresupuestosLineas(SeleccionarClientePresupuesto(esBene), False, True)

        If frmBuscar.ShowDialog = DialogResult.OK Then

            Dim caracteristica = ClsEnumerados.Instancia.lstCaracteristica.Find(Function(x) x.tipo = "PRESUPUESTO.TRAMITE")

            Dim elPres As New presupuesto
            ' The dialog returns the chosen presupuesto in its Tag, which replaces the New
            ' presupuesto created above.
            elPres = DirectCast(frmBuscar.Tag, presupuesto)

            Dim frmFact As New FrmFacturaExistencia(elPres, False, True, True)
            Dim frmFacturar As Form = ClsPermisos.loadForm(frmFact, False)
            frmFacturar.MdiParent = Nothing
            If frmFacturar.ShowDialog = DialogResult.OK Then
                CType(frmFact.frmMje, Form).Close()
                If Cls.RelacionarPresupuesto(elPres, caracteristica, "Presupuesto Agregado desde Trámite") Then RefrescarTramites()
                RefrescarTramites()
            End If

        End If

    End Sub


    Private Sub btnEnviarPorMail_Click(sender As Object, e As EventArgs) Handles btnEnviarPorMail.Click

    End Sub

    ''' <summary>
    ''' Adds a free-text line (novedad) to the current trámite; the dialog returns the text in its
    ''' Tag.
    ''' </summary>
    Private Sub btnAgregarNovedad_Click(sender As Object, e As EventArgs) Handles btnAgregarNovedad.Click

        Dim frm As Form = New FrmIngresar("Ingrese la Novedad:", "Novedades", "", "V"c, Decimal.Zero, True, True)
        ClsEstilo.AplicarEstilo(frm, ClsVariablesSesion.Instancia)

        If frm.ShowDialog() = DialogResult.OK Then
            Dim Novedad As New tramite_linea
            Novedad.observacion = frm.Tag


            Cls.AgregarNovedad(Novedad)
            RefrescarTramites()

        End If

    End Sub

    ''' <summary>
    ''' With no line rows there is nothing to act on, so Cls.TramiteLinea is cleared and the line
    ''' context menu shows nothing.
    ''' </summary>
    Private Sub dgvTramiteLineas_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvTramiteLineas.DataBindingComplete
        For Each r As DataGridViewRow In dgvTramites.Rows

        Next
        If dgvTramiteLineas.Rows.Count = 0 Then Cls.TramiteLinea = Nothing
    End Sub

    ''' <summary>
    ''' Confirms the client presupuesto inside a transaction started by IniciarTrn: commit on
    ''' success, rollback and a message on any exception. The grid reloads in both cases.
    ''' </summary>
    Private Sub btnConfirmarPresupuestoCliente_Click(sender As Object, e As EventArgs) Handles btnConfirmarPresupuestoCliente.Click
        If MessageBox.Show("Seguro que desea Confirmar el Presupuesto ?" & ControlChars.NewLine &
                           "Esta confirmación generara el correspondiente Presupuesto al Beneficiario.",
                           "Confirmar Presupuesto", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then

            Dim Presupb As New presupuesto
            Cls.IniciarTrn()
            Try
                Presupb = Cls.ConfirmarPresupuesto()
                Cls.gettrn.Commit()
            Catch ex As Exception
                Cls.gettrn.Rollback()
                MessageBox.Show(My.Resources.ERROR_GUARDAR & ControlChars.NewLine &
                                ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

            ' If ConfirmarPresupuesto threw, Presupb still holds the instance created before the
            ' Try. On success the user may open the selected line's presupuesto for editing.
            If Presupb.id > 0 Then
                If MessageBox.Show("Los datos se han guardado correctamente." &
                                   ControlChars.NewLine & "Desea abrir el Presupuesto del Beneficiario para Modificar?",
                                   "Éxito", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    Dim nPres As Form = ClsPermisos.loadForm(New FrmFacturaExistencia(Cls.TramiteLinea.Presupuesto, False, True, True), False)
                    nPres.MdiParent = Nothing
                    nPres.ShowDialog()

                End If
            End If
            RefrescarTramites()
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected line's presupuesto for editing; the grid reloads only when the editor
    ''' returns OK.
    ''' </summary>
    Private Sub btnModificarPresupuesto_Click(sender As Object, e As EventArgs) Handles btnModificarPresupuesto.Click
        Dim nPres As Form = ClsPermisos.loadForm(New FrmFacturaExistencia(Cls.TramiteLinea.Presupuesto, False, True, True), False)
        nPres.MdiParent = Nothing
        If nPres.ShowDialog() = DialogResult.OK Then
            RefrescarTramites()

        End If

    End Sub


    Private Sub dgvTramiteLineas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvTramiteLineas.SelectionChanged
        ' Count is used as a Boolean. While the grid is rebound there can be rows and no CurrentRow yet.
        If dgvTramiteLineas.Rows.Count AndAlso dgvTramiteLineas.CurrentRow IsNot Nothing Then

            Cls.TramiteLinea = DirectCast(dgvTramiteLineas.CurrentRow.DataBoundItem, tramite_linea)
        Else
            Cls.TramiteLinea = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Prints a shipping label for the single selected trámite with a note entered by the user,
    ''' which defaults to 'Retira Sucursal'. The report window is shown modeless, and nothing prints
    ''' if the note dialog is cancelled.
    ''' </summary>
    Private Sub btnImprimirRotulo_Click(sender As Object, e As EventArgs) Handles btnImprimirRotulo.Click
        If dgvTramites.SelectedRows.Count = 1 Then
            Dim tram As tramite
            tram = DirectCast(dgvTramites.CurrentRow.DataBoundItem, tramite)

            Dim dlg As FrmIngresar
            dlg = New FrmIngresar("Cargue los datos de la observación", "Descripción", "Retira Sucursal", "S"c, Decimal.Zero, True, True)
            ClsEstilo.AplicarEstilo(dlg, ClsVariablesSesion.Instancia)

            Dim desc As String = ""
            If dlg.ShowDialog = DialogResult.OK Then
                desc = dlg.Tag

                Dim rpt As New modReportes.rptRotuloEnvioMercaderia
                Dim frm As New modReportes.FrmConsultaReports()

                rpt.CargarDatos(tram, desc)
                frm.ReportViewer1.Report = rpt
                frm.ReportViewer1.RefreshReport()
                frm.Show()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Needs the permission and exactly one selected line. The user picks the target sucursal, with
    ''' the session sucursal preselected, and the work order form receives a Clone of the line's
    ''' presupuesto. The grid reloads whenever the sucursal dialog returned OK, whatever the work
    ''' order form returns.
    ''' </summary>
    Private Sub btnCargarOTBeneficiario_Click(sender As Object, e As EventArgs) Handles btnCargarOTBeneficiario.Click

        If ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "CARGAR OT DESDE PRESUPUESTO BENEFICIARIO", True, "", "Creado dinamicamente, agregar descripcion") AndAlso dgvTramiteLineas.SelectedRows.Count = 1 Then
            Dim tr1 = DirectCast(dgvTramiteLineas.CurrentRow.DataBoundItem, tramite_linea)
            Dim dlg As FrmIngresar
            dlg = New FrmIngresar("Seleccione la Sucursal a donde Generar de la OT", "Sucursal OT", ClsEnumerados.Instancia.lst_Sucursal, "id", "nombre", CStr(ClsVariablesSesion.Instancia.Sucursal.id))
            ClsEstilo.AplicarEstilo(dlg, ClsVariablesSesion.Instancia)
            Dim suc As sucursal = ClsVariablesSesion.Instancia.Sucursal
            If dlg.ShowDialog() = DialogResult.OK Then
                ' Tag holds the chosen sucursal; if the dialog is cancelled, the session sucursal
                ' is kept and nothing else happens.
                suc = dlg.Tag
                ClsPermisos.loadForm(New FrmOrdenVehiculo(tr1.Presupuesto.Clone, suc), True).ShowDialog()

                RefrescarTramites()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns the beneficiary or the client of Cls.Tramite, so a current trámite is required.
    ''' </summary>
    Public Function SeleccionarClientePresupuesto(ByVal beneficiario As Boolean) As cliente
        Dim t = Cls.Tramite
        If beneficiario Then Return t.ClienteBeneficiario
        Return t.Cliente

    End Function

    ''' <summary>
    ''' With agregarTodo, it also turns on key-down handling and the basic hotkeys on the hosting
    ''' form; the five action hotkeys are added on every call. Load calls it without the flag, and
    ''' tab activation calls it with True.
    ''' </summary>
    Private Sub ColocarHotKeys(Optional ByVal agregarTodo As Boolean = False)

        If agregarTodo Then
            ClsEst.ManejarKeyDown(tbpTramites.FindForm, True)
            ClsEst.HotKeysBasicas(tbpTramites, tbpTramites.FindForm)
        End If

        ClsEst.AddHotKey(tbpTramites.FindForm, btnTramiteNuevo, "NUEVO",
                         "Nuev Trámite")

        ClsEst.AddHotKey(tbpTramites.FindForm, btnNuevoPresupuestoCliente, "ACCION 1",
                         btnNuevoPresupuestoCliente.Text)
        ClsEst.AddHotKey(tbpTramites.FindForm, btnConfirmarPresupuestoCliente, "ACCION 2",
                         btnConfirmarPresupuestoCliente.Text)
        ClsEst.AddHotKey(tbpTramites.FindForm, btnModificarPresupuesto, "ACCION 3",
                         btnModificarPresupuesto.Text)

        ClsEst.AddHotKey(tbpTramites.FindForm, btnEnviarPorMail, "ACCION 4",
                         btnEnviarPorMail.Text)

    End Sub
    ''' <summary>
    ''' Turns key-down handling off on the hosting form when the trámites tab is left.
    ''' </summary>
    Private Sub QuitarHotKeys()

        ClsEst.ManejarKeyDown(tbpTramites.FindForm, False)

    End Sub

    ''' <summary>
    ''' Runs on every tab change. When the trámites tab becomes selected, it logs the access,
    ''' registers hotkeys and reloads; otherwise it turns key handling off.
    ''' </summary>
    Public Sub tbcPestanias_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tbcPestanias.SelectedIndexChanged
        If CType(tbpTramites.Parent, TabControl).SelectedTab Is tbpTramites Then
            Dim log As New log_acceso
            log.LoguearFormularioAutorizacionParametro("FORMULARIO", Me, "")

            ColocarHotKeys(True)
            RefrescarTramites()
        Else
            QuitarHotKeys()
        End If
    End Sub

    ''' <summary>
    ''' Needs the permission and a Yes answer, with No as the default button. The cancellation
    ''' reason is stored as a novedad only if it is entered with OK. The CANCELADO estado is then
    ''' saved in its own transaction either way, and the success message and reload come only after
    ''' a commit.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        If ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "CANCELAR TRAMITE", True, "", "Creado dinamicamente, agregar descripcion") AndAlso
            MessageBox.Show("¿Está seguro de que desea Cancelar el Trámite Nro: " & Cls.Tramite.numero & "?",
                           "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Dim frmAg As Form = New FrmIngresar("Ingrese el motivo de la Cancelación:", "Novedades", "", "V"c, Decimal.Zero, True, True)
            ClsEstilo.AplicarEstilo(frmAg, ClsVariablesSesion.Instancia)

            If frmAg.ShowDialog() = DialogResult.OK Then
                Dim Novedad As New tramite_linea
                Novedad.observacion = frmAg.Tag


                Cls.AgregarNovedad(Novedad)

            End If

            ' Stays False unless Commit is reached.
            Dim resultado As Boolean = False

            Cls.IniciarTrn()
            Try
                Cls.Tramite.estado = "CANCELADO"
                Cls.Tramite.Update(Cls.getConn, Cls.gettrn)

                Cls.gettrn.Commit()
                resultado = True

            Catch ex As Exception
                Cls.gettrn.Rollback()
                MessageBox.Show(ex.Message)
            End Try

            If resultado Then

                MessageBox.Show("El Trámite se ha Cancelado correctamente.", "Éxito", MessageBoxButtons.OK, MessageBoxIcon.Information)
                RefrescarTramites()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Formats each cell of a bound row: strikethrough font for annulled trámites and, in colEstado
    ''' only, a back color by estado that matches the legend. An unknown estado falls back to
    ''' colBack from Load, and rows without a trámite are left unchanged.
    ''' </summary>
    Private Sub dgvTramites_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvTramites.CellFormatting

        If (e.RowIndex >= 0 AndAlso e.RowIndex < dgvTramites.Rows.Count) Then
            Dim row = dgvTramites.Rows(e.RowIndex)
            Dim obj = TryCast(row.DataBoundItem, modEntities.tramite)
            If obj IsNot Nothing Then
                InitializeFonts() ' Initialize the fonts once if not already done.
                ' Apply conditional formatting to Font (strikethrough for anulado).
                If obj.v_anulado Then
                    e.CellStyle.Font = fontStrikeout
                Else
                    e.CellStyle.Font = fontRegular
                End If

                ' Apply conditional formatting to BackColor based on column and estado.
                If dgvTramites.Columns(e.ColumnIndex).Name = "colEstado" Then
                    Select Case obj.estado
                        Case "CANCELADO"
                            e.CellStyle.BackColor = Color.DarkSalmon
                        Case "FACTURADO"
                            e.CellStyle.BackColor = Color.YellowGreen
                        Case "SIN FACTURAR"
                            e.CellStyle.BackColor = Color.Silver
                        Case Else
                            e.CellStyle.BackColor = colBack
                    End Select
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' LinkVisited doubles as the toggle state: the first click adds SIN FACTURAR to lstEstados and
    ''' the second removes it. Example: clicking Facturados and then Cancelados gives FACTURADO and
    ''' CANCELADO; clicking Facturados again leaves only CANCELADO. Each click repaints the panels
    ''' and searches again.
    ''' </summary>
    Private Sub lklNoFacturado_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklNoFacturado.LinkClicked
        If lklNoFacturado.LinkVisited Then
            lklNoFacturado.LinkVisited = False
            If lstEstados.Count > 0 Then

                lstEstados.Remove("SIN FACTURAR")
            End If
        Else
            lklNoFacturado.LinkVisited = True
            lstEstados.Add("SIN FACTURAR")
        End If
        PintarEstados()
        btnBuscar_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Uses the same toggle for FACTURADO.
    ''' </summary>
    Private Sub lklFacturados_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklFacturados.LinkClicked
        If lklFacturados.LinkVisited Then
            lklFacturados.LinkVisited = False
            If lstEstados.Count > 0 Then

                lstEstados.Remove("FACTURADO")
            End If
        Else
            lklFacturados.LinkVisited = True
            lstEstados.Add("FACTURADO")
        End If
        PintarEstados()
        btnBuscar_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Uses the same toggle for CANCELADO.
    ''' </summary>
    Private Sub lklCancelado_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklCancelado.LinkClicked
        If lklCancelado.LinkVisited Then
            lklCancelado.LinkVisited = False
            If lstEstados.Count > 0 Then

                lstEstados.Remove("CANCELADO")
            End If
        Else
            lklCancelado.LinkVisited = True
            lstEstados.Add("CANCELADO")
        End If
        PintarEstados()
        btnBuscar_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Colors each state panel by whether its estado is in lstEstados. Any state not in the list
    ''' gets pnlBack, the designer color of pnlNoFacturados, on all three panels rather than the
    ''' legend colors set in Load.
    ''' </summary>
    Private Sub PintarEstados()
        If Not lstEstados.Contains("SIN FACTURAR") Then
            pnlNoFacturados.BackColor = pnlBack
        Else
            pnlNoFacturados.BackColor = Color.YellowGreen
        End If
        If Not lstEstados.Contains("FACTURADO") Then
            pnlFacturados.BackColor = pnlBack
        Else
            pnlFacturados.BackColor = Color.PeachPuff
        End If
        If Not lstEstados.Contains("CANCELADO") Then
            pnlCancelados.BackColor = pnlBack
        Else
            pnlCancelados.BackColor = Color.Silver
        End If
    End Sub

End Class
