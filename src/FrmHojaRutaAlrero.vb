' Lets the user search route sheets within a date range, pick one to list its receipts, and plot
' visit and client locations on a map. It can then overwrite a client branch's stored location
' with the visited point. Search runs Cls.CargarHojasRutaAlrero on a background task while the UI
' thread pumps events, then binds Cls.lstHojaRuta to dgvHojasRuta. Selecting a sheet stores it in
' Cls.hojaDeRuta, binds its receipts and draws markers for all of them; selecting a receipt stores
' Cls.HojaRutaComprobante and redraws only that receipt's markers. Both selection handlers end
' with MostrarSeccionUbicacion, which reads the selected receipt to show or hide the location
' panel.
Imports modEntities
Imports modFunciones
Imports modImagenes
Imports modRecursos
Imports modServicios
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET
Imports GMap.NET.MapProviders

Public Class FrmHojaRutaAlrero
    ''' <summary>
    ''' Holds the loaded sheets, the selected sheet and receipt, and the transaction used when
    ''' saving; the handlers communicate through these selections.
    ''' </summary>
    Private Cls As New ClsHojaRuta
    ''' <summary>
    ''' Single overlay reused for every redraw; it is cleared before new markers are added, so only
    ''' the current selection's markers are visible.
    ''' </summary>
    Private capaPuntos As GMapOverlay
    Private colBack, colSelBack As Color
    Private ttMyMap As ToolTip
    Private gMarkerSel As GMarkerGoogle
    Private FLAG_TIMER = 0
    ''' <summary>
    ''' Map center used at load and whenever the current selection yields no markers.
    ''' </summary>
    Private PuntoDefecto As New PointLatLng(-27.4711, -58.8403)
    ''' <summary>
    ''' Init
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmHojaRutaAlrero_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Styles run before map setup; this also collapses the location panel, so it stays hidden
        ' until a receipt is selected.
        AplicarEstilos()

        gMarkerSel = Nothing

        ' The overlay is created here, before any selection can fire; CargarPuntosComprobanteHR
        ' exits early if it is still Nothing.
        capaPuntos = New GMapOverlay("Markers")
        With myMap
            .MapProvider = GoogleMapProvider.Instance
            .DragButton = MouseButtons.Left
            .Overlays.Add(capaPuntos)
            .Position = PuntoDefecto
        End With

        ' Clears the initial selection so no receipt is treated as chosen at startup.
        dgvComprobantesHoja.ClearSelection()
    End Sub

    ''' <summary>
    ''' Interfaz
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AplicarEstilos()
        modEstilos.ClsEstilo.AplicarEstilo(Me, modEntities.ClsVariablesSesion.Instancia)

        btnBuscar.Image = My.Resources.buscar
        ' The red "V" and green "C" images match the visit and client marker images drawn on the
        ' map, acting as a legend.
        picUbicacionVisitada.Image = ClsImgDinamica.getPlaceHolder(Color.FromArgb(255, 0, 0), "V")
        picUbicacionCliente.Image = ClsImgDinamica.getPlaceHolder(Color.FromArgb(0, 255, 0), "C")
        SplitContainerHRCyUbicacion.Panel2Collapsed = True
    End Sub

    ''' <summary>
    ''' Interfaz
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ModificarEstiloRow()
        ' Rows whose client latitude differs from the visited latitude turn red and equal ones
        ' white; only latitude is compared.
        If dgvComprobantesHoja.Rows.Count > 0 Then
            For Each row As DataGridViewRow In dgvComprobantesHoja.Rows
                If row.Cells("clmLatCliente").Value <> row.Cells("clmVisited_lat").Value Then
                    row.DefaultCellStyle.ForeColor = Color.Red
                Else
                    row.DefaultCellStyle.ForeColor = Color.White
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Interfaz
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MostrarSeccionUbicacion()
        ' The panel opens only for a receipt with a positive id; otherwise it collapses and the
        ' address label is emptied.
        If Cls.HojaRutaComprobante.id > 0 Then
            SplitContainerHRCyUbicacion.Panel2Collapsed = False
            lblDireccionCliente.Text = String.Format("Dirección: {0}.", Cls.HojaRutaComprobante.vDireccCliente)

            ' A zero in either coordinate counts as no recorded visit, e.g. lat -27.47 with lng 0
            ' gives False.
            Dim hasUbicacionVisita = If(Cls.HojaRutaComprobante.vVisitedLatAdic = 0 OrElse Cls.HojaRutaComprobante.vVisitedLngAdic = 0, False, True)
            ' Counts as changed when the branch has no stored point or either stored coordinate
            ' differs from the visited one.
            Dim ubicacionCambio = If(Cls.HojaRutaComprobante.Cliente_sucursal.punto Is Nothing OrElse Not Cls.HojaRutaComprobante.Cliente_sucursal.punto.latitud = Cls.HojaRutaComprobante.vVisitedLatAdic OrElse Not Cls.HojaRutaComprobante.Cliente_sucursal.punto.longitud = Cls.HojaRutaComprobante.vVisitedLngAdic, True, False)
            ' Enabled only when a visit exists and differs from the stored point; a stored point
            ' equal to the visit leaves the button disabled.
            btnEstablecerUbicacion.Enabled = ubicacionCambio And hasUbicacionVisita
        Else
            SplitContainerHRCyUbicacion.Panel2Collapsed = True
            lblDireccionCliente.Text = ""
            dgvComprobantesHoja.AutoSize = True
        End If
    End Sub

#Region "Búsqueda"
    ''' <summary>
    ''' Búsqueda de hojas de rutas
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Buscar()
        ' The load runs on a worker task so the progress bar can show; on error the bar is closed
        ' and the exception rethrown, faulting the task.
        Dim task = New Task(Sub()
                                Dim barra = New Form
                                Try
                                    barra = FuncUtiles.CargarBarraDeProgreso
                                    Cls.CargarHojasRutaAlrero(dtpDesde.Value, dtpHasta.Value)
                                    FuncUtiles.CerrarBarraDeProgreso(barra)
                                Catch ex As Exception
                                    FuncUtiles.CerrarBarraDeProgreso(barra)
                                    Throw ex
                                End Try
                            End Sub)
        task.Start()
        ' Pumps messages until the task finishes; a faulted task ends the loop by throwing its
        ' aggregated exception to btnBuscar_Click.
        While task.Status <> TaskStatus.RanToCompletion
            Application.DoEvents()
            If task.IsFaulted Then
                Throw task.Exception
            End If
        End While
    End Sub

    ''' <summary>
    ''' Evento btnBuscar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Try
            Buscar()
        Catch ex As Exception
            MessageBox.Show($"No se pudo realizar la búsqueda.{vbCrLf}Código: {ex.Message}", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' Rebinding runs even after a failed search, so the grid shows whatever lstHojaRuta holds
        ' at that point.
        dgvHojasRuta.DataSource = New SortList(Of hoja_ruta)(Cls.lstHojaRuta)
    End Sub
#End Region

    ''' <summary>
    ''' Evento de selection de dgvHojaRuta
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub dgvHojasRuta_SelectionChanged(sender As Object, e As EventArgs) Handles dgvHojasRuta.SelectionChanged
        ' CurrentRow is checked because it can be Nothing on an empty grid or while rebinding.
        If dgvHojasRuta.RowCount <> 0 AndAlso dgvHojasRuta.CurrentRow IsNot Nothing Then
            Cls.hojaDeRuta = dgvHojasRuta.CurrentRow.DataBoundItem
            dgvComprobantesHoja.DataSource = New SortList(Of hoja_ruta_comprobante)(Cls.hojaDeRuta.lstHojaRutaComprobante)
            ' ClearSelection raises the receipt handler, which clears the overlay; drawing the
            ' sheet's markers afterwards keeps them from being wiped.
            dgvComprobantesHoja.ClearSelection()
            CargarPuntosHojaRuta()
        Else
            Cls.hojaDeRuta = Nothing
            dgvComprobantesHoja.DataSource = Nothing
        End If
        ' Refreshes the location panel for whatever receipt is selected after the sheet changes.
        MostrarSeccionUbicacion()
    End Sub

    ''' <summary>
    ''' Evento de selection en comprobantes de la Hoja de Ruta
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub dgvComprobantesHoja_SelectionChanged(sender As Object, e As EventArgs) Handles dgvComprobantesHoja.SelectionChanged
        ' Requires a selected row, not just a CurrentRow, so the ClearSelection calls elsewhere
        ' count as having no receipt.
        If dgvComprobantesHoja.RowCount <> 0 AndAlso dgvComprobantesHoja.CurrentRow IsNot Nothing AndAlso dgvComprobantesHoja.SelectedRows.Count > 0 Then
            With dgvComprobantesHoja.CurrentRow
                Cls.HojaRutaComprobante = CType(.DataBoundItem, hoja_ruta_comprobante)
                CargarPuntosComprobanteHR()
            End With
        Else
            Cls.HojaRutaComprobante = Nothing
            ' With no receipt selected the map is emptied; sheet-wide markers return only when
            ' CargarPuntosHojaRuta runs again.
            capaPuntos.Clear()
        End If
        MostrarSeccionUbicacion()
    End Sub

    ''' <summary>
    ''' Botón de establecer ubicación
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnEstablecerUbicacion_Click(sender As Object, e As EventArgs) Handles btnEstablecerUbicacion.Click
        ' The zone comes from the visited coordinates; if it differs from the branch's zone, the
        ' confirmation also names the new zone.
        Dim punto = zona.getZona(Cls.HojaRutaComprobante.vVisitedLatAdic, Cls.HojaRutaComprobante.vVisitedLngAdic)
        Dim msg As String = "¿Está seguro de que desea actualizar la ubicación del cliente con el punto de la visita?"
        If punto.id <> Cls.HojaRutaComprobante.Cliente_sucursal.zona_id Then msg += $" Se actualizará a la zona {punto.nombre}."
        ' Button2 makes No the default answer.
        If MessageBox.Show(msg, "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Dim result As Boolean = False
            ' The transaction opens before the update; it is committed on success and rolled back
            ' on any exception, so a failed update saves nothing.
            Cls.IniciarTrn()
            Try
                Cls.ActualizarUbicacionConPuntoVisita(punto)
                Cls.gettrn.Commit()
                result = True
            Catch ex As Exception
                Cls.gettrn.Rollback()
                MessageBox.Show(My.Resources.ERROR_GUARDAR & vbCrLf & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
            If result Then
                MessageBox.Show(My.Resources.EXITO_GUARDAR & vbCrLf, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Rebinding rebuilds the grid rows from the sheet's receipt list so the updated
                ' location values are shown.
                dgvComprobantesHoja.DataSource = New SortList(Of hoja_ruta_comprobante)(Cls.hojaDeRuta.lstHojaRutaComprobante)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws markers for every receipt of the selected sheet: a red visit marker when both visited
    ''' coordinates are nonzero and a green client marker when the branch has a stored point. Each
    ''' marker's Tag holds its receipt.
    ''' </summary>
    Private Sub CargarPuntosHojaRuta()
        capaPuntos.Clear()
        Dim marker As GMarkerGoogle
        For Each hrComp In Cls.hojaDeRuta.lstHojaRutaComprobante.FindAll(Function(x As hoja_ruta_comprobante) As Boolean
                                                                             Return Not String.IsNullOrWhiteSpace(x.vVisitedLatAdic) AndAlso
                                            Not String.IsNullOrWhiteSpace(x.vVisitedLngAdic)
                                                                         End Function)
            ' Same zero rule as MostrarSeccionUbicacion: a receipt without a visit still gets its
            ' client marker below.
            If Not hrComp.vVisitedLatAdic = 0 AndAlso Not hrComp.vVisitedLngAdic = 0 Then
                marker = New GMarkerGoogle(New PointLatLng(hrComp.vVisitedLatAdic, hrComp.vVisitedLngAdic), DirectCast(ClsImgDinamica.getPlaceHolder(Color.FromArgb(255, 0, 0), "V"), Bitmap))
                marker.ToolTipMode = MarkerTooltipMode.OnMouseOver
                marker.ToolTipText = $"{vbCrLf}Ubicación Visita: {vbCrLf}Nombre: {hrComp.v_ClienteAyN} {vbCrLf}Dirección:{hrComp.vDireccCliente}{vbCrLf}"
                marker.Tag = hrComp
                capaPuntos.Markers.Add(marker)
            End If
            'Agregar marcador del cliente
            If Not hrComp.Cliente_sucursal.punto Is Nothing Then
                marker = New GMarkerGoogle(New PointLatLng(hrComp.Cliente_sucursal.punto.latitud, hrComp.Cliente_sucursal.punto.longitud), DirectCast(ClsImgDinamica.getPlaceHolder(Color.FromArgb(0, 255, 0), "C"), Bitmap))
                marker.ToolTipMode = MarkerTooltipMode.OnMouseOver
                marker.ToolTipText = $"{vbCrLf}Ubicación del Cliente: {vbCrLf}Nombre: {hrComp.v_ClienteAyN} {vbCrLf}Dirección:{hrComp.vDireccCliente}{vbCrLf}"
                marker.Tag = hrComp
                capaPuntos.Markers.Add(marker)
            End If
        Next

        With myMap
            ' Re-adds the overlay only if it is no longer on the map; Load normally added it
            ' already.
            If Not .Overlays.Contains(capaPuntos) Then .Overlays.Add(capaPuntos)
            ' With markers present the map zooms to fit them all, e.g. a sheet whose only point is
            ' one client location centers on it; with none it returns to the default point.
            If capaPuntos.Markers.Count > 0 Then
                .Position = capaPuntos.Markers.FirstOrDefault.Position
                .ZoomAndCenterMarkers(capaPuntos.Id)
            Else
                .Position = PuntoDefecto
            End If
        End With
    End Sub

    ''' <summary>
    ''' Redraws only the selected receipt: the client marker first, then the visit marker, so the
    ''' first marker is the client's when one exists.
    ''' </summary>
    Private Sub CargarPuntosComprobanteHR()
        ' Guards against the selection event firing before Load creates the overlay.
        If capaPuntos Is Nothing Then Exit Sub
        capaPuntos.Clear()
        With Cls.HojaRutaComprobante
            'Agregar marcador del cliente
            Dim marker As Object
            If Not .Cliente_sucursal.punto Is Nothing Then
                marker = New GMarkerGoogle(New PointLatLng(.Cliente_sucursal.punto.latitud, .Cliente_sucursal.punto.longitud), DirectCast(ClsImgDinamica.getPlaceHolder(Color.FromArgb(0, 255, 0), "C"), Bitmap))
                marker.ToolTipMode = MarkerTooltipMode.OnMouseOver
                marker.ToolTipText = $"{vbCrLf}Ubicación del Cliente: {vbCrLf}Nombre: {.v_ClienteAyN} {vbCrLf}Dirección:{.vDireccCliente}{vbCrLf}"
                marker.Tag = Cls.HojaRutaComprobante
                capaPuntos.Markers.Add(marker)
            End If
            'Agregar marcador de la Visita
            If Not .vVisitedLatAdic = 0 AndAlso Not .vVisitedLngAdic = 0 Then
                marker = New GMarkerGoogle(New PointLatLng(.vVisitedLatAdic, .vVisitedLngAdic), DirectCast(ClsImgDinamica.getPlaceHolder(Color.FromArgb(255, 0, 0), "V"), Bitmap))
                marker.ToolTipMode = MarkerTooltipMode.OnMouseOver
                marker.ToolTipText = $"{vbCrLf}Ubicación Visita: {vbCrLf}Nombre: {.v_ClienteAyN} {vbCrLf}Dirección:{.vDireccCliente}{vbCrLf}"
                marker.Tag = Cls.HojaRutaComprobante
                capaPuntos.Markers.Add(marker)
            End If
        End With

        With myMap
            If Not .Overlays.Contains(capaPuntos) Then .Overlays.Add(capaPuntos)
            If capaPuntos.Markers.Count > 0 Then
                ' Starts at the first marker (the client's when present) before zooming to fit
                ' both points.
                .Position = capaPuntos.Markers.FirstOrDefault.Position
                .ZoomAndCenterMarkers(capaPuntos.Id)
            Else
                .Position = PuntoDefecto
            End If
        End With
    End Sub
End Class
