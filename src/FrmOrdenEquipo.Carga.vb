' Loads and shows a service order for a piece of equipment, kept in the shared Cls.Orden that
' every method here reads or changes. The constructors fill that order from a budget, a client or
' an existing order, and decide whether the client may be changed and whether prices are shown. On
' Load the form is styled and cost controls are shown or hidden, then a client branch may be
' requested. CargarOrden then fills the labels, dates and line row states and binds the lines
' grid. Client changes go through btnBuscarCliente_Click, SetClienteSucursal and MostrarCliente,
' and a one-shot timer can open the budget search after the form appears.
Imports modEntities
Imports modEntidad
Imports modFunciones
Imports modStock
Imports modEstilos
Imports modPermisos
Imports Telerik.WinControls.UI

Partial Public Class FrmOrdenEquipo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Owns the order being edited (Cls.Orden), which is the only state the methods here share.
    ''' </summary>
    Dim Cls As New ClsServicios
    Dim ClsPres As New ClsPresupuesto
    ''' <summary>
    ''' Sits between dgvLineas and the line list from Cls.getSourceLineasOrden; ActualizarSource
    ''' replaces its data and refreshes it.
    ''' </summary>
    Dim bgsLineas As New BindingSource
    ''' <summary>
    ''' Set by each constructor before Load, then read by CargarOrden to enable btnBuscarCliente;
    ''' most constructors allow it only when no client id is set, the parameterless one always
    ''' allows it.
    ''' </summary>
    Dim permitirCambioCliente As Boolean = False
    ''' <summary>
    ''' Computed in VisibilidadControles from the client's characteristics; while false, a saved
    ''' order (id &gt; 0) loses line editing and the price menu items.
    ''' </summary>
    Dim permitirCambios As Boolean = False
    ''' <summary>
    ''' Stays True unless a constructor receives mostrarCostos.
    ''' </summary>
    Dim mostrarCostos As Boolean = True

    ''' <summary>
    ''' When true and the order has no client branch yet, Load asks for one; only the client
    ''' constructor can turn it off.
    ''' </summary>
    Dim UsaClienteSucursal As Boolean = True
    Dim ClsPE As New modStock.ClsProductoExistencia


    ''' <summary>
    ''' Starts with a new order on which the client can always be chosen.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        permitirCambioCliente = True

    End Sub

    Public Sub New(Presupuesto As modEntities.presupuesto, mostrarCostos As Boolean)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        Cls.OrdenFromPresupuesto(Presupuesto, Nothing)

        ' The client button is enabled only when the budget's entidad_id is 0.
        permitirCambioCliente = (Presupuesto.entidad_id = 0)

        Me.mostrarCostos = mostrarCostos

    End Sub

    ''' <summary>
    ''' Same as the overload with mostrarCostos, but costs stay visible.
    ''' </summary>
    Public Sub New(Presupuesto As modEntities.presupuesto)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        Cls.OrdenFromPresupuesto(Presupuesto, Nothing)

        permitirCambioCliente = (Presupuesto.entidad_id = 0)

    End Sub

    Public Sub New(Presupuesto As modEntities.presupuesto, SucursalDestino As modEntities.sucursal)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        Cls.OrdenFromPresupuesto(Presupuesto, Nothing)

        permitirCambioCliente = (Presupuesto.entidad_id = 0)

        ' Runs after OrdenFromPresupuesto so the destination branch replaces the one taken from
        ' the budget; if it differs from the session branch, ControlesPrespuestoDesdeOtraSucursal
        ' later locks most of the form.
        Cls.Orden.sucursal_id = SucursalDestino.id
        Cls.Orden.Sucursal = SucursalDestino

    End Sub

    ''' <summary>
    ''' Para poder setear el usaClienteSucursal
    ''' </summary>
    ''' <param name="Cliente">Cliente</param>
    ''' <param name="usaClienteSucursal">Si se seleccionará sucursal de cliente incialmente</param>
    Public Sub New(Cliente As cliente, usaClienteSucursal As Boolean)

        InitializeComponent()

        Cls.Orden.cliente_id = Cliente.id

        ' A client id of 0 leaves the client selectable on the form.
        permitirCambioCliente = (Cliente.id = 0)

        Me.UsaClienteSucursal = usaClienteSucursal

    End Sub

    Public Sub New(orden As orden, mostrarCostos As Boolean)

        InitializeComponent()

        Cls.Orden = orden
        ' A saved order gets row state "U", the same mark CargarOrden puts on the lines of
        ' existing orders; a new one keeps its current state.
        If Cls.Orden.id > 0 Then Cls.Orden.EstadoFila = "U"c
        Me.mostrarCostos = mostrarCostos

        Me.Name = "FrmOrdenEquipoModif"

        permitirCambioCliente = (Cls.Orden.cliente_id = 0)

    End Sub

    Public Sub New(mostrarCostos As Boolean)

        InitializeComponent()

        Me.mostrarCostos = mostrarCostos

        permitirCambioCliente = (Cls.Orden.cliente_id = 0)

    End Sub

    ''' <summary>
    ''' The order matters: VisibilidadControles needs the order's client to compute permitirCambios,
    ''' and CargarOrden runs later so its branch check can override any enabling done before it.
    ''' </summary>
    Private Sub FrmOrdenEquipo_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load


        btnModificarCliente.Image = My.Resources.client

        Dim ClsE As New ClsEstilo(Nothing)
        ClsE.AplicarEstilo(Me, False)

        ClsE.AddHotKey(Me, btnTraerPresupuesto, "BUSCAR", "Buscar presupuestos")

        dgvLineas.AutoGenerateColumns = False 'Super importante esta prop para que tome las columnas del dgv
        dgvLineas.DataSource = bgsLineas

        VisibilidadControles()

        ' SetClienteSucursal repeats the empty-branch check, so this only saves the call when a
        ' branch is already set.
        If UsaClienteSucursal AndAlso Cls.Orden.cliente_sucursal_id = 0 Then
            SetClienteSucursal(Cls.Orden.Cliente)
        End If

        CargarOrden()

        AdecuarEstilos()


        ' The parameter defaults to "NO" and only exact "SI" starts the timer, so the search opens
        ' after Load finishes instead of during it.
        If modEntities.parametro.GetValor("BUSCA AUTOMATICA PRESUPUESTO", "NO", "Indica si se desea que se busque automaticamente un presupuesto relacionado a un equipo") = "SI" Then
            tmrPresupuestos.Start()
        End If


        ' Runs the client validation handler once by hand with e = Nothing, so that handler must
        ' cope with empty event arguments.
        lblCliente_Validating(lblCliente, Nothing)

        ' With no photos the label keeps its designer text.
        If Cls.Orden.lst_Foto.Count <> 0 Then
            lblCantImagenesAdjuntadas.Text = "Cantidad de imágenes  # " & Cls.Orden.lst_Foto.Count.ToString
        End If

        txtEquipo.Select()

        If Cls.Orden.equipo_id > 0 Then
            txtEquipo.Text = Cls.Orden.Equipo.vCodigoMarcaModelo
        End If

        If modEntities.cfg_Configuracion.Param_USA_HORA_EN_FECHA_COMPROMISO_OT Then
            ClsServicios.AjustarFormatoFechaCompromisoOT(True, dtpFechaFin, Nothing)
        End If

    End Sub

    Private Sub VisibilidadControles()
        colImporte.Visible = mostrarCostos
        colDescuento.Visible = mostrarCostos
        colSubTotal.Visible = mostrarCostos
        lblTotal.Visible = mostrarCostos
        lblTitTotal.Visible = mostrarCostos
        btnModificarPrecio.Visible = mostrarCostos

        btnDescuento.Visible = mostrarCostos
        btnRecargo.Visible = mostrarCostos

        ' Each button's Tag holds the permission key checked for the current session user.
        btnBuscarProductoStk.Enabled = modEntities.ClsVariablesSesion.Instancia.Usuario.vTienePermiso(btnBuscarProductoStk.Tag)
        btnModificarEquipo.Enabled = modEntities.ClsVariablesSesion.Instancia.Usuario.vTienePermiso(btnModificarEquipo.Tag)

        ' True only if the client has a characteristic of type "CLIENTE.PERMITE MODIFICAR ORDEN"
        ' whose description is "SI" in any letter case.
        permitirCambios = Cls.Orden.Cliente.lstEntidadCaracteristica.Exists(Function(x) x.Caracteristica.tipo = "CLIENTE.PERMITE MODIFICAR ORDEN" And x.Caracteristica.descripcion.ToUpper = "SI")

        ' The menu items are removed, not just disabled, so nothing later on this form can bring
        ' them back.
        If Cls.Orden.id > 0 And Not permitirCambios Then
            spcAgregarLinea.Enabled = False
            cmsLineas.Items.Remove(btnDescuento)
            cmsLineas.Items.Remove(btnRecargo)
            cmsLineas.Items.Remove(btnModificarPrecio)
        End If
    End Sub

    ''' <summary>
    ''' Abre automáticamente el frmbuscaPresupuesto
    ''' </summary>
    Private Sub tmrPresupuestos_Tick(sender As Object, e As EventArgs) Handles tmrPresupuestos.Tick
        ' Stopping and disposing makes the timer fire only once.
        tmrPresupuestos.Stop()
        tmrPresupuestos.Dispose()

        ' The budget search opens only for an order with no product and no labor lines, such as a
        ' fresh empty order.
        If Cls.Orden.lst_OrdenProducto_stk.Count = 0 And Cls.Orden.lst_OrdenTrabajo.Count = 0 Then
            btnTraerPresupuesto_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub CargarOrden()

        ' Disabled first, then set from permitirCambioCliente once the order is known.
        btnBuscarCliente.Enabled = False

        With Cls.Orden

            If .equipo_id > 0 Then
                lblEquipo.Text = .Equipo.vCodigoMarcaModelo
            Else
                lblEquipo.Text = "(Sin Equipo)"
                btnModificarEquipo.Enabled = False
                lklEstadoEquipo.Enabled = False
            End If

            btnBuscarCliente.Enabled = permitirCambioCliente

            ' A new order takes the session branch when it has none, and its number is the branch
            ' id with width 4 and the next number from ReturnLastNro with width 8, both passed to
            ' CerosAIzq with "0" and joined by a dash.
            If .id = 0 Then
                'Es una ORDEN NUEVA
                .sucursal_id = If(.sucursal_id = 0, ClsVariablesSesion.Instancia.Sucursal.id, .sucursal_id)
                lblNroOrden.Text = FuncUtiles.CerosAIzq(.sucursal_id, 4, "0", True) & "-" & FuncUtiles.CerosAIzq(Cls.Orden.ReturnLastNro(.sucursal_id), 8, "0", True)
                lblFecha.Text = ClsMain.FechaHora.ToShortDateString & " " & ClsMain.FechaHora.ToShortTimeString
                ' One hour ahead, then the minutes are subtracted: at 10:37 this gives 11:37 and
                ' then 11:00; seconds are kept.
                dtpFechaFin.Value = ClsMain.FechaHora.AddHours(1)
                'Le quito los minutos:
                dtpFechaFin.Value = dtpFechaFin.Value.AddMinutes(dtpFechaFin.Value.Minute * (-1))

                ' MinDate is set after Value, and the new value is already later than now, so the
                ' assignment above is not rejected.
                dtpFechaFin.MinDate = ClsMain.FechaHora
                ' Every line of a new order is marked "N".
                For Each Ot In .lst_OrdenTrabajo
                    Ot.EstadoFila = "N"c
                Next
                For Each OP In .lst_OrdenProducto_stk
                    OP.EstadoFila = "N"c
                Next
            Else
                'Ya existe la ORDEN
                lblNroOrden.Text = .nro_orden
                lblFecha.Text = .fecha_hora.ToShortDateString & " " & .fecha_hora.ToShortTimeString
                dtpFechaFin.Value = .fecha_compromiso
                dtpFechaFin.MinDate = .fecha_hora

                For Each Ot In .lst_OrdenTrabajo
                    Ot.EstadoFila = "U"c
                Next

                ' Product lines get "U" only when they are tied to a deposit: a non-stock product
                ' with deposito_id > 0, or a stock product whose v_deposito_id > 0; any other line
                ' keeps its state.
                For Each op In .lst_OrdenProducto_stk
                    If op.producto_id > 0 AndAlso Not op.Producto.es_producto_stk AndAlso op.deposito_id > 0 Then
                        op.EstadoFila = "U"c
                    ElseIf op.producto_stk_id > 0 AndAlso op.Producto_stk.es_producto_stk AndAlso op.Producto_stk.v_deposito_id > 0 Then
                        op.EstadoFila = "U"c
                    End If
                Next
            End If
            ' MostrarCliente runs before the branch check, which may then disable the controls it
            ' just filled.
            MostrarCliente()
            ControlesPrespuestoDesdeOtraSucursal()
            txtObservaciones.Text = .observaciones
        End With

        ActualizarSource()

    End Sub

    Private Sub ControlesPrespuestoDesdeOtraSucursal()
        ' When the order's branch is not the session branch, every top-level control is disabled,
        ' then spcTodo and its Panel2 are re-enabled, Panel1 stays off, the grid loses its context
        ' menu, and only Aceptar and Cancelar are turned back on.
        If Cls.Orden.sucursal_id <> modEntities.ClsVariablesSesion.Instancia.Sucursal.id Then

            'Está trabajando con un presupuesto desde otra sucursal

            For Each ctr As Control In Me.Controls
                ctr.Enabled = False
            Next

            spcTodo.Enabled = True
            spcTodo.Panel1.Enabled = False
            spcTodo.Panel2.Enabled = True
            dgvLineas.ContextMenuStrip = Nothing
            spcAgregarLinea.Enabled = False
            btnTraerPresupuesto.Enabled = False

            'Botones 
            btnAceptar.Enabled = True
            btnCancelar.Enabled = True

        End If
    End Sub

    Private Sub AdecuarEstilos()
        ClsEstilo.AplicarPropiedad(lblTotal, "ForeColor", "SEMAFORO_VERDE")
    End Sub

    Private Sub ActualizarSource()
        bgsLineas.DataSource = Cls.getSourceLineasOrden
        ' False means the grid refreshes its values without rereading the column schema.
        bgsLineas.ResetBindings(False)
    End Sub

    Private Sub btnBuscarCliente_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarCliente.Click

        ' When the order has a client, the button clears the order's client and branch instead of
        ' searching.
        If Cls.Orden.Cliente.id > 0 Then
            Cls.Orden.cliente_id = 0
            Cls.Orden.Cliente = Nothing
            Cls.Orden.cliente_sucursal_id = 0
            Cls.Orden.ClienteSucursal = Nothing
        Else
            ' The dialog returns the chosen client in its Tag.
            Dim DlgCliente As New modEntidad.DlgCliente
            If DlgCliente.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim ClienteSeleccionado As New cliente
                ClienteSeleccionado = CType(DlgCliente.Tag, cliente)

                'Si el equipo está asociado a otro Cliente le pregunto si es el mismo
                If Cls.Orden.Equipo.id > 0 AndAlso Cls.Orden.Equipo.lstClienteEquipo.Count > 0 AndAlso Cls.Orden.Equipo.lstClienteEquipo.Find(Function(x) x.cliente_id = ClienteSeleccionado.id) Is Nothing Then
                    'Pregunto si quiere seleccionar ese cliente para el Equipo
                    Dim msg As String = ""

                    msg = "Equipo: " & Cls.Orden.Equipo.vCodigoMarcaModelo & vbCrLf & vbCrLf &
                    "Clientes asociados: " & vbCrLf

                    For Each o In Cls.Orden.Equipo.lstClienteEquipo
                        msg &= "         - " & o.Cliente.ApeyNom & ", DNI: " & o.Cliente.nro_documento & vbCrLf
                    Next

                    msg &= vbCrLf &
                            vbCrLf &
                            "*Si Guarda el presupuesto con un cliente distinto, este se asociará al equipo. " & vbCrLf &
                            " Para más información vaya a la Gestión de Equipos"

                    Dim DIng As New FrmInfo("Advertencia", msg, "¿Desea seleccionar el cliente de todas formas?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, False)
                    If DIng.ShowDialog = Windows.Forms.DialogResult.Yes Then
                        ' SetClienteSucursal runs first and may itself set the client from the
                        ' chosen branch before Cliente is assigned here.
                        SetClienteSucursal(ClienteSeleccionado)
                        Cls.Orden.Cliente = ClienteSeleccionado
                        txtTrabajo.Select()
                    End If
                Else
                    SetClienteSucursal(ClienteSeleccionado)
                    Cls.Orden.Cliente = ClienteSeleccionado
                    txtTrabajo.Select()
                End If



            End If
            ' Disposed whether or not a client was picked.
            DlgCliente.Dispose()
        End If
        ' Refreshes the button, label and data panel for both the clear and the search outcomes.
        MostrarCliente()

    End Sub

    ''' <summary>
    ''' Acts only when the order has no client branch and the client's branch list exists. With more
    ''' than one branch a searchable grid is shown, and the pick sets the branch and client, both id
    ''' and object, from the branch; cancelling changes nothing. With exactly one, only the branch
    ''' id is set, and with none, nothing happens.
    ''' </summary>
    Private Sub SetClienteSucursal(ClienteSeleccionado As modEntities.cliente)

        'Pregunto si el presupuesto no tiene ya una sucursal de cliente cargada
        If Cls.Orden.cliente_sucursal_id = 0 AndAlso ClienteSeleccionado.lst_Cliente_sucursal IsNot Nothing Then
            If ClienteSeleccionado.lst_Cliente_sucursal.Count > 1 Then

                Dim lst = ClienteSeleccionado.lst_Cliente_sucursal.Select(Function(x) New With {x.nombre, x.direccion, x.vZonaNombre, x}).ToList
                Dim dFiltro As New FrmGrillaConBuscador(lst, "Sucursal Cliente: " & ClienteSeleccionado.ApeyNom, False, False)
                ClsEstilo.AplicarEstilo(dFiltro, True, ClsVariablesSesion.Instancia)
                If dFiltro.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim item As modEntities.cliente_sucursal = dFiltro.Tag
                    Cls.Orden.cliente_sucursal_id = item.id
                    Cls.Orden.ClienteSucursal = item
                    Cls.Orden.cliente_id = item.cliente_id
                    Cls.Orden.Cliente = item.Cliente
                End If

            ElseIf ClienteSeleccionado.lst_Cliente_sucursal.Count = 1 Then
                Cls.Orden.cliente_sucursal_id = ClienteSeleccionado.lst_Cliente_sucursal.FirstOrDefault.id
            End If
        End If

    End Sub

    Private Sub MostrarCliente()
        ' A client id above 0 turns the button into "Quitar cliente"; otherwise it searches.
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
        ' The data panel is emptied and rebuilt on every call, so repeated calls do not pile up
        ' tables.
        pnlDatosCliente.Controls.Clear()
        pnlDatosCliente.Controls.Add(ClsCliente.getTableDatosCliente(Cls.Orden.Cliente, Cls.Orden.ClienteSucursal, False, 0))


    End Sub

    Private Sub btnModificarEquipo_Click(sender As System.Object, e As System.EventArgs) Handles btnModificarEquipo.Click
        Cls.ModificarDatosEquipo()
        ' Refreshes the label with the equipment's code, brand and model after
        ' ModificarDatosEquipo.
        lblEquipo.Text = Cls.Orden.Equipo.vCodigoMarcaModelo
    End Sub

End Class
