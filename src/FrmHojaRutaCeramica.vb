' Windows Forms screen that creates a new hoja_ruta or edits one passed to a constructor, keeping
' all working state in the ClsHojaRuta instance Cls and showing its lists through one
' BindingSource per grid or combo. Load styles the form and calls one of the two
' SetearFrmHojaDeRuta overloads, which fill the combos, zones, date and, when editing, the
' remitos. Ticking zones reloads the pending orden_entrega rows; ticking an order, changing a line
' quantity or adding or removing a remito goes through Cls and is followed by ResetBindings on the
' summary. Saving and anulling a remito run between Cls.IniciarTrn and a Commit or Rollback on
' Cls.gettrn.
Imports modEntities
Imports modFunciones
Imports modFunciones.FuncUtiles
Public Class FrmHojaRutaCeramica

    ''' <summary>
    ''' Shared by every handler: holds the sheet being edited, the edit flag, the date, the current
    ''' order, line and remito, and every list the grids show.
    ''' </summary>
    Dim Cls As New ClsHojaRuta

    ''' <summary>
    ''' Each BindingSource is bound once to its control; on reload only its DataSource is swapped
    ''' for a new SortList over the matching Cls list.
    ''' </summary>
    Dim bgsOrdenesDeEntrega As New BindingSource
    Dim bgsDetalleOE As New BindingSource
    Dim bgsRemitos As New BindingSource
    Dim bgsResumen As New BindingSource
    Dim bgsChoferes As New BindingSource
    Dim bgsVehiculos As New BindingSource
    Dim bgsZonas As New BindingSource

    ''' <summary>
    ''' Hold dgvOE's default ForeColor and SelectionForeColor as read on Load; rows tinted
    ''' GreenYellow by the summary selection are set back to these two colours.
    ''' </summary>
    Dim colBack As System.Drawing.Color
    Dim colSelBack As System.Drawing.Color

    ''' <summary>
    ''' Nothing means a new sheet; otherwise the given hoja_ruta is edited in place and the save
    ''' button reads "Modificar". This overload leaves ClsVariablesSesion.Instancia as it already
    ''' is, and Load reads it.
    ''' </summary>
    Public Sub New(Optional ByVal HojaDeRuta As hoja_ruta = Nothing)

        InitializeComponent()

        If HojaDeRuta Is Nothing Then
            Cls.hojaDeRuta = New hoja_ruta
            Cls.ModificarHojaDeRuta = False
        Else
            Cls.hojaDeRuta = HojaDeRuta
            Cls.ModificarHojaDeRuta = True


            btnGuardar.Text = "Modificar"
        End If

    End Sub
    ''' <summary>
    ''' Same as the other constructor, but first replaces the shared session instance, so every
    ''' later reader of ClsVariablesSesion.Instancia sees varSesion.
    ''' </summary>
    Public Sub New(varSesion As modEntities.ClsVariablesSesion, Optional ByVal HojaDeRuta As hoja_ruta = Nothing)
        InitializeComponent()
        ClsVariablesSesion.Instancia = varSesion

        If HojaDeRuta Is Nothing Then
            Cls.hojaDeRuta = New hoja_ruta
            Cls.ModificarHojaDeRuta = False
        Else
            Cls.hojaDeRuta = HojaDeRuta
            Cls.ModificarHojaDeRuta = True


            btnGuardar.Text = "Modificar"
        End If

    End Sub

    Private Sub FrmHojaRutaCeramica_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        modEstilos.ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)

        ' Captured before any row is tinted, so they are the grid's real defaults.
        colBack = dgvOE.DefaultCellStyle.ForeColor
        colSelBack = dgvOE.DefaultCellStyle.SelectionForeColor

        ' Only the designer columns are shown; this must be set before SetearFrmHojaDeRuta assigns
        ' the DataSources.
        Me.dgvOE.AutoGenerateColumns = False
        Me.dgvDetalleOE.AutoGenerateColumns = False
        Me.dgvResumen.AutoGenerateColumns = False
        Me.dgvRemitos.AutoGenerateColumns = False

        Me.dgvZonas.AutoGenerateColumns = False
        If Cls.ModificarHojaDeRuta = False Then
            Me.SetearFrmHojaDeRuta()
        Else
            Me.SetearFrmHojaDeRuta(Cls.hojaDeRuta)
        End If


        ' Orders are listed by client, ascending.
        dgvOE.Sort(clienteOECol, System.ComponentModel.ListSortDirection.Ascending)
    End Sub


    ''' <summary>
    ''' New-sheet setup. CargarZonas runs first so every zone tick is False when the date change
    ''' below triggers the first order load.
    ''' </summary>
    Private Sub SetearFrmHojaDeRuta()

        Me.CargarZonas()
        Dim hr = New hoja_ruta

        ' The number shown is the session branch number and hr.ReturnLastNro, passed through
        ' CerosAIzq with widths 4 and 8 and the fill "0", joined by a dash.
        Me.tbxNroHojaRuta.Text = CerosAIzq(ClsVariablesSesion.Instancia.Sucursal.nro, 4, "0", True) & "-" & CerosAIzq(hr.ReturnLastNro, 8, "0", True)


        ' The combo is bound to the BindingSource before the list arrives, and DisplayMember and
        ' ValueMember are set after it.
        Me.cbxVehiculo.DataSource = bgsVehiculos
        Cls.CargarVehiculos()
        bgsVehiculos.DataSource = New modEntities.SortList(Of vehiculo)(Cls.lstVehiculos)

        Me.cbxVehiculo.DisplayMember = "v_Descripcion"
        Me.cbxVehiculo.ValueMember = "id"

        Me.cbxChofer.DataSource = bgsChoferes
        Cls.CargarChoferes()
        bgsChoferes.DataSource = New modEntities.SortList(Of personal)(Cls.lstChoferes)

        Me.cbxChofer.DisplayMember = "ApellidoYNombre"
        Me.cbxChofer.ValueMember = "id"

        ' Bound before the date is set, because setting dtpFecha.Value raises ValueChanged, which
        ' loads the pending orders into bgsOrdenesDeEntrega.
        Me.dgvOE.DataSource = bgsOrdenesDeEntrega
        Me.dtpFecha.Value = ClsVariablesSesion.Instancia.FechaHoy

        Me.dgvDetalleOE.DataSource = bgsDetalleOE
        ' The remitos panel stays hidden for a new sheet until external remitos are added.
        Me.SplitContainer3.Panel2Collapsed = True

        Me.dgvResumen.DataSource = bgsResumen
        bgsResumen.DataSource = New modEntities.SortList(Of resumen_producto)(Cls.lstResumenProductos)

    End Sub
    ''' <summary>
    ''' Edit setup: the same bindings as the new-sheet overload, plus preselecting the sheet's
    ''' vehicle and chofer, a fixed date and the sheet's remitos.
    ''' </summary>
    Private Sub SetearFrmHojaDeRuta(ByVal hr As hoja_ruta)
        Me.tbxNroHojaRuta.Text = Cls.hojaDeRuta.nro

        Me.cbxVehiculo.DataSource = bgsVehiculos
        Cls.CargarVehiculos()
        bgsVehiculos.DataSource = New modEntities.SortList(Of vehiculo)(Cls.lstVehiculos)

        Me.cbxVehiculo.DisplayMember = "v_Descripcion"
        Me.cbxVehiculo.ValueMember = "id"
        ' Moves the combo to the vehicle whose id matches the sheet's, using its index in
        ' Cls.lstVehiculos.
        bgsVehiculos.Position = Cls.lstVehiculos.FindIndex(Function(x) _
                                                                x.id = hr.Vehiculo.id)

        Me.cbxChofer.DataSource = bgsChoferes
        Cls.CargarChoferes()
        bgsChoferes.DataSource = New modEntities.SortList(Of personal)(Cls.lstChoferes)

        Me.cbxChofer.DisplayMember = "ApellidoYNombre"
        Me.cbxChofer.ValueMember = "id"
        bgsChoferes.Position = Cls.lstChoferes.FindIndex(Function(x) _
                                                               x.id = hr.Chofer.id)

        Me.CargarZonas()

        Me.dgvOE.DataSource = bgsOrdenesDeEntrega
        ' Setting the date still raises ValueChanged and reloads the orders with no zone ticked;
        ' the picker is then locked so the date of an existing sheet cannot be changed.
        Me.dtpFecha.Value = hr.fechahora
        Me.dtpFecha.Enabled = False

        Me.dgvDetalleOE.DataSource = bgsDetalleOE
        Me.SplitContainer3.Panel2Collapsed = False

        Me.dgvRemitos.DataSource = bgsRemitos
        ' The remito grid is bound before loading, so the loaded remitos appear at once.
        Me.CargarRemitosDeHojaDeRuta()

        Me.dgvResumen.DataSource = bgsResumen
        bgsResumen.DataSource = New modEntities.SortList(Of resumen_producto)(Cls.lstResumenProductos)

    End Sub

    ''' <summary>
    ''' Loads the sheet's remitos into the grid first, then hands them to Cls.AgregarRemitos and
    ''' refreshes the summary so it includes them.
    ''' </summary>
    Private Sub CargarRemitosDeHojaDeRuta()

        Cls.CargarRemitos()
        bgsRemitos.DataSource = New modEntities.SortList(Of remito)(Cls.lstRemitos)
        bgsRemitos.ResetBindings(False)


        Cls.AgregarRemitos()

        bgsResumen.ResetBindings(False)
    End Sub


    ''' <summary>
    ''' Rebuilds the pending order list from the ticked zones. The range runs from 1/1/1900 to three
    ''' days after Cls.fecha; for a date of the 10th, orders up to the 13th are read.
    ''' </summary>
    Private Sub CargarOrdenesDeEntregaPendientes()


        Dim lst As New List(Of Integer)

        For Each fila As DataGridViewRow In dgvZonas.Rows
            ' CargarZonas sets every tick to False, so a bound row's cell holds a Boolean here.
            If fila.Cells(Me.checkZonaCol.Index).Value = True Then

                Dim idZona As New Integer
                idZona = DirectCast(fila.DataBoundItem, zona).id

                lst.Add(idZona)

            End If
        Next

        ' With no zone ticked, Nothing is passed instead of an empty list.
        If lst.Count > 0 Then
            Cls.CargarLstOrdenesDeEntregaPendientesParaDomicilio(#1/1/1900#, Cls.fecha.AddDays(3), ClsVariablesSesion.Instancia.Sucursal.id, lst)
        Else
            Cls.CargarLstOrdenesDeEntregaPendientesParaDomicilio(#1/1/1900#, Cls.fecha.AddDays(3), ClsVariablesSesion.Instancia.Sucursal.id, Nothing)
        End If
        bgsOrdenesDeEntrega.DataSource = New modEntities.SortList(Of modEntities.orden_entrega)(Cls.lstOrdenesDeEntregaPendientesParaDomicilio)
    End Sub

    ''' <summary>
    ''' Keeps Cls.OrdenDeEntrega on the current row's order and shows its lines in the detail grid;
    ''' the tick and quantity handlers rely on it pointing at that order.
    ''' </summary>
    Private Sub dgvOE_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgvOE.SelectionChanged

        If dgvOE.CurrentRow IsNot Nothing Then
            Cls.OrdenDeEntrega = CType(dgvOE.CurrentRow.DataBoundItem, orden_entrega)
            Me.bgsDetalleOE.DataSource = New modEntities.SortList(Of modEntities.orden_entrega_linea)(Cls.OrdenDeEntrega.lstOrdenEntregaLinea)
            Me.bgsDetalleOE.ResetBindings(False)
        End If

    End Sub

    ''' <summary>
    ''' Acts only on a click in the tick column of a data row. The cell still holds the value from
    ''' before the click: False means the order is being added, True that it is being taken out.
    ''' </summary>
    Private Sub dgvOE_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvOE.CellClick

        If e.RowIndex > -1 AndAlso e.ColumnIndex = checkCol.Index Then
            ' Run first so Cls.OrdenDeEntrega is the clicked row's order before it is added or
            ' taken out.
            Me.dgvOE_SelectionChanged(sender, e)
            If dgvOE.Rows(e.RowIndex).Cells(checkCol.Index).Value = False Then
                ' Adding an order selects every line's full pending quantity; the quantity button
                ' can lower it afterwards.
                For Each det In Cls.OrdenDeEntrega.lstOrdenEntregaLinea
                    det.CantidadSeleccionada = det.v_CantidadPendienteEntrega
                Next
                Cls.AgregarOrdenDeEntrega()
                DirectCast(dgvOE.Rows(e.RowIndex).DataBoundItem, orden_entrega).v_Seleccionada = True
            Else
                Cls.RestarOrdenDeEntrega()
                DirectCast(dgvOE.Rows(e.RowIndex).DataBoundItem, orden_entrega).v_Seleccionada = False

                ' When the summary is left empty, no row can still be tinted from a summary
                ' selection, so all rows get their default colours back; otherwise only the
                ' current row does.
                If Cls.lstResumenProductos.Count = 0 Then
                    For Each fila As DataGridViewRow In dgvOE.Rows
                        With fila.DefaultCellStyle
                            .ForeColor = colBack
                            .SelectionForeColor = colSelBack
                        End With
                    Next
                Else
                    With dgvOE.CurrentRow.DefaultCellStyle
                        .ForeColor = colBack
                        .SelectionForeColor = colSelBack
                    End With
                End If
                ' Unticking replaces the order with a copy of its entry from the Original list,
                ' matched by id, at the same index. The grid row then points to that copy, so
                ' quantity edits made while it was ticked do not carry over.
                Dim idx = Cls.lstOrdenesDeEntregaPendientesParaDomicilio.IndexOf(Cls.OrdenDeEntrega)
                Dim oeid = Cls.OrdenDeEntrega.id
                Cls.OrdenDeEntrega = (From oe As orden_entrega In Cls.lstOrdenesDeEntregaPendientesParaDomicilioOriginal
                                      Where oe.id = oeid Select oe.Clone()).FirstOrDefault


                ' The clone's lines are replaced by the line list of the Original entry with the
                ' same id.
                Cls.OrdenDeEntrega.lstOrdenEntregaLinea = (From oel In Cls.lstOrdenesDeEntregaPendientesParaDomicilioOriginal.Find(Function(x) x.id = oeid).lstOrdenEntregaLinea _
                                                           Select oel).ToList
                ' Replaced at the same index so the row keeps its place; ResetBindings makes the
                ' grid read the new object.
                Cls.lstOrdenesDeEntregaPendientesParaDomicilio.RemoveAt(idx)
                Cls.lstOrdenesDeEntregaPendientesParaDomicilio.Insert(idx, Cls.OrdenDeEntrega)
                bgsOrdenesDeEntrega.ResetBindings(False)
                ' The restored order starts with nothing selected and unticked.
                For Each det In Cls.OrdenDeEntrega.lstOrdenEntregaLinea
                    det.CantidadSeleccionada = 0
                Next
                Cls.OrdenDeEntrega.v_Seleccionada = False

            End If
            ' Runs in both branches, so the summary grid rereads its list after each add or
            ' removal.
            bgsResumen.ResetBindings(False)

        End If

    End Sub

    ''' <summary>
    ''' Highlights, in GreenYellow, the orders and remitos that feed the chosen summary product,
    ''' matched by id against its lstOrdenesEntregaIdsAfectadas and lstRemitosIdsAfectados; every
    ''' other row in both grids gets the default colours back.
    ''' </summary>
    Private Sub dgvResumen_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgvResumen.SelectionChanged

        If dgvResumen.CurrentRow IsNot Nothing Then

            Dim item As New resumen_producto

            item = dgvResumen.CurrentRow.DataBoundItem
            For Each fila As DataGridViewRow In dgvOE.Rows
                Dim oe As orden_entrega
                oe = fila.DataBoundItem
                If item.lstOrdenesEntregaIdsAfectadas.Contains(oe.id) Then
                    With fila.DefaultCellStyle
                        .ForeColor = Color.GreenYellow
                        .SelectionForeColor = Color.GreenYellow
                    End With
                Else
                    With fila.DefaultCellStyle
                        .ForeColor = colBack
                        .SelectionForeColor = colSelBack
                    End With
                End If

            Next

            For Each fila As DataGridViewRow In dgvRemitos.Rows
                Dim remito_linea As remito
                remito_linea = fila.DataBoundItem
                If item.lstRemitosIdsAfectados.Contains(remito_linea.id) Then
                    With fila.DefaultCellStyle
                        .ForeColor = Color.GreenYellow
                        .SelectionForeColor = Color.GreenYellow
                    End With
                Else
                    With fila.DefaultCellStyle
                        .ForeColor = colBack
                        .SelectionForeColor = colSelBack
                    End With
                End If
            Next

        End If


    End Sub


    ''' <summary>
    ''' Loads the client branch list through Cls and shows it in DlgClienteSucursal.
    ''' </summary>
    Private Sub btnVerMapa_Click(sender As System.Object, e As System.EventArgs) Handles btnVerMapa.Click

        Cls.CargarListaClienteSucursal()

        Dim dlg As New DlgClienteSucursal(Cls.lst_ClienteSucursal, False)
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' Saves or modifies the sheet in one transaction. Any exception rolls it back and shows an
    ''' error naming the mode, and the form stays open with its data; only a commit sets
    ''' DialogResult to OK and closes.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As System.Object, e As System.EventArgs) Handles btnGuardar.Click

        Dim ok As Boolean = False

        Cls.IniciarTrn()

        Try


            Cls.GuardarHojaDeRuta()
            Cls.gettrn.Commit()
            ok = True
        Catch ex As Exception
            Cls.gettrn.Rollback()

            If Cls.ModificarHojaDeRuta Then
                MessageBox.Show("A ocurrido un error. No se ha podido modificar la hoja de ruta." & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("A ocurrido un error. No se ha podido guardar la hoja de ruta." & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        If ok Then
            If Cls.ModificarHojaDeRuta Then
                ' The number is read from Cls.hojaDeRuta after the save.
                MessageBox.Show("La hoja de ruta número: " & Cls.hojaDeRuta.nro & " se ha modificado con éxito.", "Exito", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("La hoja de ruta número: " & Cls.hojaDeRuta.nro & " se ha guardado con éxito.", "Exito", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub


    Private Sub ReiniciarPantalla()

        Cls.lstOrdenesDeEntregaAsignadas.Clear()
        Cls.lstOrdenesDeEntregaPendientesParaDomicilio.Clear()
        Cls.lstProductos.Clear()

        Cls.fecha = dtpFecha.Value

        Me.CargarOrdenesDeEntregaPendientes()
        Cls.lstResumenProductos.Clear()

        Me.bgsResumen.ResetBindings(True)
        dgvResumen.Refresh()

    End Sub

    Private Sub CargarZonas()

        Cls.CargarZonas()
        bgsZonas.DataSource = New modEntities.SortList(Of zona)(Cls.lstZonas)

        Me.dgvZonas.DataSource = bgsZonas

        For Each fila As DataGridViewRow In dgvZonas.Rows
            fila.Cells(checkZonaCol.Index).Value = False
        Next
    End Sub

    Private Sub dtpFecha_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtpFecha.ValueChanged
        Cls.fecha = dtpFecha.Value
        TraerOrdenesDeEntrega()
    End Sub

    Private Sub TraerOrdenesDeEntrega()

        CargarOrdenesDeEntregaPendientes()
        Cls.lstResumenProductos.Clear()
        bgsResumen.ResetBindings(True)
        dgvResumen.Refresh()
        bgsDetalleOE.ResetBindings(False)
    End Sub

    Private Sub cbxVehiculo_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cbxVehiculo.SelectedValueChanged
        Cls.vehiculo = DirectCast(cbxVehiculo.SelectedItem, vehiculo)
    End Sub

    Private Sub cbxChofer_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbxChofer.SelectedIndexChanged
        Cls.chofer = DirectCast(cbxChofer.SelectedItem, personal)
    End Sub


    ''' <summary>
    ''' A remito whose origin branch is the session's is anulled in the database inside a
    ''' transaction; any other is only excluded through Cls.EliminarRemitoExterno, without a
    ''' transaction. Both ask for confirmation first, and a declined confirmation shows nothing.
    ''' </summary>
    Private Sub btnEliminarRemito_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminarRemito.Click
        Dim ok As Boolean = False
        Dim ex As Exception = Nothing
        'Antes de eliminar el remito, guardar el id de ordenes de entrega involucrados
        'para poder actualizar la grilla de ordenes de entrega

        If Cls.Remito.sucursal_origen_id = ClsVariablesSesion.Instancia.Sucursal.id Then 'Si elimina un remito hecho en la sucursal
            ' Kept because removing the row and resetting the grid raise
            ' dgvRemitos_SelectionChanged, which moves Cls.Remito to another row before the
            ' success message is shown.
            Dim remitoAnulado = Cls.Remito
            If MessageBox.Show("Esta seguro que desea eliminar el REMITO " & Cls.Remito.num_remito, "Anular Remito", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                Cls.IniciarTrn()
                Try


                    Cls.EliminarRemitoYComprobante(Cls.Remito)

                    Cls.gettrn.Commit()
                    ' The in-memory lists and grids change only after the commit has succeeded.
                    Cls.RestarRemito()


                    Cls.lstRemitos.Remove(Cls.Remito)

                    Me.bgsRemitos.ResetBindings(False)
                    Me.bgsResumen.ResetBindings(False)

                    ' The pending orders are read again after the anulment.
                    RefrescarGrillaOrdenDeEntregas()

                    ok = True

                Catch ex1 As Exception
                    Cls.gettrn.Rollback()
                    ex = ex1
                End Try
            End If
            If ok Then
                MessageBox.Show("El Remito Nro.: " & remitoAnulado.num_remito & " se ha anulado con éxito.", "Éxito", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf ex IsNot Nothing Then
                MessageBox.Show("Error al intentar anular el remito." & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            If MessageBox.Show("Esta seguro que desea excluir el remito EXTERNO " & Cls.Remito.num_remito, "Excluir Remito", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                Try


                    Cls.EliminarRemitoExterno()
                    ok = True
                Catch ex1 As Exception

                    ex = ex1

                End Try
            End If
            If ok Then
                ' The message comes before the removal below, so Cls.Remito is still the excluded
                ' remito.
                MessageBox.Show("El Remito Nro.: " & Cls.Remito.num_remito & " se ha éxcluido con éxito.", "Éxito", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Cls.RestarRemito()
                Cls.lstRemitos.Remove(Cls.Remito)
                Cls.lstRemitosExternos.Remove(Cls.Remito)
                Me.bgsRemitos.ResetBindings(False)
                Me.bgsResumen.ResetBindings(False)
            ElseIf ex IsNot Nothing Then
                MessageBox.Show("Error al intentar excluir el remito." & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reloads the pending orders and redraws the order and detail grids; Cls.OrdenDeEntrega keeps
    ''' the earlier object until the order grid's selection changes.
    ''' </summary>
    Private Sub RefrescarGrillaOrdenDeEntregas()
        Me.CargarOrdenesDeEntregaPendientes() 'Todavía tengo el foco en la grilla de remitos por eso tengo que refrescar las otras grillas
        bgsOrdenesDeEntrega.ResetBindings(False)
        bgsDetalleOE.ResetBindings(False)
        dgvDetalleOE.Refresh()
    End Sub

    Private Sub clbZonas_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs)
        TraerOrdenesDeEntrega()
    End Sub

    Private Sub dgvZonas_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvZonas.CellClick
        If e.RowIndex > -1 AndAlso e.ColumnIndex = Me.checkZonaCol.Index Then

            ' The grid is read-only, so the tick is flipped here in code, and the orders are
            ' reloaded unticked on each click, so the ticked ones leave the summary first.
            Me.dgvZonas.Rows(e.RowIndex).Cells(checkZonaCol.Index).Value = Not Me.dgvZonas.Rows(e.RowIndex).Cells(checkZonaCol.Index).Value
            ' Every assigned order is taken out through Cls, one at a time, before the reload; the
            ' loop runs over a copy so it stays valid if RestarOrdenDeEntrega changes
            ' lstOrdenesDeEntregaAsignadas.
            For Each oe In Cls.lstOrdenesDeEntregaAsignadas.ToList : Cls.OrdenDeEntrega = oe : Cls.RestarOrdenDeEntrega() : Next

            Me.CargarOrdenesDeEntregaPendientes()
            bgsResumen.ResetBindings(False)
        End If
    End Sub

    ''' <summary>
    ''' Asks for a new quantity for the chosen detail line, between 0 and its pending amount, and
    ''' repeats the prompt until a valid value is confirmed or the dialog is cancelled.
    ''' </summary>
    Private Sub btmSeleccionarCantDetalle_Click(sender As System.Object, e As System.EventArgs) Handles btnSeleccionarCantDetalle.Click

        If DirectCast(Me.dgvDetalleOE.CurrentRow.DataBoundItem, orden_entrega_linea) IsNot Nothing Then
            If Me.dgvDetalleOE.SelectedRows.Count = 1 Then ' Si hay alguna línea deseleccionada, elegir una.

                Dim ordenEntregaLinea As orden_entrega_linea
                ordenEntregaLinea = DirectCast(Me.dgvDetalleOE.CurrentRow.DataBoundItem, orden_entrega_linea)
                Cls.ordenEntregaLinea = ordenEntregaLinea
                Dim Cambiando As Boolean = False 'Usado para preguntar la cantidad una vez

                While Not Cambiando

                    Dim Ingresar = New FrmIngresar("La cantidad debe estar entre 0 y " & Cls.ordenEntregaLinea.v_CantidadPendienteEntrega, "cantidad a entregar", 0, "D", Cls.ordenEntregaLinea.v_CantidadPendienteEntrega, False, True)
                    Dim dr As New Windows.Forms.DialogResult
                    dr = Ingresar.ShowDialog
                    If dr = Windows.Forms.DialogResult.OK Then
                        Dim cantidad As Decimal
                        ' The entered value comes back in the dialog's Tag.
                        cantidad = Ingresar.Tag
                        ' Zero on the only line is refused and the prompt is shown again, because
                        ' removing it would leave the order without lines.
                        If Me.Cls.OrdenDeEntrega.lstOrdenEntregaLinea.Count = 1 And cantidad = 0 Then
                            MessageBox.Show("No se puede eliminar la última línea. En su lugar, destile la Orden de Entrega", "Última línea de la Orden de Entrega", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ElseIf cantidad >= 0 Then 'Si no canceló, actualiza la cantidad.
                            ' The order is taken out with its old quantities and added back with
                            ' the new ones; a line moved from 10 to 4 is taken out at 10 and added
                            ' at 4.
                            Cls.RestarOrdenDeEntrega()
                            ' Zero removes the line from the order; any other value replaces its
                            ' selected quantity.
                            If cantidad = 0 Then
                                Me.Cls.OrdenDeEntrega.lstOrdenEntregaLinea.Remove(Cls.ordenEntregaLinea)
                            Else
                                Me.Cls.OrdenDeEntrega.lstOrdenEntregaLinea.Find(Function(x) x.id = Cls.ordenEntregaLinea.id).CantidadSeleccionada = cantidad
                            End If

                            Cls.AgregarOrdenDeEntrega()
                            Me.bgsResumen.ResetBindings(False)
                            dgvResumen.Refresh()
                            Me.bgsDetalleOE.ResetBindings(False)
                            Me.dgvDetalleOE.Refresh()

                            Cambiando = True
                        End If

                    ElseIf dr = Windows.Forms.DialogResult.Cancel Then
                        Cambiando = True
                    End If
                End While
            End If
        End If

    End Sub

    ''' <summary>
    ''' Cancels the menu when no detail row is current; otherwise the quantity item is enabled only
    ''' when the current order's tick is set, so quantities change only for orders already added.
    ''' </summary>
    Private Sub cmsDetalle_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsDetalle.Opening
        If Me.dgvDetalleOE.CurrentRow Is Nothing Then
            e.Cancel = True
            Return
        End If
        If DirectCast(Me.dgvDetalleOE.CurrentRow.DataBoundItem, orden_entrega_linea) IsNot Nothing Then
            If Me.dgvDetalleOE.SelectedRows.Count = 1 Then
                Dim ordenEntregaLinea As orden_entrega_linea
                ordenEntregaLinea = DirectCast(Me.dgvDetalleOE.CurrentRow.DataBoundItem, orden_entrega_linea)
                If dgvOE.CurrentRow.Cells(checkCol.Index).Value = True Then
                    btnSeleccionarCantDetalle.Enabled = True
                Else
                    btnSeleccionarCantDetalle.Enabled = False
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the external remitos dialog. A confirmed, non-empty list from its Tag is appended to
    ''' lstRemitos, rebound, passed to Cls.AgregarRemitosExternos and shown in grey.
    ''' </summary>
    Private Sub btnRemitosExternos_Click(sender As System.Object, e As System.EventArgs) Handles btnRemitosExternos.Click
        Dim dlg As New DlgRemitosParaHojaDeRuta(ClsVariablesSesion.Instancia)
        Dim dr As Windows.Forms.DialogResult
        dlg.ShowDialog()
        dr = dlg.DialogResult
        If dr = Windows.Forms.DialogResult.OK Then
            Cls.lstRemitosExternos = dlg.Tag
            If Cls.lstRemitosExternos.Count > 0 Then
                ' Only a new sheet needs the panel opened and the grid bound here; the edit setup
                ' has already done both.
                If Not Cls.ModificarHojaDeRuta Then
                    'Debe mostrar una grilla de remitos la primera vez que se buscan los remitos externos
                    Me.SplitContainer3.Panel2Collapsed = False
                    Me.dgvRemitos.DataSource = bgsRemitos
                    Me.bgsRemitos.ResetBindings(False)

                End If

                Cls.lstRemitos.AddRange(Cls.lstRemitosExternos)

                Me.bgsRemitos.DataSource = New modEntities.SortList(Of remito)(Cls.lstRemitos)

                Me.bgsRemitos.ResetBindings(False)
                Cls.AgregarRemitosExternos()
                bgsResumen.ResetBindings(False)
                PintarRemitosExternos()
            End If
        End If

        ' Cleared whether or not the dialog was confirmed.
        modEntities.ClsEnumerados.Instancia.lst_Sucursal = Nothing
    End Sub

    ''' <summary>
    ''' Rows whose remito comes from another branch are shaded LightSlateGray; called on
    ''' DataBindingComplete, so the shading is reapplied after each rebind.
    ''' </summary>
    Private Sub PintarRemitosExternos()
        For Each fila As DataGridViewRow In dgvRemitos.Rows
            If DirectCast(fila.DataBoundItem, remito).sucursal_origen_id <> ClsVariablesSesion.Instancia.Sucursal.id Then
                fila.DefaultCellStyle.BackColor = Color.LightSlateGray
            End If
        Next
    End Sub


    ''' <summary>
    ''' A summary row is shaded when stock is below the total selected; stock 5 against 8 selected
    ''' is shaded, 8 against 8 is not.
    ''' </summary>
    Public Sub PintarProductosResumenFaltantes()
        For Each fila As DataGridViewRow In dgvResumen.Rows
            Dim bien As resumen_producto
            bien = DirectCast(fila.DataBoundItem, resumen_producto)
            If bien.cantidadEnStock < bien.totalSeleccionado Then
                fila.DefaultCellStyle.BackColor = Color.LightSlateGray
            End If
        Next
    End Sub

    Private Sub dgvRemitos_DataBindingComplete(sender As Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvRemitos.DataBindingComplete
        PintarRemitosExternos()
    End Sub

    Private Sub dgvResumen_DataBindingComplete(sender As Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvResumen.DataBindingComplete
        PintarProductosResumenFaltantes()
    End Sub

    ''' <summary>
    ''' Keeps Cls.Remito on the current remito, or Nothing when no row is current; the context menu
    ''' and the remove action read it.
    ''' </summary>
    Private Sub dgvRemitos_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles dgvRemitos.SelectionChanged

        If dgvRemitos.CurrentRow IsNot Nothing Then
            Cls.Remito = dgvRemitos.CurrentRow.DataBoundItem
        Else
            Cls.Remito = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Cancels the menu with no current row; otherwise labels the remove item with the same branch
    ''' test that btnEliminarRemito_Click uses to choose between anulling and excluding.
    ''' </summary>
    Private Sub cmsRemitos_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles cmsRemitos.Opening
        If dgvRemitos.CurrentRow Is Nothing Then
            e.Cancel = True
            Return
        End If
        If Cls.Remito.sucursal_origen_id <> ClsVariablesSesion.Instancia.Sucursal.id Then
            btnEliminarRemito.Text = "Excluir remito externo"
        Else
            btnEliminarRemito.Text = "Anular remito"
        End If
    End Sub


End Class
