' Handles the route-sheet search for this form: the date pickers and the state links build the
' filters, HacerBusqueda loads sheets on a background task, and BuscarHojas binds the result to
' dgvHojaRuta, narrowed by shift hours when the shift panel is visible. It also binds the receipts
' grid, either as plain receipts or as grouped rows, and maps selected rows back to receipts. The
' fields buscando and buscarDeNuevo, together with lstEstadoHR, are shared between the link
' handlers and the search. The constructor sets the default date range, and Load applies it before
' running the first search.
Imports modEstilos.Botonera
Imports modEntities
Imports modFunciones

Partial Public Class FrmAdmHojaDeRuta
    Inherits System.Windows.Forms.Form

  Private ClsEst As New modEstilos.ClsEstilo(Nothing)
  ''' <summary>
  ''' Holds the loader; BuscarHojas reads Cls.lstHojaRuta after each load completes.
  ''' </summary>
  Private Cls As New ClsHojaRuta


  ''' <summary>
  ''' Poblar la grilla de comprobantes, a partir de una lista de hojas de ruta comprobante, y según si se debe agrupar los productos.
  ''' </summary>
  ''' <param name="lstHRC"></param>
  ''' <remarks></remarks>
  Private Sub CargarGrillaComprobantesHoja(lstHRC As List(Of hoja_ruta_comprobante))
    ' Determinar si se deben agrupar los productos (e igualmente mostrar los comprobantes también)
    Me.modoAgrupado = ClsFilaLiquidacion.HayQueAgruparPorCliente(lstHRC)

    ' Armar la grilla
    If Me.modoAgrupado Then
      ' In grouped mode the grid is bound to ClsFilaLiquidacion rows keyed by client, so a row's
      ' DataBoundItem can be a group header; HRCDeFila handles both kinds of row.
      Me.dgvComprobantesHoja.DataSource = ClsFilaLiquidacion.ArmarFilas(lstHRC, AddressOf ClsFilaLiquidacion.ArmarClaveCliente)
    Else
      ' In ungrouped mode each grid row is bound directly to a receipt.
      Me.dgvComprobantesHoja.DataSource = New SortList(Of hoja_ruta_comprobante)(lstHRC)
    End If

  End Sub

  ''' <summary>
  ''' Retornar la HRC asociada a la fila. Puede ser nula, si se trata de pedir de la fila de cabecera de un grupo.
  ''' </summary>
  ''' <param name="row"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function HRCDeFila(row As DataGridViewRow) As hoja_ruta_comprobante
    ' A null row or one with no bound item yields Nothing instead of raising an error.
    If row Is Nothing OrElse row.DataBoundItem Is Nothing Then
      Return Nothing
    End If

    ' Si la fila ya tiene una HRC, mostrar esa. Caso contrario, podría ser fila de cabecera o una fila de liquidación
    If TypeOf row.DataBoundItem Is hoja_ruta_comprobante Then
      Return CType(row.DataBoundItem, hoja_ruta_comprobante)

    Else
      ' TryCast gives Nothing for any other bound type, and that case also returns Nothing.
      Dim fila_liq As ClsFilaLiquidacion = TryCast(row.DataBoundItem, ClsFilaLiquidacion)
      If fila_liq Is Nothing OrElse fila_liq.EsCabecera Then
        Return Nothing
      Else
        Return fila_liq.HRC
      End If

    End If

  End Function

  ''' <summary>
  ''' Collects the receipts of the selected rows and skips header and unbound rows, so the list can
  ''' be empty even when rows are selected.
  ''' </summary>
  Private Function HRCsSeleccionados() As List(Of hoja_ruta_comprobante)
    Dim ret As New List(Of hoja_ruta_comprobante)

    For Each fila As DataGridViewRow In Me.dgvComprobantesHoja.SelectedRows()
      Dim hrc As hoja_ruta_comprobante = HRCDeFila(fila)
      If hrc IsNot Nothing Then
        ret.Add(hrc)
      End If
    Next

    Return ret
  End Function

  Public Sub New()
    InitializeComponent()

    ' Default range is today to ten days later, for example the 1st to the 11th; Load copies these
    ' values into the pickers.
    Me.desde = ClsMain.FechaHoy
    Me.hasta = ClsMain.FechaHoy.AddDays(10)
  End Sub

  Public Sub Iniciar()
    ' Runs the Load handler directly, which applies styles, dates and filters and then searches.
    FrmAdmHojaDeRuta_Load(Me, Nothing)
  End Sub

  Public ReadOnly Property Pestaña() As TabPage
    Get
      ' The tab-change handler casts this page's Parent to a TabControl, so the page must sit
      ' inside one.
      Return Me.tabHojaRuta
    End Get
  End Property

  Private modoAgrupado As Boolean = False
  Private moviendoSeleccion As Boolean = False ' Bandera para evitar eventos anidados en la columna de LiquidadoBulto
  ''' <summary>
  ''' BuscarHojas sets this for the whole search; re-entrant calls made through DoEvents see it and
  ''' only set buscarDeNuevo.
  ''' </summary>
  Private buscando As Boolean = False ' Hay una búsqueda de hojas en curso
  Private buscarDeNuevo As Boolean = False ' Se pidió otra búsqueda mientras había una en curso

  Private Sub FrmAdmHojaDeRuta_Load(sender As Object, e As System.EventArgs) Handles Me.Load
    Dim col1 As Date
    Dim col2 As Date

    ClsEst.AplicarEstilo(Me, False)
    ColocarHotKeys(False)
    Me.fuente = dgvHojaRuta.DefaultCellStyle.Font
    Me.dgvHojaRuta.AutoGenerateColumns = False
    Me.dgvComprobantesHoja.AutoGenerateColumns = False
    Me.dgvDetalle.AutoGenerateColumns = False

    ' A Date field that was never set compares equal to Nothing; in that case the range comes from
    ' the picker, with the end computed by Cls.get_LastDay one month ahead.
    If Me.desde = Nothing Then
      Me.desde = Me.dtpDesdeHoja.Value
      Me.hasta = Cls.get_LastDay(Me.dtpHastaHoja.Value.AddMonths(1))
    End If

    Me.dtpDesdeHoja.Value = Me.desde
    Me.dtpHastaHoja.Value = Me.hasta

    Me.spcDchaAbajo.Panel1Collapsed = True
    Me.spcDetalleBulto.Panel2Collapsed = True

    Me.pnlTurnos.Visible = True
    ' Default shift runs from 08:00 to 20:00 on the session date; BuscarHojas compares only the
    ' hour parts.
    col1 = ClsVariablesSesion.Instancia.FechaHora.Date + TimeSpan.FromHours(8)
    col2 = ClsVariablesSesion.Instancia.FechaHora.Date + TimeSpan.FromHours(20)
    Me.dtpTurnoDesde.Value = col1
    Me.dtpTurnoHasta.Value = col2

    ' Initial filter is "todas", and Load finishes by running a search with it.
    Me.lstEstadoHR.Add("todas")

    btnBuscarHoja_Click(Nothing, Nothing)
  End Sub

  Private Sub ColocarHotKeys(ByVal agregarTodo As Boolean)
    ' True also turns on key handling and the basic hot keys; false only registers the NUEVA key
    ' for the new-sheet button.
    If agregarTodo Then
      Me.ClsEst.ManejarKeyDown(Me.tabHojaRuta.FindForm, True)
      Me.ClsEst.HotKeysBasicas(Me.tabHojaRuta, Me.tabHojaRuta.FindForm)
    End If
    Me.ClsEst.AddHotKey(Me.tabHojaRuta.FindForm, Me.btnNuevaHR, "NUEVA", "Hoja de Ruta")
  End Sub

  Private Sub QuitarHotKeys()
    Me.ClsEst.ManejarKeyDown(Me.tabHojaRuta.FindForm, False)
  End Sub

  Public Sub tbcPestanias_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tbcPestanias.SelectedIndexChanged
    Dim pestania As TabControl = CType(Me.tabHojaRuta.Parent, TabControl)
    ' Coming back to this tab refreshes the search and restores the hot keys; leaving it turns key
    ' handling off.
    If pestania.SelectedTab Is Me.tabHojaRuta Then
      btnBuscarHoja_Click(Nothing, Nothing)
      ColocarHotKeys(True)
    Else
      QuitarHotKeys()
    End If
  End Sub

  Private Sub BuscarHojas()
    ' An inverted range marks both pickers and skips the search; a valid range clears both marks.
    If Me.dtpDesdeHoja.Value > Me.dtpHastaHoja.Value Then
      Me.ErrorProvider1.SetError(Me.dtpDesdeHoja, "Fecha desde debe ser menor o igual que fecha hasta")
      Me.ErrorProvider1.SetError(Me.dtpHastaHoja, "Fecha desde debe ser menor o igual que fecha hasta")
      Exit Sub
    Else
      Me.ErrorProvider1.SetError(Me.dtpDesdeHoja, Nothing)
      Me.ErrorProvider1.SetError(Me.dtpHastaHoja, Nothing)
    End If

    ' While HacerBusqueda pumps events, a link click can call here again; it only flags a repeat.
    ' The loop below then runs one more search with the current pickers and filters, so clicking
    ' two links during a load gives one extra search, not two nested ones.
    If buscando Then
      buscarDeNuevo = True
      Exit Sub
    End If
    Dim barra As New Form
    buscando = True
    Try
      barra = FuncUtiles.CargarBarraDeProgreso()

      Do
        buscarDeNuevo = False
        HacerBusqueda()
      Loop While buscarDeNuevo

      FuncUtiles.CerrarBarraDeProgreso(barra)
    Catch ex As Exception
      FuncUtiles.CerrarBarraDeProgreso(barra)
      MessageBox.Show(ex.GetBaseException().Message)
      ' After a failure the grid binding below is skipped, so the previous rows stay on screen.
      Exit Sub
    Finally
      ' Reset even on error so the next request is not swallowed as a repeat.
      buscando = False
    End Try

    If Cls.lstHojaRuta.Count <> 0 Then
      If Me.pnlTurnos.Visible Then
        ' Compares hours only: with a window of 08:00 to 20:00, a sheet starting at 07:30 is
        ' dropped (7 < 8), while one whose additional end time is 20:45 is kept (20 <= 20).
        Me.dgvHojaRuta.DataSource = New SortList(Of hoja_ruta) _
          ((From di In Cls.lstHojaRuta Where _
             di.fechahora.Hour >= Me.dtpTurnoDesde.Value.Hour And _
             di.vFechaHoraHRHastaAdic.Hour <= Me.dtpTurnoHasta.Value.Hour).ToList())
      Else
        Me.dgvHojaRuta.DataSource = New SortList(Of hoja_ruta)(Cls.lstHojaRuta)
      End If
    Else
      Me.dgvHojaRuta.DataSource = Nothing
    End If

    ' Calls the selection handler by hand so views that depend on the selected sheet follow the
    ' new binding.
    Me.dgvHojaRuta_SelectionChanged(Nothing, Nothing)

    ' Ordenar por numero de hoja de ruta
    Me.dgvHojaRuta.Sort(colNumeroHojaRuta, ComponentModel.ListSortDirection.Descending)
    Me.dgvHojaRuta.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
  End Sub

  Private Sub HacerBusqueda()
    ' Control values are read here on the UI thread, and the state list is copied, so the task
    ' never touches controls and later clicks cannot change the list it reads.
    Dim desdeHoja As Date = Me.dtpDesdeHoja.Value
    Dim hastaHoja As Date = Me.dtpHastaHoja.Value
    Dim estados As New List(Of String)(Me.lstEstadoHR)
    Dim t As New Threading.Tasks.Task(Sub()
                                        Cls.CargarHojas(desdeHoja, hastaHoja, _
                                                        estados, True)
                                      End Sub)
    t.Start()

    ' Pumps messages while waiting to keep the UI responsive; a faulted task rethrows its
    ' AggregateException, which BuscarHojas catches and reports through GetBaseException.
    While t.Status <> Threading.Tasks.TaskStatus.RanToCompletion
      Application.DoEvents()
      If t.IsFaulted Then
        Throw t.Exception
      End If
    End While

  End Sub

  ''' <summary>
  ''' State keywords passed to CargarHojas; "todas" is removed whenever a specific state is chosen.
  ''' </summary>
  Dim lstEstadoHR As New List(Of String)


  Private Sub lklTodas_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklTodas.LinkClicked
    ' Exclusive choice: the chosen link is shown bold at size 9, the others regular at size 8.
    Me.lklTodas.Font = New Drawing.Font("Verdana", 9, FontStyle.Bold)
    Me.lklNuevas.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
    Me.lklDespachadas.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
    Me.lklLiquidadas.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
    Me.lklDescargadas.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
    Me.lstEstadoHR.Clear()
    Me.lstEstadoHR.Add("todas")
    BuscarHojas()
  End Sub

  Private Sub lklNuevas_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklNuevas.LinkClicked
    ' When the parameter is "1", each state link toggles on or off, with LinkVisited as its flag,
    ' and the chosen states combine: clicking Nuevas and then Despachadas gives ["nuevas",
    ' "despachadas"]. Otherwise the choice is exclusive.
    If parametro.GetValor("FILTROS NO EXCLUYENTES HR", 0, _
                          "Filtro Nuevas, Despachadas, Descargadas, etc NO excluyentes (como en OP)") = "1" Then

      If Me.lklNuevas.LinkVisited Then
        Me.lklNuevas.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
        Me.lklNuevas.LinkVisited = False
        If Me.lstEstadoHR.Count > 0 Then Me.lstEstadoHR.Remove("nuevas")
      Else
        Me.lklNuevas.LinkVisited = True
        Me.lklNuevas.Font = New Drawing.Font("Verdana", 9, FontStyle.Bold)
        Me.lstEstadoHR.Add("nuevas")
      End If

    Else
      Me.lklNuevas.Font = New Drawing.Font("Verdana", 9, FontStyle.Bold)
      Me.lklTodas.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
      Me.lklDespachadas.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
      Me.lklLiquidadas.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
      Me.lklDescargadas.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
      Me.lstEstadoHR.Clear()
      Me.lstEstadoHR.Add("nuevas")
    End If

    ' Turning off the last toggled state leaves an empty list, and that empty list is still
    ' searched.
    If Me.lstEstadoHR.Count > 0 Then Me.lstEstadoHR.Remove("todas")
    BuscarHojas()
  End Sub

  Private Sub lklDespachadas_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklDespachadas.LinkClicked
    ' Same toggle or exclusive logic as Nuevas, applied to "despachadas".
    If parametro.GetValor("FILTROS NO EXCLUYENTES HR", 0, _
                          "Filtro Nuevas, Despachadas, Descargadas, etc NO excluyentes (como en OP)") = "1" Then

      If Me.lklDespachadas.LinkVisited Then
        Me.lklDespachadas.LinkVisited = False
        Me.lklDespachadas.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
        If Me.lstEstadoHR.Count > 0 Then Me.lstEstadoHR.Remove("despachadas")
      Else
        Me.lklDespachadas.LinkVisited = True
        Me.lklDespachadas.Font = New Drawing.Font("Verdana", 9, FontStyle.Bold)
        Me.lstEstadoHR.Add("despachadas")
      End If

    Else
      Me.lklDespachadas.Font = New Drawing.Font("Verdana", 9, FontStyle.Bold)
      Me.lklTodas.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
      Me.lklNuevas.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
      Me.lklLiquidadas.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
      Me.lklDescargadas.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
      Me.lstEstadoHR.Clear()
      Me.lstEstadoHR.Add("despachadas")
    End If

    If Me.lstEstadoHR.Count > 0 Then Me.lstEstadoHR.Remove("todas")
    BuscarHojas()
  End Sub

End Class
