' Lets the user build a new route sheet or edit an existing one, moving vouchers between an
' unassigned grid and an assigned grid, ordering the assigned ones, and saving them with driver,
' vehicle and time window. All data lives in the ClsLogistica instance Cls, whose HojaDeRuta holds
' the sheet and its lstHojaRutaComprobante. The form never edits the grids directly: every change
' goes through Cls and is followed by CargarBindings, which refills both binding sources for the
' chosen zone and order. EstadoFila "N" marks a new sheet and "U" an edited one, and several steps
' branch on it. Saving runs PersistirHojaDeRuta inside a transaction opened by IniciarTrn.
Imports System.Data.OleDb
Imports modEntities
Imports modFunciones
Imports Telerik.WinControls
Imports modComunicacion
Imports modWebServices
Imports modEstilos
Public Class FrmHojaDeRuta
    Private chkFecha As New CheckBox
    Private dtp As New DateTimePicker
    ''' <summary>
    ''' Holds the sheet being edited and the voucher lists; every button handler works through it.
    ''' </summary>
    Private Cls As New ClsLogistica()
    Private ClsEst As New ClsEstilo(Nothing)

    ''' <summary>
    ''' Both binding sources are refilled by Cls.CargarBindings and serve as the data sources of the
    ''' two grids.
    ''' </summary>
    Private bgsLstAsignado As New BindingSource
    Private bgsLstNoAsignado As New BindingSource


    Public Sub New()
        InitializeComponent()
        ' Marks the sheet as new and proposes the next number from ReturnLastNro, padded to eight
        ' characters, with the branch number padded to four.
        Cls.HojaDeRuta.EstadoFila = "N"
        txtNumero.Text = FuncUtiles.CerosAIzq(Cls.HojaDeRuta.ReturnLastNro, 8, "0", True)
        lblSucNro.Text = FuncUtiles.CerosAIzq(ClsVariablesSesion.Instancia.Sucursal.nro, 4, 0, True)

    End Sub

    ''' <summary>
    ''' Opens an existing sheet for editing; driver and vehicle are locked, so only vouchers, order,
    ''' date and times can change.
    ''' </summary>
    Public Sub New(ByVal HojaDeRuta As modEntities.hoja_ruta, Optional esFactura As Boolean = True)
        InitializeComponent()
        Cls.HojaDeRuta = HojaDeRuta
        Cls.HojaDeRuta.EstadoFila = "U"
        ' The combos have no data source yet at this point, so Load assigns these values again
        ' after cargarControles.
        cbxChofer.SelectedValue = HojaDeRuta.chofer_id
        cbxVehiculo.SelectedValue = HojaDeRuta.vehiculo_id
        cbxVehiculo.Enabled = False
        cbxChofer.Enabled = False
        dtpFecha.Value = HojaDeRuta.fechahora
        ' Splits a stored number of the form "SSSS-NNNNNNNN", the layout btnAceptar builds: four
        ' branch characters, a dash, then eight digits.
        txtNumero.Text = HojaDeRuta.nro.Substring(5, 8)
        lblSucNro.Text = HojaDeRuta.nro.Substring(0, 4)
        CerrarTodo()

    End Sub
    Private Sub FrmHojaDeRuta_Load(sender As Object, e As EventArgs) Handles Me.Load
        ClsEst.AplicarEstilo(Me, False)
        ' A sheet already marked as liquidated is refused with a message and the form is closed.
        If Cls.HojaDeRuta.v_liquidada Then
            MessageBox.Show("Esta hoja de ruta esta liquiadada, No se puede modificar. Verifique.", "Atenciòn", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If

        ' The order combo needs a selection before cargarControles, because binding the zone combo
        ' can raise its change event, and CargarBindings reads cbxOrdenComprobante.SelectedItem.
        If cbxOrdenComprobante.SelectedIndex = -1 Then 'Si es la primera vez que se carga esta pantalla, se elige el orden de comprobante por defecto

            If cfg_Configuracion.Param_ORDEN_DEFECTO_COMPROBANTES_EN_HOJA_RUTA.Trim().ToUpper() = "FECHA ENTREGA" Then
                cbxOrdenComprobante.SelectedIndex = 1
            Else
                cbxOrdenComprobante.SelectedIndex = 0
            End If

        End If
        cargarControles()
        If Cls.HojaDeRuta.EstadoFila = "U" Then
            cbxChofer.SelectedValue = Cls.HojaDeRuta.chofer_id
            cbxVehiculo.SelectedValue = Cls.HojaDeRuta.vehiculo_id
        End If
        ' Loads the vouchers into Cls before the grids are bound and filled.
        Cls.GetFacturas(Nothing, Nothing)
        dgvFactAsignados.DataSource = bgsLstAsignado
        dgvFactNoAsignados.DataSource = bgsLstNoAsignado
        CargarBindings()
        Me.pnlTurnoEntrega.Visible = True
        Me.pnlTurnoHR.Visible = True
        ' The default turn window runs from 09:00 to 20:00 on the session date, for both the sheet
        ' and the search filter.
        Dim dtDesde As DateTime = ClsVariablesSesion.Instancia.FechaHora.Date + TimeSpan.FromHours(9)
        Dim dtHasta As DateTime = ClsVariablesSesion.Instancia.FechaHora.Date + TimeSpan.FromHours(20)
        dtpTurnoDesdeHR.Value = dtDesde
        dtpTurnoHastaHR.Value = dtHasta
        dtpTurnoDesde.Value = dtDesde
        dtpTurnoHasta.Value = dtHasta
        ' An edited sheet shows its own stored start and end times instead of the defaults.
        If Cls.HojaDeRuta.EstadoFila = "U" Then dtpTurnoDesdeHR.Value = Cls.HojaDeRuta.fechahora : dtpTurnoHastaHR.Value = Cls.HojaDeRuta.vFechaHoraHRHastaAdic
    End Sub

    'CARGAR BINDINGS
    Private Sub CargarBindings()
        ' The order text picks the flag passed to Cls: True sorts by delivery date, False uses the
        ' other ordering. Either way, only vouchers of the selected zone are shown.
        If cbxOrdenComprobante.SelectedItem.ToString.ToUpper = "FECHA ENTREGA" Then
            Cls.CargarBindings(bgsLstAsignado, bgsLstNoAsignado, CType(cbxZona.SelectedItem, zona), True)
        Else
            Cls.CargarBindings(bgsLstAsignado, bgsLstNoAsignado, CType(cbxZona.SelectedItem, zona), False)
        End If
    End Sub

    Private Sub cargarControles()
        With dgvFactNoAsignados
            .AutoGenerateColumns = False
        End With
        With dgvFactAsignados
            .AutoGenerateColumns = False
        End With
        With cbxChofer
            .DisplayMember = "ApeyNom"
            .ValueMember = "id"
            .DataSource = Cls.getChoferes(False)
        End With
        With cbxVehiculo
            .DisplayMember = "chapa"
            .ValueMember = "id"
            .DataSource = Cls.getVehiculos("")
        End With
        With cbxZona
            .DisplayMember = "descripcion"
            .ValueMember = "id"
            .DataSource = Cls.getZonas
        End With

    End Sub

    Private Sub CerrarTodo()
        cbxVehiculo.Enabled = False
        cbxChofer.Enabled = False
    End Sub

    Private Sub btnAsignar_Click(sender As Object, e As EventArgs) Handles btnAsignar.Click
        If dgvFactNoAsignados.SelectedRows.Count > 0 Then
            ' Only the current row is moved, even when several rows are selected.
            Cls.AgregarComprobanteEnHojaRuta(dgvFactNoAsignados.CurrentRow.DataBoundItem)
            CargarBindings()
        End If
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        If dgvFactAsignados.SelectedRows.Count > 0 Then

            ' obtengo la posiciòn de la fila a eliminar
            Dim NumOrden As String = CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).vOrdenAdic


            Cls.QuitarComprobanteDeHojaDeRuta(dgvFactAsignados.CurrentRow.DataBoundItem)

            'ahora a partir de la posiciòn inferir a la fila eliminada, debemos reordenar
            Cls.ReordenarGrilla(NumOrden)

            CargarBindings()


        End If
    End Sub


    Private Sub btnAsignarTodo_Click(sender As Object, e As EventArgs) Handles btnAsignarTodo.Click
        ' A selected row is needed to enable this, but every row of the grid is added; the grids
        ' are rebound only once, after the loop.
        If dgvFactNoAsignados.SelectedRows.Count > 0 Then
            For i = 0 To dgvFactNoAsignados.RowCount - 1
                Cls.AgregarComprobanteEnHojaRuta(dgvFactNoAsignados.Rows(i).DataBoundItem)
            Next
            CargarBindings()
        End If
    End Sub

    Private Sub btnEliminarTodo_Click(sender As Object, e As EventArgs) Handles btnEliminarTodo.Click
        If dgvFactAsignados.SelectedRows.Count > 0 Then
            ' No reordering is done here because every assigned voucher is removed.
            For i = 0 To dgvFactAsignados.RowCount - 1
                Cls.QuitarComprobanteDeHojaDeRuta(dgvFactAsignados.Rows(i).DataBoundItem)
            Next
            CargarBindings()
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        '-------PARA GRABAR LA HR ---------------------------------------
        If validarGrabar() And ValidateChildren Then

            ' Builds the "SSSS-NNNNNNNN" layout that the edit constructor later splits with
            ' Substring.
            Cls.HojaDeRuta.nro = lblSucNro.Text & "-" & txtNumero.Text

            'pasamos solo la fecha de hoja de ruta y la hora de inicio
            Dim fd As DateTime = dtpFecha.Value.Date + TimeSpan.FromHours(dtpTurnoDesdeHR.Value.Hour)
            Cls.HojaDeRuta.fechahora = fd
            Cls.HojaDeRuta.setAdicional("hora_hasta", dtpTurnoHastaHR.Value)
            Cls.HojaDeRuta.vehiculo_id = cbxVehiculo.SelectedValue
            Cls.HojaDeRuta.usuario_id = CType(ClsVariablesSesion.Instancia.Usuario, entidad).id
            Cls.HojaDeRuta.chofer_id = cbxChofer.SelectedValue
            ' The transaction must be open before PersistirHojaDeRuta. It is committed only after
            ' persisting succeeds, and any exception rolls it back and reports the message.
            Cls.IniciarTrn()

            Try
                Cls.PersistirHojaDeRuta()
                Cls.gettrn.Commit()
                MessageBox.Show("La Hoja de Ruta se guardó correctamente", "Hoja de Ruta", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                'Limpiar pantalla 
                reiniciarHojaRuta()
            Catch ex As Exception
                Cls.gettrn.Rollback()
                MessageBox.Show("Ha ocurrido un error al intentar guardar los datos. " & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Only a new sheet is reset for the next entry; an edited sheet stays on screen after saving.
    ''' </summary>
    Private Sub reiniciarHojaRuta()
        If Cls.HojaDeRuta.EstadoFila = "N" Then
            If dgvFactNoAsignados.RowCount = 0 Then
                Me.Close()
            End If
            ' Clears the saved sheet and rebinds, then marks the current sheet as new again and
            ' reads a fresh number, so the next save creates another sheet.
            Cls.HojaDeRuta = Nothing
            CargarBindings()
            Cls.HojaDeRuta.EstadoFila = "N"
            txtNumero.Text = FuncUtiles.CerosAIzq(Cls.HojaDeRuta.ReturnLastNro, 8, "0", True)
            lblSucNro.Text = FuncUtiles.CerosAIzq(ClsVariablesSesion.Instancia.Sucursal.nro, 4, 0, True)

        End If
    End Sub


    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        e.KeyChar = FuncUtiles.contDecimal(sender, e.KeyChar, True, 2)
    End Sub

    Private Sub txtNroFact_Leave(sender As Object, e As EventArgs) Handles txtNumero.Leave
        ' Pads the number back to eight characters, the width that the edit constructor's
        ' Substring(5, 8) expects.
        txtNumero.Text = FuncUtiles.CerosAIzq(txtNumero.Text, 8, "0", True)
    End Sub

    'CBOX DE LAS ZONAS
    Private Sub cboxZona_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxZona.SelectedIndexChanged
        CargarBindings()
    End Sub

    Private Sub dgvCbtesNoAsignados_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvFactNoAsignados.DataBindingComplete
        '--MOSTRAR LAS CANTIDADES DE FACTURAS ASIGNADAS Y NO ASIGNADAS
        lbFacturaNoasignada.Text = "Cantidad de Registro " & dgvFactNoAsignados.RowCount

    End Sub

    Private Sub dgvFactAsignados_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvFactAsignados.DataBindingComplete
        lbFacturaAsignada.Text = "Cantidad de Registro " & dgvFactAsignados.RowCount
        ' Totals of products and packages are summed over the sheet's whole voucher list, not over
        ' the grid rows.
        lblCantProd.Text = "Cant. de Productos " & Cls.HojaDeRuta.lstHojaRutaComprobante.Sum(Function(x) x.vCantProductos)
        lblCantBultos.Text = "Cant. de Bultos " & Cls.HojaDeRuta.lstHojaRutaComprobante.Sum(Function(x) x.vCantBultos)
    End Sub

    Private Function validarGrabar() As Boolean
        Dim result As Boolean = True


        ' A new sheet needs at least one assigned voucher, but an edited sheet may be saved with
        ' none.
        If Cls.HojaDeRuta.EstadoFila = "N" And dgvFactAsignados.RowCount <= 0 Then
            MessageBox.Show("La Hoja de Ruta No Tiene Comprobantes Asignados", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        Return result
    End Function

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        Dim iNuevoNro As Integer
        Dim posInicial As Integer
        If dgvFactAsignados.SelectedRows.Count > 0 Then

            'verifico si la realmente le podria subir el Nro de Orden a la factura seleccionada
            If Cls.HojaDeRuta.lstHojaRutaComprobante.Exists(Function(x) ((x.remito_id <> CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).remito_id OrElse x.factura_id <> CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).factura_id) AndAlso Val(x.vOrdenAdic) <= Val(CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).vOrdenAdic))) Then

                '-----------------------------------------------------------------------------------------------------
                posInicial = CInt(CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).vOrdenAdic) - 1
                ' Swaps with the neighbour above: if the current voucher is 3, the one at 2
                ' becomes 3 and the current one becomes 2.
                iNuevoNro = CInt(CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).vOrdenAdic)

                ' anterior 
                Cls.HojaDeRuta.lstHojaRutaComprobante.Find(Function(x) x.vOrdenAdic = posInicial).setAdicional("nro_orden", iNuevoNro)

                'actual
                Cls.HojaDeRuta.lstHojaRutaComprobante.Find(Function(x) (x.remito_id = CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).remito_id AndAlso x.factura_id = CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).factura_id)).setAdicional("nro_orden", posInicial)

                CargarBindings()
            End If
        End If
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        Dim iNuevoNro As Integer
        Dim posInicial As Integer
        If dgvFactAsignados.SelectedRows.Count > 0 Then


            'verifico si la realmente le podria Bajar el Nro de Orden a la factura seleccionada
            If Cls.HojaDeRuta.lstHojaRutaComprobante.Exists(Function(x) ((x.remito_id <> CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).remito_id OrElse x.factura_id <> CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).factura_id) AndAlso Val(x.vOrdenAdic) >= Val(CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).vOrdenAdic))) Then

                ' Swaps with the neighbour below: if the current voucher is 3, the one at 4
                ' becomes 3 and the current one becomes 4.
                posInicial = CInt(CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).vOrdenAdic) + 1
                iNuevoNro = CInt(CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).vOrdenAdic)

                ' anterior 
                Cls.HojaDeRuta.lstHojaRutaComprobante.Find(Function(x) x.vOrdenAdic = posInicial).setAdicional("nro_orden", iNuevoNro)

                'actual
                Cls.HojaDeRuta.lstHojaRutaComprobante.Find(Function(x) (x.remito_id = CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).remito_id AndAlso x.factura_id = CType(dgvFactAsignados.CurrentRow.DataBoundItem, hoja_ruta_comprobante).factura_id)).setAdicional("nro_orden", posInicial)
                CargarBindings()
            End If
        End If
    End Sub

    Private Sub ckbEntregas_CheckedChanged(sender As Object, e As EventArgs) Handles ckbEntregas.CheckedChanged
        If ckbEntregas.Checked Then
            pnlTurnos.Enabled = True
            btnBuscar.Enabled = True
        Else
            pnlTurnos.Enabled = False
            btnBuscar.Enabled = False
            ' Unchecking rebinds, which replaces the unassigned list that btnBuscar may have
            ' narrowed by turn.
            CargarBindings()
        End If

    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        If cbxOrdenComprobante.SelectedItem.ToString.ToUpper = "FECHA ENTREGA" Then
            ' Filters only the unassigned list, by whole hours of the search window, keeping the
            ' same order flag.
            Cls.filtrarPorTurnos(CInt(dtpTurnoDesde.Value.Hour), CInt(dtpTurnoHasta.Value.Hour), bgsLstNoAsignado, True)
        Else
            Cls.filtrarPorTurnos(CInt(dtpTurnoDesde.Value.Hour), CInt(dtpTurnoHasta.Value.Hour), bgsLstNoAsignado, False)
        End If
    End Sub
    Private Sub dtpFecha_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles dtpFecha.Validating
        If dtpFecha.Value < ClsVariablesSesion.Instancia.FechaHoy Then
            erpError.SetError(dtpFecha, "Debe ser posterior o igual a la fecha actual")
            ' A date before the session's current date is flagged and keeps the focus;
            ' ValidateChildren then makes btnAceptar skip the save.
            e.Cancel = True
        Else
            erpError.SetError(dtpFecha, Nothing)

        End If
    End Sub

    Private Sub cbxOrdenComprobante_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbxOrdenComprobante.SelectedValueChanged
        'Segun la selecciòn del combo, mostramos los datos segun los turnos
        If cbxOrdenComprobante.SelectedItem IsNot Nothing AndAlso dgvFactNoAsignados.Rows.Count > 0 Then
            CargarBindings()
        End If
    End Sub
End Class
