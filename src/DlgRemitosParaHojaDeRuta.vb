' Lets the user pick remito records from other sucursal entries and hands the picked ones back to
' the caller. On load, the branch checklist is filled from the session's branch list. Checking
' branches enables the date shortcuts and runs a search. Each shortcut sets desde and hasta, and
' then BuscarRemitos queries every checked branch and binds the results to dgvRemitos. Selecting a
' row shows its lines in dgvDetalle, and clicking the check column adds or removes that remito in
' lstRemitosSeleccionados. The accept button returns that list through Tag with DialogResult OK.
Imports modEntities
Imports modEntities.ClsEnumerados
Imports modEntities.ClsVariablesSesion
Imports modEstilos.ClsEstilo
Public Class DlgRemitosParaHojaDeRuta

    ''' <summary>
    ''' Listas de sucursales y de remitos
    ''' </summary>
    Private lstSucursales As List(Of sucursal)
    ''' <summary>
    ''' lstRemitos holds the combined result of the last search over all checked branches, and
    ''' lstRemitosSeleccionados is the part of it the user has ticked.
    ''' </summary>
    Private lstRemitos As List(Of remito)
    ''' <summary>
    ''' lstRemitosSeleccionados is recreated empty on every search, so ticks never carry over to a
    ''' new result set.
    ''' </summary>
    Private lstRemitosSeleccionados As List(Of remito)

    ''' <summary>
    ''' Binding Sources para los remitos de las sucursales y el detalle.
    ''' </summary>
    Private bgsRemitos As New BindingSource
    ''' <summary>
    ''' Both sources are attached to their grids once in the constructor, so later code only swaps
    ''' or resets DataSource.
    ''' </summary>
    Private bgsDetalle As New BindingSource

    ''' <summary>
    ''' Remito seleccionado
    ''' </summary>
    Private RemitoActual As remito

    ''' <summary>
    ''' Fechas desde y hasta, se usan para ver los remitos de las otras sucursales
    ''' </summary>
    Private desde As DateTime
    ''' <summary>
    ''' These are set by a shortcut link or by the date pickers just before BuscarRemitos, which
    ''' reads them. In VB, Date and DateTime are the same type.
    ''' </summary>
    Private hasta As Date

    ''' <summary>
    ''' Color del texto de la tabla
    ''' </summary>
    Private colBack As Color
    ''' <summary>
    ''' Despite the names, these hold the grid's ForeColor and SelectionForeColor, captured at load.
    ''' </summary>
    Private colSelBack As Color

    ''' <summary>
    ''' Sucursales marcadas en la última búsqueda
    ''' </summary>
    Private sucursalesBuscadas As String = Nothing

    ''' <summary>
    ''' Stores the passed session in the shared ClsVariablesSesion.Instancia, so every later read in
    ''' this form uses it. Turning off AutoGenerateColumns keeps only the designer's columns.
    ''' </summary>
    Public Sub New(ByVal VariableSesion As ClsVariablesSesion)
        InitializeComponent()
        ClsVariablesSesion.Instancia = VariableSesion
        dgvRemitos.AutoGenerateColumns = False
        dgvDetalle.AutoGenerateColumns = False
        dgvRemitos.DataSource = bgsRemitos
        dgvDetalle.DataSource = bgsDetalle
    End Sub

    Private Sub DlgRemitosParaHojaDeRuta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The style is applied before the colours are read, so the saved values are the styled
        ' ones.
        AplicarEstilo(Me, ClsVariablesSesion.Instancia)

        ' Guardo los colores originales del form
        colBack = dgvRemitos.DefaultCellStyle.ForeColor
        colSelBack = dgvRemitos.DefaultCellStyle.SelectionForeColor

        ' Cargo los datos
        CargarSucursales()
    End Sub

    ''' <summary>
    ''' Removes the current session's branch and any branch whose name contains "Administración". If
    ''' the session branch is not in the list, Find yields Nothing and Remove removes nothing.
    ''' </summary>
    Private Sub CargarSucursales()
        ' Elimino a la sucursal que estamos generando la hoja de ruta y a Administración
        lstSucursales = ClsEnumerados.Instancia.lst_Sucursal
        lstSucursales.Remove(lstSucursales.Find(Function(x As sucursal) _
            x.id = ClsVariablesSesion.Instancia.Sucursal.id))
        lstSucursales.RemoveAll(Function(x As sucursal) _
            x.nombre.Contains("Administración"))

        ' Agrego los checkbox de sucursales
        For Each suc As sucursal In lstSucursales
            ' The displayed v_EmpresaSucursal text is the only link back to the sucursal.
            ' BuscarRemitos matches on it, so duplicate texts resolve to the first match.
            clbSucursales.Items.Add(suc.v_EmpresaSucursal)
        Next
    End Sub

    ''' <summary>
    ''' Al elegir "Hoy" busca los remitos de hoy
    ''' </summary>
    Private Sub linklblHoy_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linklblHoy.LinkClicked
        ' desde and hasta are the same day, so the search covers just today.
        desde = ClsVariablesSesion.Instancia.FechaHoy
        hasta = ClsVariablesSesion.Instancia.FechaHoy
        BuscarRemitos()
        PintarLinksDeBusquedaComoNoVisitados()
        linklblHoy.LinkVisited = True
    End Sub

    ''' <summary>
    ''' Al elegir "Ayer" busca los remitos de ayer
    ''' </summary>
    Private Sub linklblAyer_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linklblAyer.LinkClicked
        desde = ClsVariablesSesion.Instancia.FechaHoy.AddDays(-1)
        hasta = ClsVariablesSesion.Instancia.FechaHoy.AddDays(-1)
        BuscarRemitos()
        PintarLinksDeBusquedaComoNoVisitados()
        linklblAyer.LinkVisited = True
    End Sub

    ''' <summary>
    ''' Al elegir "Hace 3 días" busca los remitos desde hace 3 días hasta hoy
    ''' </summary>
    Private Sub linklbl3Dias_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linklbl3Dias.LinkClicked
        ' For example, if today is the 10th, desde is the 7th, so the range spans four calendar
        ' days including today.
        desde = ClsVariablesSesion.Instancia.FechaHoy.AddDays(-3)
        hasta = ClsVariablesSesion.Instancia.FechaHoy
        BuscarRemitos()
        PintarLinksDeBusquedaComoNoVisitados()
        linklbl3Dias.LinkVisited = True
    End Sub

    ''' <summary>
    ''' Al elegir "Semana Actual" busca los remitos desde el lunes hasta el sábado de esta semana
    ''' </summary>
    Private Sub linklblSemanaActual_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linklblSemanaActual.LinkClicked
        ' SemanaActual sets desde and hasta before the search reads them.
        SemanaActual()
        BuscarRemitos()
        PintarLinksDeBusquedaComoNoVisitados()
        linklblSemanaActual.LinkVisited = True
    End Sub

    ''' <summary>
    ''' Desplaza el período de búsqueda una semana hacia atrás
    ''' </summary>
    Private Sub linklblSemanaAnterior_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linklblSemanaAnterior.LinkClicked
        SemanaAnterior()
        BuscarRemitos()
        PintarLinksDeBusquedaComoNoVisitados()
        linklblSemanaAnterior.LinkVisited = True
    End Sub

    ''' <summary>
    ''' Callers reset every link first and only then mark the clicked one as visited, so exactly
    ''' that link shows as visited.
    ''' </summary>
    Private Sub PintarLinksDeBusquedaComoNoVisitados()
        Me.linklblHoy.LinkVisited = False
        Me.linklblAyer.LinkVisited = False
        Me.linklbl3Dias.LinkVisited = False
        Me.linklblSemanaActual.LinkVisited = False
        Me.linklblSemanaAnterior.LinkVisited = False
    End Sub

    ''' <summary>
    ''' Busca los remitos de las sucursales seleccionadas
    ''' </summary>
    Private Sub BuscarRemitos()
        ' Saved so that the MouseLeave handler can skip a search when the checked set has not
        ' changed.
        sucursalesBuscadas = SucursalesMarcadas()
        ' Refresh repaints the label at once, because the queries below run on the UI thread and
        ' the text would otherwise not show before they finish.
        If lblNoSeEncontraronRemitosExternos.Visible Then
            lblNoSeEncontraronRemitosExternos.Text = "Buscando..."
            lblNoSeEncontraronRemitosExternos.Refresh()
        End If

        Dim Ids As New List(Of Integer)
        For Each S As String In clbSucursales.CheckedItems
            ' s_ gives the lambda its own copy of the loop variable.
            Dim s_ = S
            Dim sc = lstSucursales.Find(Function(x As sucursal) x.v_EmpresaSucursal = s_)
            ' Checked text with no matching sucursal is skipped.
            If Not sc Is Nothing Then
                Ids.Add(sc.id)
            End If
        Next

        If Ids.Count > 0 Then
            lstRemitos = New List(Of remito)
            For Each i As Integer In Ids
                ' Runs one query per branch, filtered by "ENTREGA A DOMICILIO", and appends the
                ' results in checklist order.
                lstRemitos.AddRange(remito.FillListBySucursal(i, desde, hasta, "ENTREGA A DOMICILIO").ToList)
            Next
            bgsRemitos.DataSource = New SortList(Of remito)(lstRemitos)
        End If

        lstRemitosSeleccionados = New List(Of remito)

        lblNoSeEncontraronRemitosExternos.Text = "* No se encontraron remitos externos con los parámetros seleccionados"
        ' When results exist, ResetBindings refreshes the detail grid. The new row selection then
        ' rebinds it through SelectionChanged.
        If lstRemitos.Count > 0 Then
            lblNoSeEncontraronRemitosExternos.Visible = False
            bgsDetalle.ResetBindings(False)
        Else
            lblNoSeEncontraronRemitosExternos.Visible = True
            bgsDetalle.DataSource = Nothing
        End If
    End Sub

    Private Sub dgvRemitos_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvRemitos.SelectionChanged
        If dgvRemitos.CurrentRow IsNot Nothing Then
            ' DataBoundItem is a remito because dgvRemitos is bound to a SortList(Of remito).
            RemitoActual = dgvRemitos.CurrentRow.DataBoundItem
            bgsDetalle.DataSource = New SortList(Of remito_linea)(RemitoActual.lst_RemitoLinea)
        End If
    End Sub

    ''' <summary>
    ''' Walks back to Monday and forward to Saturday. For example, Wednesday the 12th gives Monday
    ''' the 10th to Saturday the 15th. On a Sunday, desde goes back six days and hasta moves forward
    ''' six days to the next Saturday.
    ''' </summary>
    Private Sub SemanaActual()
        desde = ClsVariablesSesion.Instancia.FechaHoy
        hasta = ClsVariablesSesion.Instancia.FechaHoy
        While desde.DayOfWeek <> DayOfWeek.Monday
            desde = desde.AddDays(-1)
        End While
        While hasta.DayOfWeek <> DayOfWeek.Saturday
            hasta = hasta.AddDays(1)
        End While
    End Sub

    ''' <summary>
    ''' Shifts both ends of the current week back by 7 days, for example from Monday 10 to Saturday
    ''' 15 into Monday 3 to Saturday 8.
    ''' </summary>
    Private Sub SemanaAnterior()
        SemanaActual()
        desde = desde.AddDays(-7)
        hasta = hasta.AddDays(-7)
        BuscarRemitos()
    End Sub

    Private Sub btnAgregarRemitos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAgregarRemitos.Click
        DialogResult = Windows.Forms.DialogResult.OK
        ' The caller reads Tag as the List(Of remito) of ticked rows.
        Me.Tag = lstRemitosSeleccionados
        Me.Close()
    End Sub

    Private Sub dgvRemitos_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRemitos.CellClick
        ' A RowIndex of -1 is the header row. Calling the selection handler first makes
        ' RemitoActual and the detail grid match the clicked row.
        If e.RowIndex > -1 AndAlso e.ColumnIndex = checkRemitoCol.Index Then ' Si clickearon el check para la entrega
            dgvRemitos_SelectionChanged(sender, e)
            Dim DataItem As remito
            DataItem = dgvRemitos.CurrentRow.DataBoundItem
            ' The check is toggled by hand. A cell never set holds Nothing, which VB compares
            ' equal to False, so the first click ticks it.
            If dgvRemitos.Rows(e.RowIndex).Cells(checkRemitoCol.Index).Value = False Then
                dgvRemitos.Rows(e.RowIndex).Cells(checkRemitoCol.Index).Value = True
                lstRemitosSeleccionados.Add(DataItem)
            Else
                dgvRemitos.Rows(e.RowIndex).Cells(checkRemitoCol.Index).Value = False
                lstRemitosSeleccionados.Remove(DataItem)
            End If
        End If
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnBuscarRemitosExternos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarRemitosExternos.Click
        ' A custom range from the pickers matches no shortcut, so every link is left unvisited.
        desde = dtpDesde.Value
        hasta = dtpHasta.Value
        BuscarRemitos()
        PintarLinksDeBusquedaComoNoVisitados()
    End Sub

    ''' <summary>
    ''' This event fires when the selection changes, which ticking a box does not always do.
    ''' </summary>
    Private Sub clbSucursales_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbSucursales.SelectedValueChanged
        ActivarBusqueda()
    End Sub

    ''' <summary>
    ''' Checking an item does not always change the selection, so leaving the list re-evaluates the
    ''' checked items. The search runs again only when the checked items changed since the last
    ''' search.
    ''' </summary>
    Private Sub clbSucursales_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbSucursales.MouseLeave
        If SucursalesMarcadas() = sucursalesBuscadas Then Return
        ActivarBusqueda()
    End Sub

    ''' <summary>
    ''' Joins the checked texts in checklist order, for example "A|B" for A and B, so the same
    ''' checked set always yields the same string.
    ''' </summary>
    Private Function SucursalesMarcadas() As String
        Dim marcadas As New List(Of String)
        For Each S As String In clbSucursales.CheckedItems
            marcadas.Add(S)
        Next
        Return String.Join("|", marcadas.ToArray())
    End Function

    ''' <summary>
    ''' With at least one branch checked, enables every search control and searches at once with the
    ''' current desde and hasta. With none checked, disables them and clears both grids.
    ''' </summary>
    Private Sub ActivarBusqueda()
        If clbSucursales.CheckedItems.Count > 0 Then
            linklblHoy.Enabled = True
            linklblAyer.Enabled = True
            linklbl3Dias.Enabled = True
            linklblSemanaActual.Enabled = True
            linklblSemanaAnterior.Enabled = True
            dtpDesde.Enabled = True
            dtpHasta.Enabled = True
            btnBuscarRemitosExternos.Enabled = True
            BuscarRemitos()
        Else
            linklblHoy.Enabled = False
            linklblAyer.Enabled = False
            linklbl3Dias.Enabled = False
            linklblSemanaActual.Enabled = False
            linklblSemanaAnterior.Enabled = False
            dtpDesde.Enabled = False
            dtpHasta.Enabled = False
            btnBuscarRemitosExternos.Enabled = False
            PintarLinksDeBusquedaComoNoVisitados()
            bgsRemitos.DataSource = Nothing
            bgsDetalle.DataSource = Nothing
        End If
    End Sub
End Class
