' Lists route sheets for a date range and a status filter in an upper grid, shows the vouchers of
' the selected sheet in a lower grid, and runs edit, dispatch, download, settlement, delete,
' upload and report actions on the selected sheet. Load sets the date pickers, hides controls
' according to configuration and permissions, seeds the status filter with "TODAS" and runs the
' first search. BuscarHojas asks Cls to load the sheets into Cls.lstHojaRuta and binds them sorted
' by number. Selecting a row preloads that sheet's relations once per id and binds its vouchers,
' grouped by client or flat. Most actions end by calling BuscarHojas again so the grid shows the
' stored state.
Imports System.Drawing
Imports modEntities.ClsEnumerados
Imports Telerik.ReportViewer.WinForms
Imports Telerik.Reporting
Imports modEntities
Imports modEstilos
Imports modEstilos.ClsEstilo
Imports modReportes
Imports modPermisos
Imports modFunciones
Imports modWebServices
Imports modComunicacion

Public Class FrmAdmHojaRutaBasica
    ''' <summary>
    ''' Style helper built without a form; here it only registers hot keys and attaches or detaches
    ''' key handling on whatever form currently owns the tab.
    ''' </summary>
    Dim ClsEst As New ClsEstilo(Nothing)
    ''' <summary>
    ''' Search range; the constructor sets it to today through today plus ten days, and Load copies
    ''' it into the date pickers.
    ''' </summary>
    Dim desde, hasta As Date
    Dim fuente As Font
    ''' <summary>
    ''' Shared data helper: BuscarHojas fills its lstHojaRuta, btnDespachar_Click updates sheets
    ''' through it, and deletion uses its transaction and its hojaDeRuta member.
    ''' </summary>
    Private Cls As New ClsHojaRuta

    ''' <summary>
    ''' Sets the default range before Load runs, so when ClsMain.FechaHoy is day 1 of a month the
    ''' first search covers day 1 through day 11.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        '
        desde = ClsMain.FechaHoy
        hasta = ClsMain.FechaHoy.AddDays(10)

    End Sub
    ''' <summary>
    ''' Runs the Load logic directly by calling its handler, for hosts that use the Pestaña tab page
    ''' instead of showing this form.
    ''' </summary>
    Public Sub Iniciar()
        FrmAdmHojaDeRuta_Load(Me, Nothing)
    End Sub
    ''' <summary>
    ''' Exposes the tab page so another container can host it; hot-key code reaches its form through
    ''' tabHojaRuta.FindForm, so it follows the tab wherever it is placed.
    ''' </summary>
    Public ReadOnly Property Pestaña() As TabPage
        Get
            Return tabHojaRuta
        End Get
    End Property
    Private Sub FrmAdmHojaDeRuta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AplicarEstilo(Me, ClsVariablesSesion.Instancia)

        ' Only the "NUEVA" hot key is added at load; the full key handling is attached later, when
        ' the tab becomes the selected one.
        ColocarHotKeys(False)

        fuente = dgvHojaRuta.DefaultCellStyle.Font

        dgvHojaRuta.AutoGenerateColumns = False
        dgvComprobantesHoja.AutoGenerateColumns = False

        ' Fallback used only when desde still holds the default Date value: the range is taken
        ' from the pickers, and the end date is get_LastDay applied to the day after the picker's
        ' end date.
        If desde = CDate(Nothing) Then
            desde = dtpDesdeHoja.Value
            hasta = Cls.get_LastDay(dtpHastaHoja.Value.AddDays(1))
        End If
        dtpDesdeHoja.Value = desde
        dtpHastaHoja.Value = hasta

        ' The VNL button appears only when the configuration enables VNL delivery notes.
        btnAgregarHRVNL.Visible = cfg_Configuracion.Param_USA_REMITO_VNL

        ' Temporary form instances are created just to test permissions; the button is shown when
        ' the user may open either of the two route sheet editors.
        btnAgregarNuevaHR.Visible = ClsPermisos.getPermisoForm(New FrmHojaDeRuta()) OrElse ClsPermisos.getPermisoForm(New FrmHojaRutaGeolocalizacion(""))

        ' Each status link is hidden when its status name is not in the configured list of route
        ' sheet statuses.
        If Not cfg_Configuracion.Param_ESTADOS_HOJA_RUTA.Contains("NUEVA") Then
            lklNuevas.Visible = False
        End If
        If Not cfg_Configuracion.Param_ESTADOS_HOJA_RUTA.Contains("DESPACHADA") Then
            lklDespachadas.Visible = False
        End If
        If Not cfg_Configuracion.Param_ESTADOS_HOJA_RUTA.Contains("DESCARGADA") Then
            lklDescargadas.Visible = False
        End If
        If Not cfg_Configuracion.Param_ESTADOS_HOJA_RUTA.Contains("LIQUIDADA") Then
            lklLiquidadas.Visible = False
        End If
        ' The first search uses "TODAS" as its status filter, matching the filter that the
        ' lklTodas link sets.
        lstEstadosHR.Add("TODAS")

        ' Runs the initial search through the button handler, which delegates to BuscarHojas.
        btnBuscarHoja_Click(Nothing, Nothing)
    End Sub
    Private Sub ColocarHotKeys(agregarTodo As Boolean)
        If agregarTodo Then
            ClsEst.ManejarKeyDown(tabHojaRuta.FindForm, True)
            ClsEst.HotKeysBasicas(tabHojaRuta, tabHojaRuta.FindForm)
        End If
        ClsEst.AddHotKey(tabHojaRuta.FindForm, btnAgregarNuevaHR, "NUEVA", "Hoja de Ruta")
    End Sub
    Private Sub QuitarHotKeys()
        ClsEst.ManejarKeyDown(tabHojaRuta.FindForm, False)
    End Sub
    ''' <summary>
    ''' The cast requires tabHojaRuta to sit inside a TabControl. Entering the tab reloads the
    ''' sheets and attaches full hot keys; leaving it detaches key handling so the keys do not act
    ''' on other tabs.
    ''' </summary>
    Sub tbcPestanias_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tbcPestanias.SelectedIndexChanged
        If CType(tabHojaRuta.Parent, TabControl).SelectedTab Is tabHojaRuta Then
            btnBuscarHoja_Click(Nothing, Nothing)
            ColocarHotKeys(True)
        Else
            QuitarHotKeys()
        End If
    End Sub
    ''' <summary>
    ''' When DESDE is later than HASTA, both pickers get an error mark and the method exits without
    ''' reloading, so the grid keeps its previous rows; otherwise both marks are cleared first.
    ''' </summary>
    Private Sub BuscarHojas()
        If dtpDesdeHoja.Value > dtpHastaHoja.Value Then
            ErrorProvider1.SetError(dtpDesdeHoja, "Fecha DESDE debe ser menor o igual que fecha HASTA")
            ErrorProvider1.SetError(dtpHastaHoja, "Fecha DESDE debe ser menor o igual que fecha HASTA")
            Exit Sub
        Else
            ErrorProvider1.SetError(dtpDesdeHoja, Nothing)
            ErrorProvider1.SetError(dtpHastaHoja, Nothing)
        End If
        ' The placeholder form is replaced by the progress bar. The bar is closed on both the
        ' success and the failure path, and a load error is shown in a message box without
        ' touching either grid.
        Dim barra As New Form
        Try
            barra = FuncUtiles.CargarBarraDeProgreso()
            ' Clearing the preload cache makes the sheets from this new load get their relations
            ' preloaded again when they are selected.
            hojasPrecargadas.Clear()
            Cls.CargarHojas(dtpDesdeHoja.Value, dtpHastaHoja.Value, lstEstadosHR, False)
            FuncUtiles.CerrarBarraDeProgreso(barra)
        Catch ex As Exception
            FuncUtiles.CerrarBarraDeProgreso(barra)
            MessageBox.Show(ex.Message, "Hoja de Ruta", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        ' While this flag is set, SelectionChanged returns at once, because assigning DataSource
        ' and sorting both raise it. Finally resets the flag even if binding throws; otherwise the
        ' voucher grid would stop following the selection.
        armandoGrillaHojas = True
        Try
            If Cls.lstHojaRuta.Count <> 0 Then
                ' SortList wraps the list so the grid can sort it by column; an empty result
                ' unbinds the grid instead of binding an empty list.
                dgvHojaRuta.DataSource = New SortList(Of hoja_ruta)(Cls.lstHojaRuta)
            Else
                dgvHojaRuta.DataSource = Nothing
            End If
            ' Sorting by sheet number in descending order puts the highest-numbered sheet at the
            ' top.
            If Cls.lstHojaRuta.Count <> 0 Then dgvHojaRuta.Sort(colNumeroHojaRuta, System.ComponentModel.ListSortDirection.Descending)
        Finally
            armandoGrillaHojas = False
        End Try
        ' Called once after binding, with the flag cleared, so the voucher grid shows the current
        ' row's vouchers, or is emptied when there are no rows.
        dgvHojaRuta_SelectionChanged(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Status filter passed to Cls.CargarHojas. Each link handler leaves exactly one entry in it,
    ''' and btnDespachar_Click checks it for "TODAS" to choose between repainting a row and
    ''' reloading.
    ''' </summary>
    Private lstEstadosHR As New List(Of String)
    ''' <summary>
    ''' Every status link handler follows the same pattern: its own link becomes 9pt bold, the
    ''' others 8pt regular, the filter is replaced with its status, and the sheets are reloaded.
    ''' </summary>
    Private Sub lklTodas_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklTodas.LinkClicked
        lklTodas.Font = New System.Drawing.Font("Verdana", 9, FontStyle.Bold)
        lklNuevas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklDespachadas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklLiquidadas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklDescargadas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lstEstadosHR.Clear()
        lstEstadosHR.Add("TODAS")
        BuscarHojas()
    End Sub
    Private Sub lklNuevas_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklNuevas.LinkClicked
        lklNuevas.Font = New System.Drawing.Font("Verdana", 9, FontStyle.Bold)
        lklTodas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklDespachadas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklLiquidadas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklDescargadas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lstEstadosHR.Clear()
        lstEstadosHR.Add("NUEVA")
        BuscarHojas()
    End Sub
    Private Sub lklDespachadas_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklDespachadas.LinkClicked
        lklDespachadas.Font = New System.Drawing.Font("Verdana", 9, FontStyle.Bold)
        lklTodas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklNuevas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklLiquidadas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklDescargadas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lstEstadosHR.Clear()
        lstEstadosHR.Add("DESPACHADA")
        BuscarHojas()
    End Sub
    Private Sub lklDescargadas_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklDescargadas.LinkClicked
        lklDescargadas.Font = New System.Drawing.Font("Verdana", 9, FontStyle.Bold)
        lklDespachadas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklTodas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklNuevas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklLiquidadas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lstEstadosHR.Clear()
        lstEstadosHR.Add("DESCARGADA")
        BuscarHojas()
    End Sub
    Private Sub lklLiquidadas_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lklLiquidadas.LinkClicked
        lklLiquidadas.Font = New System.Drawing.Font("Verdana", 9, FontStyle.Bold)
        lklTodas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklNuevas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklDespachadas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lklDescargadas.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
        lstEstadosHR.Clear()
        lstEstadosHR.Add("LIQUIDADA")
        BuscarHojas()
    End Sub
    Private Sub btnBuscarHoja_Click(sender As Object, e As EventArgs) Handles btnBuscarHoja.Click
        BuscarHojas()
    End Sub

    ''' <summary>
    ''' Ids of sheets whose relations were preloaded since the last reload; BuscarHojas clears it.
    ''' </summary>
    Private ReadOnly hojasPrecargadas As New HashSet(Of Integer)
    ''' <summary>
    ''' Skips null sheets and id 0, then preloads each id at most once. The id is recorded only
    ''' after PrecargarRelaciones returns, so a preload that throws is tried again on the next
    ''' selection.
    ''' </summary>
    Private Sub AsegurarDetalleDeLaHoja(hr As hoja_ruta)
        If hr Is Nothing OrElse hr.id = 0 Then Return
        If hojasPrecargadas.Contains(hr.id) Then Return
        ClsHojaRuta.PrecargarRelaciones(New List(Of hoja_ruta) From {hr})
        hojasPrecargadas.Add(hr.id)
    End Sub

    Private Sub dgvHojaRuta_SelectionChanged(sender As Object, e As EventArgs) Handles dgvHojaRuta.SelectionChanged
        ' Ignored while BuscarHojas is rebinding the grid; BuscarHojas calls this handler itself
        ' once binding ends.
        If armandoGrillaHojas Then Return
        If dgvHojaRuta.RowCount = 0 OrElse dgvHojaRuta.CurrentRow Is Nothing Then
            dgvComprobantesHoja.DataSource = Nothing
            Return
        End If
        Dim hojaSeleccionada As hoja_ruta = TryCast(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta)
        ' Relations are preloaded before v_ComprobantesHojaRuta is read, so the voucher list comes
        ' from the preloaded data.
        AsegurarDetalleDeLaHoja(hojaSeleccionada)
        Dim lstHRC As List(Of hoja_ruta_comprobante) = CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).v_ComprobantesHojaRuta
        CargarGrillaComprobantesHoja(lstHRC)
    End Sub
    ''' <summary>
    ''' Needs the fixed "MODIFICAR HOJA DE RUTA" permission. Each of the two editors is shown
    ''' modally only if the user may open it, and both are disposed. The sheets are reloaded
    ''' whenever the permission passes.
    ''' </summary>
    Private Sub btnModificarHoja_Click(sender As Object, e As EventArgs) Handles btnModificarHoja.Click

        '23/12/2021 se deja permiso fijo para modificar
        If ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "MODIFICAR HOJA DE RUTA", True, "", "Creado dinamicamente, agregar descripcion") Then
            If CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta) IsNot Nothing Then

                Dim hoja As hoja_ruta = CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta)
                Dim lsthojacomprobantes As List(Of hoja_ruta_comprobante) = CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).lstHojaRutaComprobante

                Dim FrmHR As Form

                ' Mode is chosen from the vouchers: if any voucher has a remito whose pertenece is
                ' "VNL", the editor opens in "VNL" mode; a sheet with only invoices opens in
                ' "FACTURA" mode.
                FrmHR = New FrmHojaRutaGeolocalizacion(hoja, If(lsthojacomprobantes.Exists(Function(x) x.remito_id > 0 AndAlso x.Remito.pertenece = "VNL"), "VNL", "FACTURA"))

                If ClsPermisos.getPermisoForm(FrmHR) Then
                    FrmHR.MdiParent = Nothing
                    FrmHR.ShowDialog()
                End If
                FrmHR.Dispose()

                FrmHR = New FrmHojaDeRuta(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta))
                If ClsPermisos.getPermisoForm(FrmHR) Then
                    FrmHR.MdiParent = Nothing
                    FrmHR.ShowDialog()
                End If
                FrmHR.Dispose()
            End If
            Me.BuscarHojas()
        End If
    End Sub
    ''' <summary>
    ''' Tries both editors in turn, each only if permitted, so a user with both permissions gets the
    ''' classic editor and then the geolocation editor in "FACTURA" mode. The list is reloaded
    ''' afterwards in every case.
    ''' </summary>
    Private Sub btnAgregarNuevaHR_Click(sender As Object, e As EventArgs) Handles btnAgregarNuevaHR.Click
        If ClsPermisos.getPermisoForm(New FrmHojaDeRuta) Then
            Dim frmhr As Form = ClsPermisos.loadForm(New FrmHojaDeRuta, True)
            frmhr.MdiParent = Nothing
            frmhr.ShowDialog()
            frmhr.Dispose()
        End If
        If ClsPermisos.getPermisoForm(New FrmHojaRutaGeolocalizacion("")) Then
            Dim frmhr As Form = ClsPermisos.loadForm(New FrmHojaRutaGeolocalizacion("FACTURA"), True)
            frmhr.MdiParent = Nothing
            frmhr.ShowDialog()
            frmhr.Dispose()
        End If
        BuscarHojas()
    End Sub
    ''' <summary>
    ''' Opens the geolocation editor in "VNL" mode as a modal dialog, then reloads the sheets.
    ''' </summary>
    Private Sub btnHojaDeRutaVNL_Click(sender As Object, e As EventArgs) Handles btnAgregarHRVNL.Click
        Dim frmhr As Form = ClsPermisos.loadForm(New FrmHojaRutaGeolocalizacion("VNL"), True)
        frmhr.MdiParent = Nothing
        frmhr.ShowDialog()
        frmhr.Dispose()
        BuscarHojas()
    End Sub
    ''' <summary>
    ''' Requires the "LIQUIDAR HOJA DE RUTA" permission; when it is denied, Return also skips the
    ''' reload. When the row has no bound item, no form opens but the sheets are still reloaded.
    ''' </summary>
    Private Sub btnLiquidarHoja_Click(sender As Object, e As EventArgs) Handles btnLiquidarHR.Click
        If dgvHojaRuta.CurrentRow.DataBoundItem IsNot Nothing Then
            If Not ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "LIQUIDAR HOJA DE RUTA", True, "", "Creado dinamicamente, agregar descripcion") Then Return
            Dim f As New FrmHojaRutaLiquidar(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta), ClsVariablesSesion.Instancia)
            ClsPermisos.loadForm(f, True).ShowDialog()
            f.Dispose()
        End If
        BuscarHojas()
    End Sub
    ''' <summary>
    ''' The permission depends on the sheet state: a sheet whose download is not yet validated needs
    ''' "DESCARGAR HOJA DE RUTA", and a validated one needs "LIQUIDAR HOJA DE RUTA". This matches
    ''' the menu text changing to "Liquidar HR" in cmsHojaRuta_Opening. Both cases open the same
    ''' form.
    ''' </summary>
    Private Sub btnDescargarHR_Click(sender As Object, e As EventArgs) Handles btnDescargarHR.Click
        If dgvHojaRuta.CurrentRow.DataBoundItem IsNot Nothing Then
            If Not CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta).v_descargaValidada Then
                If Not ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "DESCARGAR HOJA DE RUTA", True, "", "Creado dinamicamente, agregar descripcion") Then Return
                Dim f As New FrmAdmLiqHojaRuta(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta), ClsVariablesSesion.Instancia)
                f.ShowDialog()
                f.Dispose()
            Else
                If Not ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "LIQUIDAR HOJA DE RUTA", True, "", "Creado dinamicamente, agregar descripcion") Then Return
                Dim f As New FrmAdmLiqHojaRuta(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta), ClsVariablesSesion.Instancia)
                f.ShowDialog()
                f.Dispose()
            End If
        End If

        BuscarHojas()
    End Sub
    ''' <summary>
    ''' Every menu item starts disabled and is re-enabled from the selected sheet's state, so with
    ''' no current row the menu opens with everything disabled.
    ''' </summary>
    Private Sub cmsHojaRuta_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsHojaRuta.Opening
        For Each opt In cmsHojaRuta.Items
            CType(opt, ToolStripItem).Enabled = False
        Next
        AlreroToolStripMenuItem.Visible = False
        If dgvHojaRuta.CurrentRow IsNot Nothing AndAlso dgvHojaRuta.CurrentRow.DataBoundItem IsNot Nothing Then
            If CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta) IsNot Nothing Then
                Dim hoja_ruta As hoja_ruta = CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta)
                ' Labels are reset first because later branches rename these buttons for other
                ' states, and btnDespachar_Click decides its action from this text.
                btnDespacharHR.Text = "Despachar HR"
                btnLiquidarHR.Text = "Liquidar HR"
                btnHojaComprobantes.Enabled = True

                ' The ALRERO entry is shown only when the USA ALRERO parameter is "1"; when hidden it
                ' is still enabled.
                If parametro.GetValor("USA ALRERO", "0", "=1 Indica si el sistema trabaja en linea con el ALRERO", Acceso.Sistema, "ALRERO") = "1" Then
                    AlreroToolStripMenuItem.Visible = True
                End If
                AlreroToolStripMenuItem.Enabled = True


                Dim lsthrc As List(Of hoja_ruta_comprobante) = hoja_ruta.v_ComprobantesHojaRuta
                ' Invoices and non-VNL remitos count here; credit notes do not. A sheet carrying
                ' only VNL remitos therefore hides the four invoice-based report and settlement
                ' buttons.
                Dim tieneFacturasOnotas As Boolean = lsthrc.Exists(Function(x) x.factura_id > 0 OrElse (x.remito_id > 0 AndAlso x.Remito.pertenece <> "VNL"))

                btnHojaCarga.Visible = tieneFacturasOnotas
                btnProductosDevueltos.Visible = tieneFacturasOnotas
                btnHojaComprobantes.Visible = tieneFacturasOnotas
                btnComprobanteLiquidacionHR.Visible = tieneFacturasOnotas
                ' Example: a dispatched sheet whose download is not validated ends with load
                ' sheet, "Retornar HR", settle and download enabled, while modify and delete are
                ' disabled.
                If Not hoja_ruta.v_liquidada Then
                    btnModificarHoja.Enabled = True
                    btnEliminar.Enabled = True
                    btnHojaCarga.Enabled = True
                    btnDespacharHR.Enabled = True
                    If hoja_ruta.v_despachada Then
                        btnLiquidarHR.Enabled = True
                        btnDescargarHR.Enabled = True
                        btnModificarHoja.Enabled = False
                        btnEliminar.Enabled = False
                        btnDespacharHR.Text = "Retornar HR"
                        btnDescargarHR.Text = "Descargar HR"
                    End If
                    ' Once the download is validated, the download button turns into "Liquidar HR"
                    ' when the LIQUIDADA status is configured and is disabled otherwise; dispatch,
                    ' modify and delete are always turned off.
                    If hoja_ruta.v_descargaValidada Then
                        If cfg_Configuracion.Param_ESTADOS_HOJA_RUTA.Contains("LIQUIDADA") Then
                            btnDescargarHR.Text = "Liquidar HR"
                        Else
                            btnDescargarHR.Enabled = False
                        End If
                        btnDespacharHR.Enabled = False
                        btnModificarHoja.Enabled = False
                        btnEliminar.Enabled = False
                    End If
                Else
                    ' A settled sheet only offers viewing: both settlement buttons become "Ver
                    ' liquidación" or "Ver Liquidación", returned products and the settlement
                    ' voucher are enabled, and dispatch stays off.
                    btnProductosDevueltos.Enabled = True
                    btnLiquidarHR.Enabled = True
                    btnLiquidarHR.Text = "Ver liquidación"
                    btnDescargarHR.Text = "Ver Liquidación"
                    btnDescargarHR.Enabled = True
                    btnDespacharHR.Enabled = False
                    btnComprobanteLiquidacionHR.Enabled = True
                End If
                ' The load sheet report is enabled in every state, settled sheets included.
                btnHojaCarga.Enabled = True
                hoja_ruta = Nothing
            End If
        End If

    End Sub
    ''' <summary>
    ''' The direction comes from the button text set when the menu opened: "Despachar HR" dispatches
    ''' (d = True) and "Retornar HR" returns the sheet (d = False), and the messages say
    ''' "despachada" or "retornada" to match.
    ''' </summary>
    Private Sub btnDespachar_Click(sender As Object, e As EventArgs) Handles btnDespacharHR.Click
        Dim HR As hoja_ruta = CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta)

        Dim d As Boolean = btnDespacharHR.Text = "Despachar HR"
        Dim txt = If(d, "despachada", "retornada")
        Dim seDespachoHR As Boolean = Cls.ActualizarHojaRuta(HR, d, False)

        If seDespachoHR Then
            ' With the "TODAS" filter the sheet stays in the list, so only its row is repainted.
            ' With a single-status filter the sheet may no longer match, so the list is reloaded.
            If lstEstadosHR.Contains("TODAS") Then
                'no vuelve a buscar las hojas cuando el filtro estan TODAS 29/08/22
                If dgvHojaRuta.CurrentRow IsNot Nothing Then dgvHojaRuta.InvalidateRow(dgvHojaRuta.CurrentRow.Index)
            Else
                BuscarHojas()
            End If
            MessageBox.Show(String.Format("La hoja de ruta {0} fue {1} correctamente.", HR.nro, txt), "Hoja de Ruta", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(String.Format("La hoja de ruta {0} NO fue {1}. No se modificó nada.", HR.nro, txt), "Hoja de Ruta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
    ''' <summary>
    ''' Each report button builds its report from the selected sheet and shows it in a non-modal
    ''' viewer, so several reports can stay open while the user works in this tab.
    ''' </summary>
    Private Sub btnHojaCarga_Click(sender As Object, e As EventArgs) Handles btnHojaCarga.Click
        Dim rptview As New FrmConsultaReports
        Dim rpt As New rptHojaRutaCargaDalvoRo(ClsVariablesSesion.Instancia)
        rpt.CargarDatos(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta))

        rptview.ReportViewer1.Report = rpt
        rptview.ReportViewer1.RefreshReport()

        rptview.Show()
    End Sub
    Private Sub btnHojaComprobantes_Click(sender As Object, e As EventArgs) Handles btnHojaComprobantes.Click
        Dim rptview As New FrmConsultaReports
        Dim rpt As New rptHojaComprobantes(ClsVariablesSesion.Instancia)
        rpt.CargarDatos(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta))
        rptview.ReportViewer1.Report = rpt
        rptview.ReportViewer1.RefreshReport()
        rptview.Show()
    End Sub
    Private Sub btnProductosDevueltos_Click(sender As Object, e As EventArgs) Handles btnProductosDevueltos.Click
        Dim rptview As New FrmConsultaReports
        Dim rpt As New rptHojaRutaLiquidacionProductosDevueltos(ClsVariablesSesion.Instancia)
        rpt.CargarDatos(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta))
        rptview.ReportViewer1.Report = rpt
        rptview.ReportViewer1.RefreshReport()
        rptview.Show()
    End Sub
    ''' <summary>
    ''' Row fonts are created on first use in DataBindingComplete and reused on later bindings.
    ''' </summary>
    Private fuenteCabecera As Font
    Private fuenteAnulado As Font
    Private fuenteNormal As Font
    ''' <summary>
    ''' Records whether the last voucher binding used grouped rows; DataBindingComplete reads it to
    ''' decide if the header font is needed.
    ''' </summary>
    Private modoAgrupado As Boolean = False
    ''' <summary>
    ''' When ClsFilaLiquidacion decides to group by client, the grid is bound to its generated rows,
    ''' keyed by ArmarClaveCliente, with header rows between groups; otherwise it is bound to the
    ''' raw vouchers.
    ''' </summary>
    Private Sub CargarGrillaComprobantesHoja(lstHRC As List(Of hoja_ruta_comprobante))
        modoAgrupado = ClsFilaLiquidacion.HayQueAgruparPorCliente(lstHRC)
        If modoAgrupado Then
            dgvComprobantesHoja.DataSource = ClsFilaLiquidacion.ArmarFilas(lstHRC, AddressOf ClsFilaLiquidacion.ArmarClaveCliente)
        Else
            dgvComprobantesHoja.DataSource = New SortList(Of hoja_ruta_comprobante)(lstHRC)
        End If
    End Sub
    ''' <summary>
    ''' Maps a grid row to its voucher in both binding modes; client header rows and unbound rows
    ''' return Nothing.
    ''' </summary>
    Private Function HRCDeFila(row As DataGridViewRow) As hoja_ruta_comprobante
        If row Is Nothing OrElse row.DataBoundItem Is Nothing Then Return Nothing
        '--- vista sin agrupar: el DataBoundItem es el HRC crudo
        Dim hrc As hoja_ruta_comprobante = TryCast(row.DataBoundItem, hoja_ruta_comprobante)
        If hrc IsNot Nothing Then Return hrc
        '--- vista agrupada: el DataBoundItem es un ClsFilaLiquidacion
        Dim fila As ClsFilaLiquidacion = TryCast(row.DataBoundItem, ClsFilaLiquidacion)
        If fila Is Nothing OrElse fila.EsCabecera Then Return Nothing
        Return fila.HRC
    End Function
    Private Sub dgvComprobantesHoja_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvComprobantesHoja.DataBindingComplete

        ' The header font is created only when a grouped binding first happens, even if earlier
        ' bindings were flat.
        If modoAgrupado AndAlso fuenteCabecera Is Nothing Then fuenteCabecera = New Font(dgvComprobantesHoja.Font, FontStyle.Bold)
        If fuenteAnulado Is Nothing Then fuenteAnulado = New Font(dgvComprobantesHoja.DefaultCellStyle.Font.FontFamily, dgvComprobantesHoja.DefaultCellStyle.Font.Size, FontStyle.Strikeout)
        If fuenteNormal Is Nothing Then fuenteNormal = New Font(dgvComprobantesHoja.DefaultCellStyle.Font.FontFamily, dgvComprobantesHoja.DefaultCellStyle.Font.Size, FontStyle.Bold)

        ' Header rows get a fixed grey style that does not change on selection; voucher rows get
        ' strikeout when their document is cancelled and bold otherwise.
        For Each x As DataGridViewRow In dgvComprobantesHoja.Rows
            Dim fila As ClsFilaLiquidacion = TryCast(x.DataBoundItem, ClsFilaLiquidacion)
            If fila IsNot Nothing AndAlso fila.EsCabecera Then
                With x.DefaultCellStyle
                    .BackColor = Color.Gainsboro
                    .ForeColor = Color.Black
                    .SelectionBackColor = Color.Gainsboro
                    .SelectionForeColor = Color.Black
                    .Font = fuenteCabecera
                End With
            Else
                Dim hrc As hoja_ruta_comprobante = HRCDeFila(x)
                If hrc IsNot Nothing Then
                    '--- ya con el comprobante cargado obtengo la factura o nota de credito y su estado
                    Dim cc As New factura
                    ' The row's colFactura_id cell decides which document it shows: the invoice
                    ' when its id matches the voucher's factura_id, the credit note when it
                    ' matches nota_credito_id. When neither matches, cc stays a new factura.
                    If hrc.factura_id > 0 AndAlso hrc.factura_id = x.Cells(colFactura_id.Index).Value Then
                        cc = hrc.Factura
                    ElseIf hrc.nota_credito_id > 0 AndAlso hrc.nota_credito_id = x.Cells(colFactura_id.Index).Value Then
                        cc = hrc.Nota_Credito
                    End If
                    If cc.anulado Then
                        x.DefaultCellStyle.Font = fuenteAnulado
                    Else
                        x.DefaultCellStyle.Font = fuenteNormal
                    End If

                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sends the selected sheet to ALRERO; this menu item is visible only when the USA ALRERO
    ''' parameter is "1".
    ''' </summary>
    Private Sub SubirHojaDeRutaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SubirHojaDeRutaToolStripMenuItem.Click
        Alrero.ClsAlrero.SubirHojaRutaAlrero(CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta))
    End Sub
    ''' <summary>
    ''' Set by BuscarHojas while it rebinds the sheet grid; SelectionChanged returns at once while
    ''' it is set.
    ''' </summary>
    Private armandoGrillaHojas As Boolean = False
    ''' <summary>
    ''' Needs the "ELIMINAR HOJA DE RUTA" permission and a Yes answer; the dialog's default button
    ''' is No.
    ''' </summary>
    Private Sub EliminarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        If ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "ELIMINAR HOJA DE RUTA", True, "", "Creado dinamicamente, agregar descripcion") Then
            If MessageBox.Show("¿Está seguro de que desea eliminar la Hoja de Ruta?", "Atención!", MessageBoxButtons.YesNo,
                MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                Dim hojaRuta As hoja_ruta = CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta)
                Dim res As Boolean = False
                ' Deletion runs inside the transaction held by Cls: the sheet is handed over
                ' through Cls.hojaDeRuta, then committed. Any exception rolls it back and is
                ' shown, and only a successful delete confirms and reloads the list.
                Cls.IniciarTrn()
                Try
                    Cls.hojaDeRuta = hojaRuta
                    Cls.EliminarHojaDeRuta()
                    Cls.gettrn.Commit()
                    res = True
                Catch ex As Exception
                    Cls.gettrn.Rollback()
                    MessageBox.Show(ex.Message)
                End Try
                If res Then
                    MessageBox.Show("Se ha eliminado la Hoja de Ruta.", "Eliminar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    btnBuscarHoja_Click(Nothing, Nothing)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the settlement report for the selected sheet and shows it in a non-modal viewer.
    ''' </summary>
    Private Sub btnComprobanteLiquidacionHR_Click(sender As Object, e As EventArgs) Handles btnComprobanteLiquidacionHR.Click
        Dim hr As hoja_ruta = CType(dgvHojaRuta.CurrentRow.DataBoundItem, hoja_ruta)
        Dim rptview As New FrmConsultaReports
        Dim rpt As New rptHojaRutaLiquidar(ClsVariablesSesion.Instancia)
        rpt.CargarDatos(hr)
        rptview.ReportViewer1.Report = rpt
        rptview.ReportViewer1.RefreshReport()
        rptview.Show()
    End Sub

End Class
