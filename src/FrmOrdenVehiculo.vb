' Builds and edits a vehicle work order (OT) from one of several starting points: a blank order, a
' budget, a client and vehicle, or an existing order. The constructors fill Cls.Orden, and the
' Load handler shows it in a grid bound through bgsLineas. Each line edit changes Cls.Orden and
' then calls ActualizarSource. Rebinding raises DataBindingComplete, which recomputes the total
' and the per-row icons. SelectionChanged copies the current row's work and product lines into
' Cls.Orden_trabajo and Cls.Orden_producto_stk, and the context-menu handlers act on those. Saving
' validates the child controls, may first ask for the vehicle-state record (vuelta al auto), and
' persists everything inside one transaction.
Imports modEntities
Imports modStock
Imports modVentas
Imports modServicios
Imports modFunciones

Public Class FrmOrdenVehiculo
    ''' <summary>
    ''' Shared state for the whole form: Cls.Orden is the order being edited, and Cls.Orden_trabajo
    ''' and Cls.Orden_producto_stk hold the lines of the selected grid row.
    ''' </summary>
    Dim Cls As New ClsServicios
    ''' <summary>
    ''' Used only by btnVueltaAuto_Click, to look up and hold the vehicle-state record that is
    ''' linked to the order's budgets.
    ''' </summary>
    Dim ClsPres As New ClsPresupuesto
    ''' <summary>
    ''' Grid data source; its contents are rebuilt from Cls.getSourceLineasOrden on every
    ''' ActualizarSource call.
    ''' </summary>
    Dim bgsLineas As New BindingSource

    Dim permitirCambioCliente As Boolean = False 'Controla si puede cambiar el cliente (sobre todo para vender a consumidor final de presupuesto a cliente comun)
    Dim permitirCambios As Boolean = False 'Controla si se pueden modificar las lineas
    ''' <summary>
    ''' When False, VisibilidadControles hides the amount, discount and subtotal columns, the total
    ''' labels and the price and promotion menu items. It is only set through the existing-order
    ''' constructor.
    ''' </summary>
    Dim mostrarCostos As Boolean = True
    ''' <summary>
    ''' Filled only by the budget constructor with descriptions of budget lines that could not be
    ''' copied into the order. FrmOrdenVehiculo_Shown lists them once the form is on screen.
    ''' </summary>
    Dim LineasNoAgregadas As New List(Of String)
    ''' <summary>
    ''' Re-entry guard for btnAceptar_Click, so a second click while a save is in progress does
    ''' nothing.
    ''' </summary>
    Dim _guardando As Boolean = False

    ''' <summary>
    ''' Used by txtProducto_KeyDown for the quick lookup of a product by the typed text.
    ''' </summary>
    Dim ClsPE As New modStock.ClsProductoExistencia

    Sub New()
        InitializeComponent()
        ' A blank order leaves the client open to be chosen.
        permitirCambioCliente = True
    End Sub
    ''' <param name="Presupuesto">Presupuesto</param>
    Sub New(Presupuesto As presupuesto)
        InitializeComponent()
        ' OrdenFromPresupuesto builds Cls.Orden from the budget and adds the lines it skipped to
        ' LineasNoAgregadas.
        Cls.OrdenFromPresupuesto(Presupuesto, LineasNoAgregadas)
        ' The client can be changed only when the budget has no entity, so a budget for an unnamed
        ' buyer can still be turned into an order for a real client.
        permitirCambioCliente = CBool(Presupuesto.entidad_id = 0)
    End Sub
    ''' <param name="Presupuesto">Presupuesto</param>
    ''' <param name="SucursalDestino">Sucursal en la cual se está facturando</param>
    Sub New(Presupuesto As presupuesto, SucursalDestino As sucursal)
        InitializeComponent()
        ' This overload passes Nothing as the skipped-lines list, so FrmOrdenVehiculo_Shown has
        ' nothing to report for it.
        Cls.OrdenFromPresupuesto(Presupuesto, Nothing)
        permitirCambioCliente = CBool(Presupuesto.entidad_id = 0)
        ' Overriding the branch makes CargarOrden keep it instead of the session branch.
        ' ControlesPrespuestoDesdeOtraSucursal then locks the form when it differs from the
        ' session branch.
        Cls.Orden.sucursal_id = SucursalDestino.id
        Cls.Orden.Sucursal = SucursalDestino
    End Sub
    ''' <summary>
    ''' Constructor de la clase, si se le pasa un cliente, automáticamente lo carga como cliente de la orden
    ''' </summary>
    ''' <param name="Cliente">Cliente a asociar a la orden</param>
    Sub New(Cliente As cliente, Vehiculo As vehiculo)
        InitializeComponent()
        ' Only the ids are set here; CargarOrden and MostrarCliente read Cls.Orden.Vehiculo and
        ' Cls.Orden.Cliente later.
        Cls.Orden.cliente_id = Cliente.id
        Cls.Orden.vehiculo_id = Vehiculo.id
        ' A real client (id > 0) is fixed for the order; with id 0 the user may still pick one.
        permitirCambioCliente = CBool(Cliente.id = 0)
    End Sub

    Sub New(orden As orden, mostrarCostos As Boolean)
        InitializeComponent()
        ' The order object is edited in place, so the caller's instance reflects every change made
        ' in the form.
        Cls.Orden = orden
        ' 'U' is the row marker this form gives to already saved records. Lines added later get
        ' 'N', and removed ones get 'D'.
        If Cls.Orden.id > 0 Then Cls.Orden.EstadoFila = "U"
        Me.mostrarCostos = mostrarCostos
        ' Gives the form a distinct Name when it is opened to edit an existing order.
        Me.Name = "FrmOrdenVehiculoModif"
        ' An order saved without a client can still get one; otherwise the client stays fixed.
        permitirCambioCliente = CBool(Cls.Orden.cliente_id = 0)
    End Sub

    Private Sub FrmOrdenVehiculo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnModificarCliente.Image = My.Resources.client

        ' Applies the shared style to the form and registers the search hotkey for the
        ' budget-lookup button.
        Dim cEsti As New modEstilos.ClsEstilo(Nothing)
        cEsti.AplicarEstilo(Me, False)
        cEsti.AddHotKey(Me, btnTraerPresupuesto, "BUSCAR", "Buscar presupuestos")

        ' Columns are defined in the designer, so auto-generation is turned off before the source
        ' is attached.
        dgvLineas.AutoGenerateColumns = False
        dgvLineas.DataSource = bgsLineas
        ' VisibilidadControles must run before CargarOrden because it may remove menu items and
        ' disable the add-line panel. CargarOrden and ControlesPrespuestoDesdeOtraSucursal then
        ' adjust enabled states on top of that.
        VisibilidadControles()
        CargarOrden()

        AdecuarEstilos()
        ' The timer fires once; its Tick handler stops and disposes it, then opens the budget
        ' picker only if the order still has no lines.
        tmrPresupuestos.Start() 'Damos un tiempo para que se pueda ver el grilla si es q hay presupuestos

        ' Called directly to show at once whether the client lacks mandatory data. The handler
        ' never reads e, so passing Nothing is fine.
        lblCliente_Validating(lblCliente, Nothing)

        ' Count is used as a Boolean, so the label is updated only when at least one photo is
        ' attached.
        If Cls.Orden.lst_Foto.Count Then lblCantImagenesAdjuntadas.Text = "Cantidad de imágenes  # " & Cls.Orden.lst_Foto.Count.ToString

        If cfg_Configuracion.Param_USA_HORA_EN_FECHA_COMPROMISO_OT Then
            ' With this parameter on, the commitment-date picker is switched to a format that
            ' includes the time.
            ClsServicios.AjustarFormatoFechaCompromisoOT(True, dtpFechaFin, Nothing)
        End If
    End Sub

    Private Sub VisibilidadControles()
        ' All of these follow the single mostrarCostos flag, so costs are either shown everywhere
        ' or nowhere.
        colImporte.Visible = mostrarCostos
        colDescuento.Visible = mostrarCostos
        colSubTotal.Visible = mostrarCostos
        lblTotal.Visible = mostrarCostos
        lblTitTotal.Visible = mostrarCostos
        btnModificarPrecio.Visible = mostrarCostos
        btnDescuento.Visible = mostrarCostos
        btnRecargo.Visible = mostrarCostos

        'Según permisos
        btnBuscarProductoStk.Enabled = ClsVariablesSesion.Instancia.Usuario.vTienePermiso(btnBuscarProductoStk.Tag)
        btnModificarVehiculo.Enabled = ClsVariablesSesion.Instancia.Usuario.vTienePermiso(btnModificarVehiculo.Tag)

        ' Line editing is allowed only when the client has a characteristic of type
        ' "CLIENTE.PERMITE MODIFICAR ORDEN" whose description is "SI" (case-insensitive). Any
        ' other client, including none, blocks it.
        permitirCambios = Cls.Orden.Cliente.lstEntidadCaracteristica.Exists(Function(x) x.Caracteristica.tipo = "CLIENTE.PERMITE MODIFICAR ORDEN" And x.Caracteristica.descripcion.ToUpper = "SI")
        If permitirCambios = False Then
            ' Without permission the add-line panel is disabled. The discount, surcharge and price
            ' items are taken out of the context menu for the life of the form, not just hidden.
            spcAgregarLinea.Enabled = False
            cmsLineas.Items.Remove(btnDescuento)
            cmsLineas.Items.Remove(btnRecargo)
            cmsLineas.Items.Remove(btnModificarPrecio)
        End If
    End Sub

    Private Sub FrmOrdenVehiculo_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Count as Boolean: the message appears only when at least one budget line was skipped.
        If LineasNoAgregadas.Count Then
            MessageBox.Show("Las siguientes líneas no fueron agregadas a la OT:" & Environment.NewLine & _
                            String.Join(Environment.NewLine, LineasNoAgregadas), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub tmrPresupuestos_Tick(sender As Object, e As EventArgs) Handles tmrPresupuestos.Tick
        ' Stopping and disposing here makes the tick a one-shot delay after Load.
        tmrPresupuestos.Stop()
        tmrPresupuestos.Dispose()

        ' Both collections must be empty: an order that already has work or product lines does not
        ' open the budget picker.
        If Cls.Orden.lst_OrdenProducto_stk.Count = 0 And Cls.Orden.lst_OrdenTrabajo.Count = 0 Then
            ' Passing Nothing for sender and e is fine because the click handler never reads them.
            btnTraerPresupuesto_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub CargarOrden()
        ' Disabled first and re-enabled further down only when permitirCambioCliente allows it.
        btnBuscarCliente.Enabled = False
        ' The tyre checkbox takes its caption from the "ORDEN.NEUMATICO" characteristic. When that
        ' characteristic is missing, the box is hidden and its Tag gets an empty caracteristica,
        ' so the save code reads an id of 0 and skips it.
        Dim oCar = ClsEnumerados.Instancia.lstCaracteristica.Find(Function(x) x.tipo = "ORDEN.NEUMATICO")
        If oCar IsNot Nothing Then
            chkCarNeumatico.Text = oCar.descripcion
            chkCarNeumatico.Tag = oCar
        Else
            chkCarNeumatico.Visible = False
            chkCarNeumatico.Tag = New caracteristica
        End If

        With Cls.Orden
            'Vehiculo
            If .vehiculo_id > 0 Then
                lblVehiculo.Text = .Vehiculo.vChapaMarcaModelo
            Else
                lblVehiculo.Text = "(Sin vehículo)"
                ' With no vehicle, the vehicle edit and vehicle-state buttons stay disabled.
                btnModificarVehiculo.Enabled = False
                btnVueltaAuto.Enabled = False
            End If
            btnBuscarCliente.Enabled = permitirCambioCliente 'Se deja para que se pueda cargar un cliente pero no cambiarlo

            If .id = 0 Then
                'Si no es un presupuesto que se esta guardando, la orden es nueva
                .sucursal_id = If(.sucursal_id = 0, ClsVariablesSesion.Instancia.Sucursal.id, .sucursal_id)
                ' Builds the displayed order number as branch and number, padded by CerosAIzq to 4
                ' and 8 places with "0". For example, branch 3 and number 125 would read
                ' 0003-00000125. The same text is written back to nro_orden on save.
                lblNroOrden.Text = modFunciones.FuncUtiles.CerosAIzq(.sucursal_id, 4, "0", True) & "-" & modFunciones.FuncUtiles.CerosAIzq(Cls.Orden.ReturnLastNro(.sucursal_id), 8, "0", True)
                lblFecha.Text = ClsMain.FechaHora.ToShortDateString & " " & ClsMain.FechaHora.ToShortTimeString
                ' The default commitment is one hour from now, with the minutes then removed. For
                ' example, 10:37 becomes 11:37 and then 11:00; seconds are not touched.
                dtpFechaFin.Value = ClsMain.FechaHora.AddHours(1)
                dtpFechaFin.Value = dtpFechaFin.Value.AddMinutes(dtpFechaFin.Value.Minute * -1) 'para que la fecha compromiso tenga de componente de hora y minuto 00:00
                ' The commitment date cannot be set earlier than the moment the order is opened;
                ' for saved orders, earlier than its creation.
                dtpFechaFin.MinDate = ClsMain.FechaHora
            Else
                ' Saved orders keep their stored number and dates instead of getting new ones.
                lblNroOrden.Text = .nro_orden
                lblFecha.Text = .fecha_hora.ToShortDateString & " " & .fecha_hora.ToShortTimeString
                dtpFechaFin.Value = .fecha_compromiso
                dtpFechaFin.MinDate = .fecha_hora

                ' Every loaded work line is flagged as saved so the persistence step treats it as
                ' existing.
                For Each oT In Cls.Orden.lst_OrdenTrabajo
                    oT.EstadoFila = "U"
                Next

                For Each oT In Cls.Orden.lst_OrdenProducto_stk
                    ' Product lines are flagged 'U' only when a stock location is involved: a
                    ' non-stock product with a deposit, or a stock item whose own deposit is set.
                    ' Other product lines keep whatever marker they came with.
                    If oT.producto_id > 0 AndAlso oT.Producto.es_producto_stk = False AndAlso oT.deposito_id > 0 Then
                        oT.EstadoFila = "U"
                    ElseIf oT.producto_stk_id > 0 AndAlso oT.Producto_stk.es_producto_stk Then
                        If oT.Producto_stk.v_deposito_id > 0 Then
                            oT.EstadoFila = "U"
                        End If
                    End If
                Next
            End If
        End With

        ' Renders the client section before the branch check, which may then disable the controls
        ' involved.
        MostrarCliente()

        ' Runs after the branch is final, so an order for another branch opens read-only apart
        ' from accept and cancel.
        ControlesPrespuestoDesdeOtraSucursal()

        txtObservaciones.Text = Cls.Orden.observaciones

        ' The first binding triggers DataBindingComplete, which fills the total and the row icons.
        ActualizarSource()
    End Sub

    Private Sub ControlesPrespuestoDesdeOtraSucursal()
        ' Applies only when the order's branch differs from the session branch; otherwise the form
        ' keeps the state set earlier.
        If Cls.Orden.sucursal_id <> ClsVariablesSesion.Instancia.Sucursal.id Then
            ' Disables every top-level control first; the lines below then re-enable selected
            ' parts.
            For Each con As Control In Me.Controls
                con.Enabled = False
            Next
            ' The container is re-enabled so that Panel2 can be enabled inside it while Panel1
            ' stays off.
            spcTodo.Enabled = True
            spcTodo.Panel1.Enabled = False
            spcTodo.Panel2.Enabled = True


            ' Removing the context menu blocks every line operation on the grid.
            dgvLineas.ContextMenuStrip = Nothing
            spcAgregarLinea.Enabled = False
            btnTraerPresupuesto.Enabled = False
            chkCarNeumatico.Enabled = False

            ' Accept and cancel stay usable, so the order can still be saved or closed.
            btnAceptar.Enabled = True
            btnCancelar.Enabled = True
        End If
    End Sub

    Private Sub AdecuarEstilos()
        ' Colours the total through the named style key "SEMAFORO_VERDE".
        modEstilos.ClsEstilo.AplicarPropiedad(lblTotal, "ForeColor", "SEMAFORO_VERDE")
    End Sub

    Private Sub ActualizarSource()
        ' Every edit to Cls.Orden goes through here. The grid is rebuilt from the order's current
        ' lists, and ResetBindings(False) makes it repaint them.
        bgsLineas.DataSource = Cls.getSourceLineasOrden
        bgsLineas.ResetBindings(False)
    End Sub

    ''' <summary>
    ''' When Cls.Orden.Cliente has an id, the order's client is cleared; otherwise the client
    ''' picker opens.
    ''' </summary>
    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        If Cls.Orden.Cliente.id > 0 Then
            Cls.Orden.cliente_id = 0
            Cls.Orden.Cliente = Nothing
        Else
            ' The dialog returns the chosen client in its Tag.
            Dim oDlg As New modEntidad.DlgCliente
            If oDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim oCliente As New cliente
                oCliente = oDlg.Tag

                ' Controlar que el cliente corresponda con el vehiculo. No corresponde si el vehiculo tiene clientes asociados y el cliente elegido no esta incluido en el vehiculo
                ' Caso valido por fecha con muchos a muchos. El cliente nuevo ya esta asociado a otro vehiculo
                If Cls.Orden.Vehiculo.id > 0 AndAlso Cls.Orden.Vehiculo.lstClienteVehiculo.Count > 0 AndAlso Cls.Orden.Vehiculo.lstClienteVehiculo.Find(Function(x) x.cliente_id = oCliente.id) Is Nothing Then
                    Dim mensaje As String = ""
                    ' Lists each client already associated with the vehicle (name and document
                    ' number) so the user can compare before confirming.
                    mensaje = "Vehículo: " & Cls.Orden.Vehiculo.vChapaMarcaModelo & vbNewLine & vbNewLine & "Clientes asociados: " & vbNewLine
                    For Each cVeh_Cli In Cls.Orden.Vehiculo.lstClienteVehiculo
                        mensaje = mensaje & "        " & " - " & cVeh_Cli.Cliente.ApeyNom & ", DNI: " & cVeh_Cli.Cliente.nro_documento & vbNewLine
                    Next
                    mensaje = mensaje & vbNewLine & vbNewLine & "*Si Guarda el presupuesto con un cliente distinto, este se asociará al vehículo. " & vbNewLine & " Para más información vaya a la Gestión de Vehículos"
                    Dim oFrm As New FrmInfo("Advertencia", mensaje, "¿Desea seleccionar el cliente de todas formas?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, False)
                    ' Answering No leaves the previous client (none) in place; MostrarCliente
                    ' below still refreshes the display.
                    If oFrm.ShowDialog = DialogResult.Yes Then
                        Cls.Orden.Cliente = oCliente
                        txtTrabajo.Select()
                    End If
                Else
                    Cls.Orden.Cliente = oCliente
                    txtTrabajo.Select()
                End If
            End If
            oDlg.Dispose()
        End If
        ' Runs in every path, including the clear and cancel cases, so the button icon and labels
        ' match Cls.Orden.Cliente.
        MostrarCliente()
    End Sub

    Private Sub MostrarCliente()
        ' The button doubles as search and remove: with a client it shows the delete icon and
        ' "Quitar cliente", without one the search icon.
        If Cls.Orden.Cliente.id > 0 Then
            btnBuscarCliente.Image = My.Resources.borrar
            ToolTip1.SetToolTip(btnBuscarCliente, "Quitar cliente")
            lblCliente.Text = Cls.Orden.Cliente.ApeyNom
            lblCliente.Font = New Font(lblCliente.Font.FontFamily.Name, 8, FontStyle.Bold)

            lblTitDatosCliente.Visible = False
        Else
            btnBuscarCliente.Image = My.Resources.buscar
            ToolTip1.SetToolTip(btnBuscarCliente, "Buscar cliente")
            lblCliente.Text = "(Sin especificar)"
            lblCliente.Font = New Font(lblCliente.Font.FontFamily.Name, 8, FontStyle.Regular)

            lblTitDatosCliente.ForeColor = Color.Gray
            lblTitDatosCliente.Visible = True
        End If

        ' The client detail table is rebuilt each time; the old one is cleared so tables do not
        ' pile up.
        pnlDatosCliente.Controls.Clear()
        ' The table is built 25 pixels narrower than the panel.
        Dim iWMer As Integer = pnlDatosCliente.Width - 25
        pnlDatosCliente.Controls.Add(modEntidad.ClsCliente.getTableDatosCliente(Cls.Orden.Cliente, Nothing, True, iWMer))
        pnlDatosCliente.VerticalScroll.Visible = True
    End Sub

    Private Sub btnModificarVehiculo_Click(sender As Object, e As EventArgs) Handles btnModificarVehiculo.Click
        ' Lets the service edit the vehicle, then refreshes the plate, make and model label from
        ' the result.
        Cls.ModificarDatosVehiculo(True)
        lblVehiculo.Text = Cls.Orden.Vehiculo.vChapaMarcaModelo
    End Sub

    Private Sub btnVueltaAuto_Click(sender As Object, e As EventArgs) Handles btnVueltaAuto.Click

        'permite MODIFICAR VUELTA AL AUTO
        Dim permiteModificar As Boolean = False
        ' Users authorised for "MODIFICAR VUELTA AL AUTO" get an editable form even when the
        ' record already has data. For everyone else cargadoPreviamente starts as True.
        permiteModificar = usuario_autorizado.EstaAutorizado("MODIFICAR VUELTA AL AUTO", "Permite modificar una vuelta al auto ya cargada.", 0)

        Dim cargadoPreviamente As Boolean = Not permiteModificar

        Dim esNuevo As Boolean = False
        Dim copia = ""

        ' When the call comes from btnAceptar_Click, the message is prefixed to say the record has
        ' not been loaded yet.
        If sender IsNot btnVueltaAuto Then
            copia = "Aún no se ha cargado la vuelta al auto. "
        End If

        ClsPres.VehiculoEstado = Cls.Orden.vVehiculoEstado

        ' This block runs only when the order has no vehicle-state record or the record has no
        ' data. It then searches for an earlier record for the same vehicle, passing Date.MinValue
        ' as the date.
        If ClsPres.VehiculoEstado.id = 0 Or Not ClsPres.VehiculoEstado.vDatosCargados Then
            cargadoPreviamente = False
            '25/09/2023 | Busco si existe vuelta al auto previa
            ClsPres.VehiculoEstado = ClsPres.getVehiculoEstado(Cls.Orden.Vehiculo, Date.MinValue)

            ' A vehiculo_id above 0 means an earlier record was found. Declining to view it ends
            ' the handler with nothing changed.
            If ClsPres.VehiculoEstado.vehiculo_id > 0 Then
                If MessageBox.Show(copia & "El vehículo tiene una vuelta al auto cargada recientemente. ¿Desea visualizarla?", "Vuelta al Auto", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    Dim oFrmVeEst = modPermisos.ClsPermisos.loadForm(New FrmVehiculoEstado(ClsPres.VehiculoEstado), False)
                    oFrmVeEst.MdiParent = Nothing
                    oFrmVeEst.ShowDialog()

                    Dim modif As Boolean = False

                    If MessageBox.Show("¿Desea utilizar esta vuelta al auto para la orden actual? Si selecciona ""No"", podrá cargar una nueva.", "Vuelta al Auto", MessageBoxButtons.YesNo, MessageBoxIcon.None) = DialogResult.Yes Then
                        ' Links the found record to each of the order's budgets that is not yet
                        ' linked (vehiculo_estado_id 0). Fields are set on
                        ' VehiculoEstadoPresupuesto right after it is set to Nothing, so the code
                        ' relies on that property handing back a new object once cleared.
                        For Each pres In Cls.Orden.vLstPresupuestos
                            If pres.VehiculoEstadoPresupuesto.vehiculo_estado_id = 0 Then
                                pres.VehiculoEstadoPresupuesto = Nothing
                                pres.VehiculoEstadoPresupuesto.Vehiculo_estado = ClsPres.VehiculoEstado
                                pres.VehiculoEstadoPresupuesto.presupuesto_id = pres.id

                                pres.VehiculoEstadoPresupuesto.EstadoFila = "N"
                                ClsPres.VehiculoEstado.lstVehiculoEstadoPresupuesto.Add(pres.VehiculoEstadoPresupuesto)
                                '25/09/2023 | Cargadopreviamente desde presupuesto no va mas, se lo cargo en el if de arriba
                                modif = Cls.Orden.vVehiculoEstado.vDatosCargados
                            End If
                        Next
                        ' Reusing the earlier record ends here: the budgets are linked, but the
                        ' vehicle-state form is not opened and Cls.Orden.vVehiculoEstado is not
                        ' replaced.
                        Exit Sub
                    Else
                        ' Choosing a new record clears ClsPres.VehiculoEstado and attaches the
                        ' order's vehicle; it is then treated as new and editable.
                        esNuevo = True
                        cargadoPreviamente = False
                        ClsPres.VehiculoEstado = Nothing
                        ClsPres.VehiculoEstado.Vehiculo = Cls.Orden.Vehiculo
                    End If
                Else
                    Exit Sub
                End If
            Else
                '01/11/2023 | No tiene vuelta al auto, uso la misma estructura del presupuesto para crearla
                ClsPres.VehiculoEstado.Vehiculo = Cls.Orden.Vehiculo
                esNuevo = True
                cargadoPreviamente = False
            End If
        End If

        Dim oFrm As Form = Nothing
        ' A record that already has data, opened by a user without the modify permission, uses the
        ' one-argument form constructor. The other cases pass False as a second argument.
        If cargadoPreviamente Then
            oFrm = modPermisos.ClsPermisos.loadForm(New FrmVehiculoEstado(ClsPres.VehiculoEstado), False)
        Else
            oFrm = modPermisos.ClsPermisos.loadForm(New FrmVehiculoEstado(ClsPres.VehiculoEstado, False), False)
        End If

        oFrm.MdiParent = Nothing

        If oFrm.ShowDialog = DialogResult.OK Then
            ' Only editable sessions write back. The record is flagged 'U' and becomes the order's
            ' vehicle state; a read-only view changes nothing even on OK.
            If cargadoPreviamente = False Then

                ClsPres.VehiculoEstado.EstadoFila = "U"
                Cls.Orden.vVehiculoEstado = ClsPres.VehiculoEstado

                If esNuevo Then
                    ' A new record is linked to the order's unlinked budgets only if it has no
                    ' links yet, so repeated OKs do not add duplicate links.
                    If ClsPres.VehiculoEstado.lstVehiculoEstadoPresupuesto.Count = 0 Then
                        For Each pres In Cls.Orden.vLstPresupuestos
                            If pres.VehiculoEstadoPresupuesto.vehiculo_estado_id = 0 Then
                                pres.VehiculoEstadoPresupuesto = Nothing
                                pres.VehiculoEstadoPresupuesto.Vehiculo_estado = ClsPres.VehiculoEstado
                                pres.VehiculoEstadoPresupuesto.presupuesto_id = pres.id

                                pres.VehiculoEstadoPresupuesto.EstadoFila = "N"
                                ClsPres.VehiculoEstado.lstVehiculoEstadoPresupuesto.Add(pres.VehiculoEstadoPresupuesto)
                            End If
                        Next
                    End If
                End If

            End If
        End If
    End Sub

    Private Sub btnTraerPresupuesto_Click(sender As Object, e As EventArgs) Handles btnTraerPresupuesto.Click
        Dim lstExcluidos = New List(Of presupuesto_linea)
        ' Budget lines already used by non-removed order lines are excluded, so the picker cannot
        ' bring the same budget line in twice. Lines marked 'D' become available again.
        lstExcluidos.AddRange(Cls.Orden.lst_OrdenTrabajo.FindAll(Function(x) x.EstadoFila <> "D").Select(Function(x) x.PresupuestoLinea).ToList)
        lstExcluidos.AddRange(Cls.Orden.lst_OrdenProducto_stk.FindAll(Function(x) x.EstadoFila <> "D").Select(Function(x) x.PresupuestoLinea).ToList)
        Dim oDlg As New DlgPresupuestosLineas(Cls.Orden.Vehiculo, Cls.Orden.Cliente, lstExcluidos, True)
        If oDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The selected budget lines come back in the dialog's Tag and are appended to the
            ' order.
            Cls.AgregarLineasAOrden(CType(oDlg.Tag, List(Of presupuesto_linea)), True, Nothing)
            ActualizarSource()
        End If
    End Sub

    Private Sub dgvLineas_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvLineas.DataBindingComplete
        ' Recomputed after every rebinding, so the total always matches the order's current lines.
        lblTotal.Text = String.Format("{0:c}", Cls.Orden.v_precioTotal)
        If chkCarNeumatico.Visible Then
            ' The tyre box is ticked automatically when a non-annulled product line, whether a
            ' catalogue product or a stock item, belongs to a rubro listed in
            ' Cls.RubroNeumatico.lstLineaVerticalIds.
            chkCarNeumatico.Checked = Cls.Orden.lst_OrdenProducto_stk.Exists(Function(x) Not x.vAnulado AndAlso ((x.producto_id > 0 AndAlso Cls.RubroNeumatico.lstLineaVerticalIds.Contains(x.Producto.rubro_id)) OrElse (x.producto_stk_id > 0 AndAlso Cls.RubroNeumatico.lstLineaVerticalIds.Contains(CType(x.Producto_stk, producto).rubro_id))))
        End If
        ' The annulled column appears only if a line has an anulado date other than 1900-01-01
        ' 00:00:00, which the code uses as "not annulled".
        colAnulado.Visible = Cls.Orden.lst_OrdenProducto_stk.Exists(Function(x) x.anulado <> "1900-01-01 00:00:00") Or Cls.Orden.lst_OrdenTrabajo.Exists(Function(x) x.anulado <> "1900-01-01 00:00:00")

        ' Row items are read late-bound. Each one exposes both an OrdenProducto and an
        ' OrdenTrabajo, and the ids show which one is real.
        For Each dgvr As DataGridViewRow In dgvLineas.Rows
            dgvr.Cells(colProd.Index).Value = My.Resources.vacio
            dgvr.Cells(colProd.Index).ToolTipText = ""
            Dim oOP As orden_producto_stk = dgvr.DataBoundItem.OrdenProducto
            ' A catalogue product with no stock item and no deposit gets the "missing stock
            ' product" icon, unless it is annulled.
            If oOP.producto_id > 0 AndAlso oOP.producto_stk_id = 0 AndAlso oOP.deposito_id = 0 Then
                If Not oOP.vAnulado Then
                    dgvr.Cells(colProd.Index).Value = My.Resources.orden_falta_asignar_prod_stock
                    dgvr.Cells(colProd.Index).ToolTipText = "Falta indicar el producto del stock"
                End If
            End If
            oOP = Nothing
            Dim oOT As orden_trabajo = dgvr.DataBoundItem.OrdenTrabajo
            ' A priced work line with no mechanic (usuario_id 0) gets the "missing mechanic" icon.
            ' It is checked after the product test, so it would overwrite that icon on the same
            ' row.
            If oOT.trabajo_precio_id > 0 AndAlso oOT.usuario_id = 0 Then
                If Not oOT.vAnulado Then
                    dgvr.Cells(colProd.Index).Value = My.Resources.orden_falta_asignar_mecanico
                    dgvr.Cells(colProd.Index).ToolTipText = "Falta asignar mecánico"
                End If
            End If
            oOT = Nothing


            ' Annulled rows show a cross and a tooltip with the annulment date and reason; the
            ' others are reset to the blank image.
            If dgvr.DataBoundItem.anulado <> "1900-01-01 00:00:00" Then
                dgvr.Cells(colAnulado.Index).Value = My.Resources.cross
                dgvr.Cells(colAnulado.Index).ToolTipText = dgvr.DataBoundItem.anulado.ToShortDateString & " Anulado: " & dgvr.DataBoundItem.vMotivoAnulacion
            Else
                dgvr.Cells(colAnulado.Index).Value = My.Resources.vacio
                dgvr.Cells(colAnulado.Index).ToolTipText = ""
            End If
        Next
    End Sub

    Private Sub btnModificarDescripcion_Click(sender As Object, e As EventArgs) Handles btnModificarDescripcion.Click
        ' A row counts as a product when it has a catalogue product or a stock item. For stock
        ' items the modifiable test uses the item's underlying product.
        Dim bEsProd As Boolean = Cls.Orden_producto_stk.producto_id > 0 Or Cls.Orden_producto_stk.producto_stk_id > 0
        Dim bEsProdModif As Boolean = bEsProd AndAlso modServicios.ClsPresupuesto.ProductoModificable(IIf(Cls.Orden_producto_stk.producto_stk_id > 0, Cls.Orden_producto_stk.Producto_stk.Producto, Cls.Orden_producto_stk.Producto))
        Dim bEsTrabajoModif As Boolean = Cls.Orden_trabajo.trabajo_precio_id > 0
        ' A work line's description is editable only when its price record's marca contains
        ' "DESCRIPCION MODIFICABLE" (case-insensitive).
        Dim bEsTrabModifReal As Boolean = bEsTrabajoModif AndAlso Cls.Orden_trabajo.Trabajo_precio.marca.ToUpper.Contains("DESCRIPCION MODIFICABLE")

        ' Does nothing when no row is selected or neither the work nor the product side allows
        ' editing.
        If dgvLineas.CurrentRow IsNot Nothing AndAlso (bEsTrabModifReal Or bEsProdModif) Then
            Dim descActual As String
            Dim descOrig As String

            ' Work lines keep their visible text in observacion; product lines keep it in
            ' descripcion. Both show the original text in the prompt.
            If bEsTrabajoModif Then
                descActual = Cls.Orden_trabajo.observacion
                descOrig = Cls.Orden_trabajo.vDescripcionOriginal
            Else
                descActual = Cls.Orden_producto_stk.descripcion
                descOrig = Cls.Orden_producto_stk.vDescripcionOriginal
            End If
            Dim frmDesc As New FrmIngresar("Indique la descripción que desee mostrar para la línea: " & descOrig, "Descripción", descActual, "V", 0, True, True)
            modEstilos.ClsEstilo.AplicarEstilo(frmDesc, ClsVariablesSesion.Instancia)
            If frmDesc.ShowDialog = Windows.Forms.DialogResult.OK Then
                If bEsProd Then
                    ' Stock products are one record per unit, so getCantidad asks how many and the
                    ' first that many records in the row get the new text.
                    If Cls.Orden_producto_stk.Producto.es_producto_stk Then
                        Dim lstOP = CType(dgvLineas.CurrentRow.Cells(colLstOP.Index).Value, List(Of orden_producto_stk))
                        Dim iCant As Integer = ClsFacturaVta.getCantidad(lstOP, "Indicar Descripción", "Indique a cuántas unidades de la línea desea asignar esta descripción")
                        For i = 1 To iCant
                            lstOP(i - 1).descripcion = frmDesc.Tag
                        Next
                    ElseIf Cls.Orden_producto_stk.Producto.es_producto_stk = False Then
                        ' The quantity prompt accepts decimals ("D") only when the "PRODUCTO
                        ' CANTIDAD CON DECIMALES" parameter is "SI"; otherwise it takes whole
                        ' numbers ("I").
                        Dim tpc As String = "I"
                        If modEntities.parametro.GetValor("PRODUCTO CANTIDAD CON DECIMALES", "NO", "SI: si es sistema maneja cantidades de productos con decimales, NO: si solo maneja cantidades entera").Equals("SI") Then
                            tpc = "D"
                        End If
                        Dim frmCant As New FrmIngresar("Indique a cuántas unidades de la línea desea asignar esta descripción", "Indicar Descripción", Cls.Orden_producto_stk.cantidad, tpc, Cls.Orden_producto_stk.cantidad, True, True)
                        modEstilos.ClsEstilo.AplicarEstilo(frmCant, ClsVariablesSesion.Instancia)
                        Application.DoEvents()
                        If frmCant.ShowDialog = Windows.Forms.DialogResult.OK Then
                            Dim iCant As Object = frmCant.Tag
                            ' A partial quantity splits the line. The clone is made before the
                            ' description changes, so it keeps the old text with the remaining
                            ' quantity, and the original gets the new text. For example, 5 units
                            ' and 2 entered give a clone of 3 and an original of 2.
                            If iCant <> Cls.Orden_producto_stk.cantidad Then
                                Dim nLinea = New orden_producto_stk
                                nLinea = Cls.Orden_producto_stk.Clone
                                nLinea.cantidad -= iCant
                                nLinea.ProductoCantidad.cantidad = nLinea.cantidad
                                Cls.Orden.lst_OrdenProducto_stk.Add(nLinea)
                            End If
                            Cls.Orden_producto_stk.cantidad = iCant
                            Cls.Orden_producto_stk.ProductoCantidad.cantidad = iCant
                            Cls.Orden_producto_stk.descripcion = frmDesc.Tag
                        End If
                    End If
                Else
                    ' Work lines follow the same pattern as stock products: the first iCant
                    ' records of the row get the new observation.
                    Dim lstOT = CType(dgvLineas.CurrentRow.Cells(colLstOT.Index).Value, List(Of orden_trabajo))
                    Dim iCant As Integer = ClsFacturaVta.getCantidad(lstOT, "Indicar Descripción", "Indique a cuántas unidades de la línea desea asignar esta descripción")
                    For i = 1 To iCant
                        lstOT(i - 1).observacion = frmDesc.Tag
                    Next
                End If

                ActualizarSource()
            End If
        End If
    End Sub

    Private Sub btnProductoStk_Click(sender As Object, e As EventArgs) Handles btnProductoStk.Click
        ' Hands the selected product line and the row's record list to the service, which assigns
        ' the stock item; the grid is then refreshed.
        Dim lstOP = CType(dgvLineas.CurrentRow.Cells(colLstOP.Index).Value, List(Of orden_producto_stk))
        Cls.AsignarProductoStk(Cls.Orden_producto_stk, False, lstOP, Cls.Orden, True)
        ActualizarSource()
    End Sub

    Private Sub btnModificarPrecio_Click(sender As Object, e As EventArgs) Handles btnModificarPrecio.Click
        Dim bEsProd As Boolean = Cls.Orden_producto_stk.producto_id > 0 Or Cls.Orden_producto_stk.producto_stk_id > 0
        Dim bEsProdModif As Boolean = bEsProd AndAlso modServicios.ClsPresupuesto.ProductoModificable(IIf(Cls.Orden_producto_stk.producto_stk_id > 0, Cls.Orden_producto_stk.Producto_stk.Producto, Cls.Orden_producto_stk.Producto))
        Dim bEsTrabajoModif As Boolean = Cls.Orden_trabajo.trabajo_precio_id > 0
        ' And binds tighter than Or, so this reads as "(work line and annulled) or (product line
        ' and annulled)". Annulled lines cannot be repriced.
        Dim bTrabajoAnulado As Boolean = bEsTrabajoModif And Cls.Orden_trabajo.vAnulado Or bEsProd And Cls.Orden_producto_stk.vAnulado
        If dgvLineas.CurrentRow IsNot Nothing AndAlso Not bTrabajoAnulado Then
            ' Products qualify through ProductoModificable. Work lines qualify only when their
            ' price record's marca contains "PRECIO MODIFICABLE".
            If bEsProdModif OrElse (bEsTrabajoModif AndAlso Cls.Orden_trabajo.Trabajo_precio.marca.ToUpper.Contains("PRECIO MODIFICABLE")) Then
                ' The prompt opens with the current unit price rounded to two decimals: the work
                ' subtotal price or the product's agreed price.
                Dim frmIng As New FrmIngresar(If(bEsTrabajoModif, Cls.Orden_trabajo.v_trabajoObservacion, Cls.Orden_producto_stk.v_ProdDescripcion), "Precio Unitario", Math.Round(If(bEsTrabajoModif, Cls.Orden_trabajo.vSubTotalPrecio, Cls.Orden_producto_stk.precio_pactado), 2), "D", 0, False, True)
                modEstilos.ClsEstilo.AplicarEstilo(frmIng, ClsVariablesSesion.Instancia)
                If frmIng.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If bEsTrabajoModif Then
                        Dim lstOT = CType(dgvLineas.CurrentRow.Cells(colLstOT.Index).Value, List(Of orden_trabajo))
                        Dim iCant As Integer = ClsFacturaVta.getCantidad(lstOT, "Indicar Precio", "Indique a cuántas unidades de la línea desea asignar este precio")
                        ' The new price goes to the first iCant records of the row, as chosen
                        ' through getCantidad; the rest keep their price.
                        For i = 1 To iCant
                            lstOT(i - 1).precio_pactado = frmIng.Tag
                        Next
                    ElseIf bEsProd Then
                        Dim lstOP = CType(dgvLineas.CurrentRow.Cells(colLstOP.Index).Value, List(Of orden_producto_stk))
                        Dim iCant As Integer = ClsFacturaVta.getCantidad(lstOP, "Indicar Precio", "Indique a cuántas unidades de la línea desea asignar este precio")
                        For i = 1 To iCant
                            lstOP(i - 1).precio_pactado = frmIng.Tag
                        Next
                    End If

                    ActualizarSource()
                End If
            End If
        End If
    End Sub

    Private Sub btnDescuento_Click(sender As Object, e As EventArgs) Handles btnDescuento.Click
        AgregarPromocionLinea(True)
    End Sub

    Private Sub btnRecargo_Click(sender As Object, e As EventArgs) Handles btnRecargo.Click
        AgregarPromocionLinea(False)
    End Sub

    ''' <summary>
    ''' Agrega un nuevo descuento o recargo a una linea de la orden
    ''' </summary>
    ''' <param name="descuento">True para agregar descuentos, False para agregar recargos</param>
    ''' <remarks></remarks>
    Private Sub AgregarPromocionLinea(descuento As Boolean)
        ' The product branch is tried first. A row with both a product and a work line is treated
        ' as a product.
        If Cls.Orden_producto_stk.producto_id > 0 Or Cls.Orden_producto_stk.producto_stk_id > 0 Then
            Dim oProd As producto = IIf(Cls.Orden_producto_stk.producto_stk_id > 0, Cls.Orden_producto_stk.Producto_stk.Producto, Cls.Orden_producto_stk.Producto)
            ' The promotion dialog gets the line's current bonus, subtotal and promotion, the
            ' product and its brand, and the client's entity, so it can offer matching promotions.
            Dim oFrm = modPermisos.ClsPermisos.loadForm(New DlgPromocion("FACTURA CLIENTE", Cls.Orden_producto_stk.bonificacion, Cls.Orden_producto_stk.vSubTotal, Cls.Orden_producto_stk.PromocionLinea, descuento, Not descuento, oProd, Nothing, Cls.Orden.Cliente.Entidad, oProd.MarKa, True, Nothing, Nothing, False), False)
            oFrm.MdiParent = Nothing
            Dim oPL As New promocion_linea
            If oFrm.ShowDialog = DialogResult.OK Then
                oPL = oFrm.Tag
                Dim tpCant As String = "D"
                ' The quantity comes from the grid cell. Anything other than exactly 1 asks how
                ' much of it the promotion covers.
                Dim lineaCant As Decimal = CDec(dgvLineas.CurrentRow.Cells(colCantidad.Index).Value)
                Dim npProd = New npProductoExistencia With {.cantidad = lineaCant}
                Dim recDto As String = If(descuento, "descuento", "recargo")
                Dim cant As Decimal = 0
                If lineaCant <> 1 Then
                    cant = modStock.ClsProductoExistencia.SolicitarCantidades(npProd, tpCant, True, lineaCant, String.Format("Indique a qué cantidad aplicar el {0}:", recDto))
                Else
                    cant = lineaCant
                End If
                If cant <> 0 Then
                    Dim lstOP = CType(dgvLineas.CurrentRow.Cells(colLstOP.Index).Value, List(Of orden_producto_stk))
                    ' Walks the row's records, taking quantity from each until the requested
                    ' amount is covered, so the promotion can apply to part of a line.
                    While cant > 0 AndAlso lstOP.Any
                        Dim op As orden_producto_stk = lstOP.First
                        Dim opAux As orden_producto_stk
                        ' A record larger than the remaining amount is split. The clone ('N')
                        ' keeps the excess without a promotion, and the original shrinks to the
                        ' covered amount. For example, 5 units with 2 requested give a clone of 3
                        ' and a promoted record of 2.
                        If op.cantidad > cant Then
                            opAux = op.Clone
                            opAux.EstadoFila = "N"
                            opAux.cantidad = op.cantidad - cant
                            op.cantidad = cant
                            opAux.ProductoCantidad.cantidad = opAux.cantidad
                            op.ProductoCantidad.cantidad = op.cantidad
                            Cls.Orden.lst_OrdenProducto_stk.Add(opAux)
                        End If
                        With op
                            .promocion_linea_id = oPL.id
                            .PromocionLinea = oPL
                            If oPL.tipo = "PORCENTAJE" Then
                                ' A percentage is turned into an amount on the covered quantity.
                                ' For example, price 100, 2 units and 10 % give a bonus of 20. An
                                ' "IMPORTE" promotion stores its value as the bonus.
                                .bonificacion = Math.Round(.precio_pactado * .cantidad * oPL.descuento / 100, 2)
                            ElseIf oPL.tipo = "IMPORTE" Then
                                .bonificacion = oPL.descuento
                            End If
                        End With
                        cant -= op.cantidad
                        ' Each processed record is dropped from the row's list, so the next pass
                        ' starts with the following record.
                        lstOP.Remove(op)
                    End While
                End If
                ActualizarSource()
            Else
                Exit Sub
            End If
        ElseIf Cls.Orden_trabajo.trabajo_precio_id > 0 Then
            Dim oFrm = modPermisos.ClsPermisos.loadForm(New DlgPromocion("FACTURA CLIENTE", Cls.Orden_trabajo.bonificacion_cliente, Cls.Orden_trabajo.vSubTotalPrecio, Cls.Orden_trabajo.PromocionLineaCliente, descuento, Not descuento, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, False), False)
            oFrm.MdiParent = Nothing
            If oFrm.ShowDialog = DialogResult.OK Then
                Dim lstOT = CType(dgvLineas.CurrentRow.Cells(colLstOT.Index).Value, List(Of orden_trabajo))
                ' For work lines the dialog's promotion is copied onto the first iCant records of
                ' the row.
                Dim iCant As Integer = ClsFacturaVta.getCantidad(lstOT, "Promoción", "Indique a cuántas unidades de la línea desea agregar la promoción")
                For i = 1 To iCant
                    Dim oOT As orden_trabajo = lstOT(i - 1)
                    oOT.PromocionLineaCliente = oFrm.Tag 'No se ezparano la promo de cliente y prov pq a esta altura ya falta poco para cerrar la version
                    oOT.promocion_linea_cliente_id = oOT.PromocionLineaCliente.id
                    If oOT.PromocionLineaCliente.tipo.ToUpper = "PORCENTAJE" Then
                        oOT.bonificacion_cliente = 0
                        ' A percentage is taken from the record's subtotal price. For example, 15
                        ' % of 200 gives 30; otherwise the stored value is used as is.
                        oOT.bonificacion_cliente = oOT.PromocionLineaCliente.descuento * oOT.vSubTotalPrecio / 100
                    Else
                        oOT.bonificacion_cliente = oOT.PromocionLineaCliente.descuento
                    End If
                    oOT = Nothing
                Next
                ActualizarSource()
            Else
                Exit Sub
            End If
        End If
    End Sub

    Private Sub btnQuitarPromo_Click(sender As Object, e As EventArgs) Handles btnQuitarPromo.Click
        If dgvLineas.CurrentRow IsNot Nothing Then
            ' Work lines are tested first. Only the bonus amount and the promotion id are reset,
            ' on the first iCant records that getCantidad returns.
            If Cls.Orden_trabajo.trabajo_precio_id > 0 Then
                Dim lstOT = CType(dgvLineas.CurrentRow.Cells(colLstOT.Index).Value, List(Of orden_trabajo))
                Dim iCant As Integer = ClsFacturaVta.getCantidad(lstOT, "Promoción", "Indique a cuántas unidades de la línea desea quitar la promoción")
                For i = 1 To iCant
                    Dim oOT As orden_trabajo = lstOT(i - 1)
                    oOT.bonificacion_cliente = 0
                    oOT.promocion_linea_cliente_id = 0
                Next
                ActualizarSource()
            ElseIf Cls.Orden_producto_stk.producto_stk_id > 0 Or Cls.Orden_producto_stk.producto_id > 0 Then
                Dim lstOP = CType(dgvLineas.CurrentRow.Cells(colLstOP.Index).Value, List(Of orden_producto_stk))
                Dim iCant As Integer = ClsFacturaVta.getCantidad(lstOP, "Promoción", "Indique a cuántas unidades de la línea desea quitar la promoción")
                For i = 1 To iCant
                    Dim oOP As orden_producto_stk = lstOP(i - 1)
                    oOP.bonificacion = 0
                    oOP.promocion_linea_id = 0
                Next
                ActualizarSource()
            End If
        End If
    End Sub

    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        Dim bQuedoTrabGuardado As Boolean = False
        Dim bQuedoProdGuardado As Boolean = False
        ' Promotion-only rows, such as the whole-order discounts added by btnAgregarDescuentos,
        ' have no trabajo_precio_id, so the promotion id check lets them be removed too.
        If Cls.Orden_trabajo.trabajo_precio_id > 0 Or Cls.Orden_trabajo.promocion_linea_cliente_id > 0 Then 'Controlo promocion_linea_cliente_id para que pueda quitar las promociones agregadas
            Dim lstOT = CType(dgvLineas.CurrentRow.Cells(colLstOT.Index).Value, List(Of orden_trabajo))
            Dim iCant As Integer = ClsFacturaVta.getCantidad(lstOT, "Quitar", "Indique cuántas unidades de la línea desea quitar")
            For i = 1 To iCant
                Dim oOT As orden_trabajo = lstOT(i - 1)
                ' Only unsaved records (id 0) are marked 'D'. Saved ones stay, and the message
                ' below tells the user to annul them instead.
                If oOT.id = 0 Then
                    oOT.EstadoFila = "D"
                Else
                    bQuedoTrabGuardado = True
                End If
            Next
        ElseIf Cls.Orden_producto_stk.producto_id > 0 Then
            Dim lstOP = CType(dgvLineas.CurrentRow.Cells(colLstOP.Index).Value, List(Of orden_producto_stk))
            Dim iCant As Integer = ClsFacturaVta.getCantidad(lstOP, "Quitar", "Indique cuántas unidades de la línea desea quitar")
            For i = 1 To iCant
                Dim oOP As orden_producto_stk = lstOP(i - 1)
                If oOP.id = 0 Then
                    oOP.EstadoFila = "D"
                Else
                    bQuedoProdGuardado = True
                End If
            Next
        End If
        If bQuedoTrabGuardado Or bQuedoProdGuardado Then
            ' The message names trabajos, productos or both, depending on which kinds had saved
            ' records left behind.
            MessageBox.Show("Quedaron " & IIf(bQuedoTrabGuardado, "trabajos ", "") & IIf(bQuedoProdGuardado, "productos ", "") & "sin quitar porque ya fueron guardados. Deberá anularlos.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ActualizarSource()
    End Sub

    Private Sub btnAnularTrabajo_Click(sender As Object, e As EventArgs) Handles btnAnularTrabajo.Click
        ' The reason prompt is created once and shown in whichever branch applies. Its Tag becomes
        ' the "anulado_motivo" extra value.
        Dim frmMotAnula = New FrmIngresar("Indique el motivo de la anulación.", "Motivo", "", "V", 0, True, True)
        modEstilos.ClsEstilo.AplicarEstilo(frmMotAnula, ClsVariablesSesion.Instancia)
        If Cls.Orden_trabajo.trabajo_precio_id > 0 Then
            Dim lstOT = CType(dgvLineas.CurrentRow.Cells(colLstOT.Index).Value, List(Of orden_trabajo))
            ' For work lines the count is asked before the reason. Cancelling the reason leaves
            ' everything unchanged.
            Dim iCant As Integer = ClsFacturaVta.getCantidad(lstOT, "Anular", "Indique cuántas unidades de la línea desea anular")
            If frmMotAnula.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim motivo As String = frmMotAnula.Tag
                Dim fechaHoraAnulacion As Date = ClsMain.FechaHora
                For i = 1 To iCant
                    With lstOT(i - 1)
                        ' Every annulled record in one action shares the same timestamp, taken
                        ' once before the loop.
                        .anulado = fechaHoraAnulacion
                        .setAdicional("anulado_motivo", motivo)
                    End With
                Next
                ActualizarSource()
            End If
        ElseIf (Cls.Orden_producto_stk.producto_id > 0 AndAlso Cls.Orden_producto_stk.Producto.es_producto_stk) Or Cls.Orden_producto_stk.producto_stk_id > 0 Then


            ' A line with an assigned stock item needs confirmation and the "QUITAR STOCK ORDEN"
            ' authorisation before it can be annulled. Refusing either ends the handler.
            If Cls.Orden_producto_stk.producto_stk_id > 0 Then
                If MessageBox.Show("La línea tiene asignado un producto del stock. ¿Desea desasignarlo para poder anular la línea?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    If Not modPermisos.ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "QUITAR STOCK ORDEN", True, "", "Creado dinamicamente, agregar descripcion") Then Exit Sub
                Else
                    MessageBox.Show("No se puede anular la línea porque tiene asignado un producto del stock.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            Dim lstOP = CType(dgvLineas.CurrentRow.Cells(colLstOP.Index).Value, List(Of orden_producto_stk))
            Dim iCant As Integer = ClsFacturaVta.getCantidad(lstOP, "Anular", "Indique cuántas unidades de la línea desea anular")
            If frmMotAnula.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim motivo As String = frmMotAnula.Tag
                Dim fechaHoraAnulacion As Date = ClsMain.FechaHora
                For i = 1 To iCant
                    With lstOP(i - 1)
                        .anulado = fechaHoraAnulacion
                        .setAdicional("anulado_motivo", motivo)
                    End With
                Next
                ActualizarSource()
            End If
        ElseIf Cls.Orden_producto_stk.producto_id > 0 And (Cls.Orden_producto_stk.Producto.es_producto_stk = False) Then
            ' Same gate as above, but here an assigned deposit means stock has been taken.
            If Cls.Orden_producto_stk.deposito_id > 0 Then
                If MessageBox.Show("La línea tiene asignado un producto del stock. ¿Desea desasignarlo para poder anular la línea?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    If Not modPermisos.ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "QUITAR STOCK ORDEN", True, "", "Creado dinamicamente, agregar descripcion") Then Exit Sub
                Else
                    MessageBox.Show("No se puede anular la línea porque tiene asignado un producto del stock.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
            Dim lstOP = CType(dgvLineas.CurrentRow.Cells(colLstOP.Index).Value, List(Of orden_producto_stk))
            ' The default and upper value of the prompt is the row's total quantity.
            Dim iCant As Decimal = lstOP.Sum(Function(x) x.cantidad)
            Dim tpCant As String = "I"
            If modEntities.parametro.GetValor("PRODUCTO CANTIDAD CON DECIMALES", "NO", "SI: si es sistema maneja cantidades de productos con decimales, NO: si solo maneja cantidades entera").Equals("SI") Then
                tpCant = "D"
            End If
            Dim frmCant = New FrmIngresar("Indique cuántas unidades de la línea desea anular", "Cantidad", iCant, tpCant, iCant, True, True)
            modEstilos.ClsEstilo.AplicarEstilo(frmCant, ClsVariablesSesion.Instancia)
            If frmCant.ShowDialog = Windows.Forms.DialogResult.OK Then
                'Anula el registro original
                Dim iCantAnula As Decimal = frmCant.Tag
                Dim cantOriginal = lstOP.Sum(Function(x) x.cantidad)
                'Duplico el de 1
                Dim oOPAnulado = lstOP.First.Clone
                oOPAnulado.cantidad = iCantAnula
                oOPAnulado.id = 0
                oOPAnulado.vDeshacerMovPC = True

                ' The reason is asked only after the quantity. Cancelling here exits before
                ' anything is added or flagged.
                If frmMotAnula.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                Dim motivo As String = frmMotAnula.Tag
                Dim fechaHoraAnulacion As Date = ClsMain.FechaHora
                oOPAnulado.anulado = fechaHoraAnulacion
                oOPAnulado.setAdicional("anulado_motivo", motivo)

                'Marco para eliminar todo
                Dim cantNueva As Decimal = cantOriginal - iCantAnula
                Dim oOPCantNueva As orden_producto_stk = lstOP.Last.Clone
                oOPCantNueva.cantidad = cantNueva
                If oOPCantNueva.cantidad = 0 Then oOPCantNueva.EstadoFila = "D" Else oOPCantNueva.EstadoFila = "U"
                ' All non-annulled original records are flagged 'D', so only the two new records
                ' carry this row's quantity forward.
                For Each oRow In lstOP
                    If oRow.vAnulado = False Then oRow.EstadoFila = "D"
                Next


                Cls.Orden.lst_OrdenProducto_stk.Add(oOPAnulado)
                Cls.Orden.lst_OrdenProducto_stk.Add(oOPCantNueva)
                ActualizarSource()
            End If
        End If
    End Sub


    Private Sub FrmOrdenVehiculo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

    End Sub

    Private Sub dgvLineas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLineas.SelectionChanged
        ' Every row exposes both a work line and a product line. Handlers tell them apart by which
        ' ids are above 0.
        If dgvLineas.CurrentRow Is Nothing Then
            Cls.Orden_trabajo = Nothing
            Cls.Orden_producto_stk = Nothing
        Else
            Cls.Orden_trabajo = dgvLineas.CurrentRow.DataBoundItem.OrdenTrabajo
            Cls.Orden_producto_stk = dgvLineas.CurrentRow.DataBoundItem.OrdenProducto
        End If
    End Sub

    Private Sub cmsLineas_Opening(sender As Object, e As CancelEventArgs) Handles cmsLineas.Opening
        ' Without a current row the menu does not open, so its handlers can read the selected
        ' lines without checking.
        If dgvLineas.CurrentRow Is Nothing Then
            e.Cancel = True
        Else
            Dim bEsTrabajoModif As Boolean = Cls.Orden_trabajo.trabajo_precio_id > 0
            Dim bEsProd As Boolean = Cls.Orden_producto_stk.producto_id > 0 Or Cls.Orden_producto_stk.producto_stk_id > 0
            ' And binds tighter than Or, as in btnModificarPrecio_Click: annulled applies to
            ' whichever side of the row is real.
            Dim bTrabajoAnulado As Boolean = bEsTrabajoModif And Cls.Orden_trabajo.vAnulado Or bEsProd And Cls.Orden_producto_stk.vAnulado
            Dim precioActual As Decimal
            If bEsTrabajoModif Then
                precioActual = Cls.Orden_trabajo.precio_pactado
            ElseIf bEsProd Then
                precioActual = Cls.Orden_producto_stk.precio_pactado
            End If
            Dim bEsProdModif As Boolean = bEsProd AndAlso modServicios.ClsPresupuesto.ProductoModificable(If(Cls.Orden_producto_stk.producto_stk_id > 0, CType(Cls.Orden_producto_stk.Producto_stk, producto_stk).Producto, Cls.Orden_producto_stk.Producto))

            ' When the row is not a product, If(..., Nothing) gives Nothing, which becomes False
            ' here.
            btnModificarDescripcion.Enabled = (bEsTrabajoModif AndAlso Cls.Orden_trabajo.Trabajo_precio.marca.ToUpper.Contains("DESCRIPCION MODIFICABLE")) OrElse If(bEsProd, bEsProdModif, Nothing)
            ' Assigning a stock item is offered only for non-annulled product lines that do not
            ' have one yet, and only to users with the button's permission.
            btnProductoStk.Enabled = bEsProd AndAlso Not bTrabajoAnulado AndAlso Cls.Orden_producto_stk.producto_stk_id = 0 AndAlso ClsVariablesSesion.Instancia.Usuario.vTienePermiso(btnProductoStk.Tag)
            Dim esTrabajoModificable = bEsTrabajoModif AndAlso Cls.Orden_trabajo.Trabajo_precio.marca.ToUpper.Contains("PRECIO MODIFICABLE")
            btnModificarPrecio.Visible = If(bEsProdModif, True, esTrabajoModificable) And Not bTrabajoAnulado
            Dim bTienePromo As Boolean = (bEsTrabajoModif AndAlso Cls.Orden_trabajo.promocion_linea_cliente_id > 0) OrElse bEsProd AndAlso Cls.Orden_producto_stk.promocion_linea_id > 0
            ' Discount and surcharge are offered only when the line has no promotion yet, is not
            ' annulled, has a price above 0 and is not a price-modifiable work line.
            btnDescuento.Visible = Not esTrabajoModificable And Not bTienePromo And Not bTrabajoAnulado And precioActual > 0
            btnRecargo.Visible = Not esTrabajoModificable And Not bTienePromo And Not bTrabajoAnulado And precioActual > 0
            btnQuitarPromo.Visible = bTienePromo
            ' A bonus of 0 or more is labelled a discount and a negative one a surcharge.
            btnQuitarPromo.Text = "Quitar " & If(If(bEsTrabajoModif, Cls.Orden_trabajo.bonificacion_cliente, Cls.Orden_producto_stk.bonificacion) >= 0, "Descuento", "Recargo")
            ' Removal is allowed only for unsaved rows (both ids 0) that carry no ProductoCantidad
            ' product.
            btnQuitar.Enabled = (Cls.Orden_trabajo.id = 0) And (Cls.Orden_producto_stk.id = 0) And Cls.Orden_producto_stk.ProductoCantidad.producto_id = 0
            ' Changing the quantity applies only to unsaved, non-stock product lines.
            btnModificarCantidad.Enabled = Cls.Orden_producto_stk.Producto.es_producto_stk = False And Not bEsTrabajoModif AndAlso Cls.Orden_producto_stk.id = 0

            btnAnularTrabajo.Enabled = (Not bTrabajoAnulado AndAlso ClsVariablesSesion.Instancia.Usuario.vTienePermiso(btnAnularTrabajo.Tag)) And (bEsTrabajoModif Or bEsProd)

        End If
    End Sub

    Private Sub btnBuscarTrabajos_Click(sender As Object, e As EventArgs) Handles btnBuscarTrabajos.Click
        ' The dialog starts from the typed text and the vehicle's model, and shows costs only when
        ' mostrarCostos is True.
        Dim oDlg As New DlgTrabajos(txtTrabajo.Text, True, mostrarCostos, Cls.Orden.Vehiculo.Modelo, 0, Nothing)
        If oDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Cls.AgregarLinea(oDlg.Tag, Nothing, Nothing, 0, Nothing, Nothing, 0)
            ActualizarSource()
        End If
    End Sub

    Private Sub txtTrabajo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTrabajo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter adds the work at once when the typed text resolves to a price record;
            ' otherwise the search dialog opens.
            Dim oTP As trabajo_precio = Cls.getTrabajoPrecio(txtTrabajo.Text)
            If oTP IsNot Nothing Then
                Cls.AgregarLinea(oTP, Nothing, Nothing, 0, Nothing, Nothing, 0)
                ActualizarSource()
            Else
                btnBuscarTrabajos_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub btnBuscarProductoStk_Click(sender As Object, e As EventArgs) Handles btnBuscarProductoStk.Click
        ' The blacklist built from the current order is passed to the dialog.
        Dim lstBlackListPrecios As List(Of npProductoExistencia) = npProductoExistencia.GetBlackList(Cls.Orden)
        Dim oDlg As New DlgProductoExistencias(lstBlackListPrecios, True, txtProducto.Text, True, Nothing, True, mostrarCostos, False, True, False, 0, Cls.Orden.Vehiculo, False, False, Cls.Orden.Equipo, Cls.Orden.Cliente.lista_precio_id, False, False, "", False)
        If oDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each prEx In CType(oDlg.Tag, List(Of npProductoExistencia))
                ' Each selection is added by kind. A stock item with quantity above 0 goes in as
                ' an item; a stock product without an item goes in as a product. A quantity-based
                ' product gets the chosen quantity copied into its ProductoCantidad first. The
                ' client's price list is applied throughout.
                If prEx.producto_stk_id > 0 AndAlso prEx.cantidad > 0 Then
                    Cls.AgregarLinea(Nothing, Nothing, prEx.ProductoStk, Cls.Orden.Cliente.lista_precio_id, Nothing, Nothing, 0)
                ElseIf prEx.Producto.es_producto_stk Then
                    Cls.AgregarLinea(Nothing, prEx.Producto, Nothing, Cls.Orden.Cliente.lista_precio_id, Nothing, Nothing, 0)
                ElseIf prEx.ProductoCantidad.producto_id > 0 Then
                    prEx.ProductoCantidad.cantidad = prEx.cantidad
                    Cls.AgregarLinea(Nothing, Nothing, Nothing, Cls.Orden.Cliente.lista_precio_id, prEx.ProductoCantidad, Nothing, 0)
                End If
            Next
            ActualizarSource()
        End If
    End Sub

    Private Sub txtProducto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProducto.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim lstBlackListPrecios As List(Of npProductoExistencia) = npProductoExistencia.GetBlackList(Cls.Orden)
            Dim prEx = ClsPE.GetProductosExistencias(txtProducto.Text, "", 0, lstBlackListPrecios, "", True, False)
            If prEx IsNot Nothing Then
                ' The quick add always uses 1: on the stock item for stock products, otherwise on
                ' the ProductoCantidad.
                If prEx.producto_stk_id > 0 AndAlso CType(prEx.ProductoStk, producto).es_producto_stk Then
                    prEx.ProductoStk.cantidad = 1
                Else
                    prEx.ProductoCantidad.cantidad = 1
                End If
                ' The plain product is passed only when the result has neither a stock item nor a
                ' quantity product, so each result is added through exactly one of the three
                ' arguments.
                Cls.AgregarLinea(Nothing, IIf(prEx.producto_stk_id = 0 And prEx.ProductoCantidad.producto_id = 0, prEx.Producto, Nothing), prEx.ProductoStk, Cls.Orden.Cliente.lista_precio_id, prEx.ProductoCantidad, Nothing, 0)
                ActualizarSource()
            Else
                ' With no result, the trimmed text is tried as a product code. If that fails too,
                ' the search dialog opens.
                Dim oProd As producto = Cls.getProductoByCodigo(txtProducto.Text.Trim)
                If oProd IsNot Nothing AndAlso oProd.id > 0 Then
                    Cls.AgregarLinea(Nothing, oProd, Nothing, Cls.Orden.Cliente.lista_precio_id, Nothing, Nothing, 0)
                    ActualizarSource()
                Else
                    btnBuscarProductoStk_Click(Nothing, Nothing)
                End If
            End If
        End If
    End Sub

    Private Sub txtProducto_Enter(sender As Object, e As EventArgs) Handles txtProducto.Enter
        ' Shows the field's tooltip as soon as it gets focus.
        ToolTip1.Show(ToolTip1.GetToolTip(sender), sender)
    End Sub

    Private Sub dgvLineas_Validating(sender As Object, e As CancelEventArgs) Handles dgvLineas.Validating
        ' Triggered by ValidateChildren on save: an order with no grid rows cannot be accepted.
        If dgvLineas.RowCount = 0 Then
            ErrorProvider1.SetError(sender, "Agregue al menos una línea")
            e.Cancel = True
            Exit Sub
        End If
        ErrorProvider1.SetError(sender, Nothing)
    End Sub

    Private Sub btnBuscarCliente_Validating(sender As Object, e As CancelEventArgs) Handles btnBuscarCliente.Validating
        ' A client is required unless the vehicle's vDatosCargados is True.
        If Cls.Orden.Cliente.id = 0 And Not Cls.Orden.Vehiculo.vDatosCargados Then
            ErrorProvider1.SetError(sender, "Indique el cliente")
            e.Cancel = True
            Exit Sub
        End If
        ErrorProvider1.SetError(sender, Nothing)
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' The flag and the disabled button stop a second save while the first is still running.
        If Not _guardando Then
            _guardando = True
            btnAceptar.Enabled = False
            Try
                ' Exit Sub inside Try still runs Finally, so the button is enabled again after a
                ' failed validation.
                If Not ValidateChildren() Then Exit Sub
                Dim bEsNuevo = CBool(Cls.Orden.id = 0)
                ' With a vehicle but no loaded vehicle-state data, the vehicle-state flow runs
                ' first. Passing this sender adds the "not loaded yet" prefix to its prompt.
                If Cls.Orden.vehiculo_id > 0 AndAlso Not Cls.Orden.vVehiculoEstado.vDatosCargados Then
                    btnVueltaAuto_Click(sender, Nothing)
                End If
                If MessageBox.Show(My.Resources.CONFIRMACION_GUARDAR, My.Resources.ATENCION, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    With Cls.Orden
                        ' Copies the displayed number, date, notes and client id into the order
                        ' just before persisting.
                        .nro_orden = lblNroOrden.Text
                        .fecha_compromiso = dtpFechaFin.Value
                        .observaciones = txtObservaciones.Text
                        .cliente_id = .Cliente.id

                        If chkCarNeumatico.Visible Then
                            Dim cn As caracteristica = chkCarNeumatico.Tag
                            ' The tyre characteristic is handled only when it exists (id > 0).
                            If cn.id > 0 Then
                                If chkCarNeumatico.Checked Then
                                    'Si no hay carac se agrega
                                    If Not .lst_OrdenCaracteristica.Exists(Function(x) x.caracteristica_id = cn.id) Then
                                        Cls.OrdenCaracteristica = Nothing
                                        Cls.OrdenCaracteristica.caracteristica_id = cn.id
                                        Cls.OrdenCaracteristica.inicio = ClsMain.FechaHora
                                        Cls.OrdenCaracteristica.EstadoFila = "N"
                                        Cls.OrdenCaracteristica.usuario_inicio_id = ClsVariablesSesion.Instancia.Usuario.id
                                        .lst_OrdenCaracteristica.Add(Cls.OrdenCaracteristica)
                                    End If
                                Else
                                    ' Unticking flags the existing record 'D' when one is found.
                                    Cls.OrdenCaracteristica = .lst_OrdenCaracteristica.Find(Function(x) x.caracteristica_id = cn.id)
                                    If Cls.OrdenCaracteristica.caracteristica_id > 0 Then
                                        Cls.OrdenCaracteristica.EstadoFila = "D"
                                    End If
                                End If
                            End If
                        End If

                    End With

                    Dim bResult = False
                    ' Persisting runs in one transaction; on any exception it is rolled back and
                    ' the error text is shown, so nothing is half saved.
                    Cls.IniciarTrn()
                    Try
                        Cls.PersistirOrdenBasica()
                        Cls.gettrn.Commit()
                        bResult = True
                    Catch ex As Exception
                        Cls.gettrn.Rollback()
                        MessageBox.Show(My.Resources.ERROR_GUARDAR & vbNewLine & ex.Message)
                    End Try
                    If bResult Then
                        MessageBox.Show(My.Resources.EXITO_GUARDAR & vbNewLine & "Orden de Trabajo Nro:  " & Cls.Orden.nro_orden & ".", "Éxito")
                        ' The saved order is returned to the caller through Tag, along with
                        ' DialogResult OK.
                        Me.Tag = Cls.Orden

                        'Automaticamente imprime información
                        Cls.ImprimirOrdenNortario(False, True, False)

                        Me.DialogResult = DialogResult.OK
                        Me.Close()
                    End If
                End If
            Finally
                ' After a successful Close the form is disposed or hidden, so the guard stays set.
                ' Otherwise the button and the flag are reset for another attempt.
                If Not Me.IsDisposed AndAlso Me.Visible Then
                    btnAceptar.Enabled = True
                    _guardando = False
                End If
            End Try
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' A new order with no lines closes without asking; any other case asks for confirmation,
        ' with No as the default.
        If (Cls.Orden.id = 0 And dgvLineas.RowCount = 0) Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Else
            If MessageBox.Show(My.Resources.CONFIRMACION_SALIR, My.Resources.ATENCION, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            End If
        End If
    End Sub

    Private Sub lblCliente_Validating(sender As Object, e As CancelEventArgs) Handles lblCliente.Validating
        ErrorProvider1.SetError(sender, Nothing)
        Dim s As String = ""
        If Cls.Orden.Cliente.id > 0 Then
            ' When the client lacks mandatory data, TieneDatosObligatorios supplies the message
            ' shown. The handler never cancels, so it only warns and never blocks focus.
            If Not cliente.TieneDatosObligatorios(Cls.Orden.Cliente, s) Then
                ErrorProvider1.SetError(sender, s)
                Exit Sub
            End If
        Else
            ErrorProvider1.SetError(sender, Nothing)
        End If
    End Sub

    Private Sub btnModificarCliente_Click(sender As Object, e As EventArgs) Handles btnModificarCliente.Click
        If Cls.Orden.Cliente.id > 0 Then
            ' The client editor returns the edited client in its Tag. The old client's
            ' characteristic list is cleared before the client is replaced.
            Dim oFrm = modPermisos.ClsPermisos.loadForm(New modEntidad.FrmAsociado(Cls.Orden.Cliente), False)
            oFrm.MdiParent = Nothing
            If oFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Cls.Orden.Cliente.lstEntidadCaracteristica = Nothing
                Cls.Orden.Cliente = Nothing
                Cls.Orden.Cliente = oFrm.Tag
                ' Re-checks the mandatory data of the replaced client.
                lblCliente_Validating(lblCliente, Nothing)
            Else
                Exit Sub
            End If
        End If
    End Sub

    Private Sub btnAgregarDescuentos_Click(sender As Object, e As EventArgs) Handles btnAgregarDescuentos.Click
        ' Captured before the dialog, so a percentage is always taken from the order total at that
        ' moment.
        Dim precioOrig As Decimal = Cls.Orden.v_precioTotal

        ' Limits the promotion dialog to the NORMAL, GARANTIA and ANULACION types.
        Dim lstTp As List(Of String) = New String() {"NORMAL", "GARANTIA", "ANULACION"}.ToList


        Dim oFrm = modPermisos.ClsPermisos.loadForm(New DlgPromocion("FACTURA CLIENTE", 0, Cls.Orden.v_precioTotal, Nothing, True, False, Nothing, Nothing, Nothing, Nothing, True, lstTp, Nothing, False), False)
        oFrm.MdiParent = Nothing
        If oFrm.ShowDialog = DialogResult.OK Then

            Dim objPromo = oFrm.Tag

            ' A whole-order discount is stored as a work line with no price record and price 0.
            ' Its bonus holds the amount, and the promotion id marks the line, as the existing
            ' comment notes.
            Dim oTrab As New orden_trabajo
            oTrab.observacion = objPromo.descripcion
            oTrab.trabajo_precio_id = 0
            oTrab.precio_pactado = 0
            oTrab.bonificacion_cliente = objPromo.descuento
            oTrab.promocion_linea_cliente_id = objPromo.id 'Se asigna el id de la promoción para mapearlo a attr consolidado_id cuando se persiste
            If objPromo.tipo.ToUpper = "PORCENTAJE" Then
                ' For example, a total of 1000 and 10 % give a bonus of 100; for other types the
                ' stored value is used as is.
                oTrab.bonificacion_cliente = objPromo.descuento * precioOrig / 100
            Else
                oTrab.bonificacion_cliente = objPromo.descuento
            End If
            Cls.Orden.lst_OrdenTrabajo.Add(oTrab)
            ActualizarSource()
            dgvLineas.Refresh()
        End If
    End Sub

    Private Sub btnImportarFoto_Click(sender As Object, e As EventArgs) Handles btnImportarFoto.Click

        Dim tmpClsimagenfoto As New modImagenes.ClsImagenFoto

        tmpClsimagenfoto.PermiteImagen = True

        ' Opens the image form on the same order object, so photos it adds show up in
        ' Cls.Orden.lst_Foto.
        Dim oFpr = New modImagenes.FrmImagenesOrden(Cls.Orden, True, True, "ORDEN.CARACTERISTICA", False, False)

        oFpr.FrmImagenesLoad()

        oFpr.ShowDialog()

        ' Refreshes the photo count after the dialog closes; with no photos the label is left as
        ' it was.
        If Cls.Orden.lst_Foto.Count Then lblCantImagenesAdjuntadas.Text = "Cantidad de imágenes  # " & Cls.Orden.lst_Foto.Count.ToString
    End Sub

    Private Sub cmsLineas_Opened(sender As Object, e As EventArgs)

    End Sub

    Private Sub btnModificarCantidad_Click(sender As Object, e As EventArgs) Handles btnModificarCantidad.Click
        Dim bBorroProdGuardado As Boolean = False
        ' Applies only to quantity-based products, not stock products.
        If Cls.Orden_producto_stk.producto_id > 0 AndAlso Cls.Orden_producto_stk.Producto.es_producto_stk = False Then
            Dim iCant As Decimal = 1
            Dim lstOP = CType(dgvLineas.CurrentRow.Cells(colLstOP.Index).Value, List(Of orden_producto_stk))
            iCant = lstOP.Sum(Function(x) x.cantidad)
            Dim tpCant As String = "I"
            ' Decimals are allowed only when ClsProductoCantidad reports that decimal quantities
            ' are in use.
            If modStock.ClsProductoCantidad.UsaProductoCantidadDecimales Then tpCant = "D"
            ' The prompt asks for the quantity to remove; its default and upper value are the
            ' row's total.
            Dim frmCant = New FrmIngresar("Indique la cantidad a quitar", "Cantidad", iCant, tpCant, iCant, True, True)
            modEstilos.ClsEstilo.AplicarEstilo(frmCant, ClsVariablesSesion.Instancia)
            If frmCant.ShowDialog = Windows.Forms.DialogResult.OK Then
                'Anula el registro original
                Dim iCantModif As Decimal = frmCant.Tag
                Dim cantOriginal = lstOP.Sum(Function(x) x.cantidad)
                'Duplico el de 1
                Dim oOPModif = lstOP.First.Clone
                oOPModif.cantidad = iCantModif

                'Marco para eliminar todo
                Dim oOPModifTodo As orden_producto_stk
                oOPModifTodo = oOPModif
                If oOPModifTodo.id = 0 Then
                    oOPModifTodo.EstadoFila = "D"
                Else
                    bBorroProdGuardado = True
                End If


                'Crea nuevo registro con cantidad nueva
                Dim cantNueva As Decimal = cantOriginal - iCantModif
                Dim oOPCantNueva As orden_producto_stk = lstOP.Last.Clone
                oOPCantNueva.cantidad = cantNueva
                oOPCantNueva.ProductoCantidad.cantidad = cantNueva
                oOPCantNueva.EstadoFila = "N"
                ' The non-annulled original records are flagged 'D' and both clones are appended,
                ' so the row's quantity is carried only by the new records.
                For Each oRow In lstOP
                    If oRow.vAnulado = False Then oRow.EstadoFila = "D"
                Next
                Cls.Orden.lst_OrdenProducto_stk.Add(oOPModif)
                Cls.Orden.lst_OrdenProducto_stk.Add(oOPCantNueva)
            End If
        End If
        ' Warns that some products stayed because they were already saved and must be annulled
        ' instead.
        If bBorroProdGuardado Then
            MessageBox.Show("Quedaron " & IIf(bBorroProdGuardado, "productos ", "") & "sin quitar porque ya fueron guardados. Deberá anularlos.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ActualizarSource()
    End Sub

End Class
