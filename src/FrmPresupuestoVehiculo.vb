' Edits a presupuesto for a vehicle, a client or both. It gathers the plate, the client, work and
' product lines, per-line and global discounts or surcharges, observations and payment method,
' then saves it and can also generate a work order, either plain or supervised. All handlers share
' the ClsPresupuesto in Cls: its Presupuesto holds the data, and its PresupuestoLinea is the line
' the grid's current row points to. The grid is bound through bgsLineas to a filtered copy of the
' line list, so every change to that list must be followed by a rebind and a call to
' dgvPresupuestoLinea_SelectionChanged, which keeps the current line in step. Saving runs
' ValidateChildren and a confirmation, then persistence, order generation and optional SMS inside
' one transaction, and only after a commit does it print and reset or close. btnEstadoCuenta_Click
' and btnGestionClienteOT_Click throw here and must be overridden by a derived form.
Imports modEntities
Imports modPermisos
Imports modFunciones
Imports modEntidad
Imports modStock
Imports modServicios
Imports modVentas
Imports modWebServices
Imports modFiscal
Imports modImagenes
Imports modEstilos

Imports MySql.Data.MySqlClient

Public Class FrmPresupuestoVehiculo

    ''' <summary>
    ''' Holds the presupuesto being edited and the currently selected line. ReiniciarPantalla
    ''' replaces it with a fresh instance after a save on a non-modal form, so nothing else should
    ''' keep references to its old Presupuesto.
    ''' </summary>
    Protected Cls As New ClsPresupuesto
    ''' <summary>
    ''' The grid's source. Its DataSource is a FindAll result, which is a new list, so lines added
    ''' to lstPresupuestoLinea do not appear until DataSource is reassigned and ResetBindings is
    ''' called.
    ''' </summary>
    Protected bgsLineas As New BindingSource
    ''' <summary>
    ''' When False, Load hides the price, discount and total columns, the discount buttons and the
    ''' line context menu. The flag is also passed to the search dialogs, skips the automatic vuelta
    ''' al auto prompt at save, and selects the printing branch.
    ''' </summary>
    Protected mostrarPrecios As Boolean = True

    ''' <summary>
    ''' When False, saving skips PersistirPresupuestoVehiculo but still opens and commits the
    ''' transaction, generates any requested order and puts the presupuesto in Me.Tag for the
    ''' caller.
    ''' </summary>
    Protected persistir As Boolean = True

    ''' <summary>
    ''' Set in Load to the configuration flag combined with ClsFoto.WebServiceAvailable.
    ''' btnImagenes_Click fetches the model photo only when this and fotosPorWebService are both
    ''' true.
    ''' </summary>
    Protected WebServiceFotosState As Boolean

    ''' <summary>
    ''' Read once per form instance from the parameter "USA WEBSERVICE FOTOS", with 0 as its default
    ''' value.
    ''' </summary>
    Protected fotosPorWebService As Boolean = parametro.GetValor("USA WEBSERVICE FOTOS", 0, "Si las fotos se guardan en un webservice en vez de la BD.")

    ''' <summary>
    ''' The image viewer. btnImagenes_Click closes it and sets it to Nothing on a second press, and
    ''' creates a new instance when the button is pressed while no viewer is visible.
    ''' </summary>
    Protected Friend WithEvents frmImg As New FrmImagenes(True, False, "IMAGEN", True, True, True, True, False, True)

    Dim lstTP As New List(Of trabajo_precio)

    ''' <summary>
    ''' Default constructor: Cls starts as a new ClsPresupuesto with no preset vehicle or client.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Presets the vehicle, setting both the object and vehiculo_id, so Load can enable
    ''' btnModificarVehiculo and put the focus on the work box.
    ''' </summary>
    Public Sub New(ByVal Vehiculo As vehiculo)
        InitializeComponent()
        Cls.Presupuesto.Vehiculo = Vehiculo
        Cls.Presupuesto.vehiculo_id = Vehiculo.id
    End Sub

    ''' <summary>
    ''' Presets the client and disables the client search button. Load combines that Enabled state
    ''' with AndAlso, so the button stays disabled and the client cannot be swapped.
    ''' </summary>
    Public Sub New(ByVal Cliente As cliente)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Presupuesto.Cliente = Cliente
        Cls.Presupuesto.entidad_id = Cliente.id
        btnBuscarCliente.Enabled = False
    End Sub

    ''' <summary>
    ''' Same as the client constructor, plus control over persistence and over whether both
    ''' order-generating buttons are shown.
    ''' </summary>
    Public Sub New(ByVal Cliente As cliente, ByVal persistir As Boolean, deshabilitarGenerarOT As Boolean)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Presupuesto.Cliente = Cliente
        Cls.Presupuesto.entidad_id = Cliente.id
        btnBuscarCliente.Enabled = False
        btnGenerarOrden.Visible = Not deshabilitarGenerarOT
        btnGenerarOrdenAgil.Visible = Not deshabilitarGenerarOT
        Me.persistir = persistir
    End Sub

    ''' <summary>
    ''' Sets the Vehiculo and Cliente objects without vehiculo_id or entidad_id. At save entidad_id
    ''' is copied from Cliente.id, while Load still sees vehiculo_id as 0 here, so it leaves
    ''' btnModificarVehiculo disabled and focuses the plate box.
    ''' </summary>
    Public Sub New(ByVal Vehiculo As vehiculo, ByVal Cliente As cliente)
        InitializeComponent()
        Cls.Presupuesto.Vehiculo = Vehiculo
        Cls.Presupuesto.Cliente = Cliente
    End Sub

    ''' <summary>
    ''' Same as the three-argument client constructor, plus initial observations, which
    ''' CargarPresupuesto copies into txtObservaciones.
    ''' </summary>
    Public Sub New(ByVal Cliente As cliente, ByVal persistir As Boolean, deshabilitarGenerarOT As Boolean, observaciones As String)

        ' Llamada necesaria para el diseñador. 
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Presupuesto.Cliente = Cliente
        Cls.Presupuesto.entidad_id = Cliente.id
        Cls.Presupuesto.observaciones = observaciones
        btnBuscarCliente.Enabled = False
        btnGenerarOrden.Visible = Not deshabilitarGenerarOT
        btnGenerarOrdenAgil.Visible = Not deshabilitarGenerarOT
        Me.persistir = persistir
    End Sub

    ''' <summary>
    ''' Opens an existing presupuesto for editing, marked "U". With duplicar it is turned into a new
    ''' copy instead. mostrarPrecios controls all price-related UI in Load.
    ''' </summary>
    Public Sub New(ByVal Presupuesto As presupuesto, ByVal mostrarPrecios As Boolean,
                   Optional duplicar As Boolean = False, Optional DeshabilitarGenerarOT As Boolean = False)
        InitializeComponent()

        Cls.Presupuesto = Presupuesto
        Cls.Presupuesto.EstadoFila = "U"
        Me.mostrarPrecios = mostrarPrecios

        ' Gives the editing form a Name that differs from the one the form has when creating a new
        ' presupuesto.
        Me.Name = "FrmPresupuestoVehiculoModif"


        ' Duplicating resets the id to 0, so Load shows a newly generated number and a title
        ' without "Modificación de", and saving treats the copy as a new presupuesto marked "N".
        If duplicar Then
            Cls.Presupuesto.EstadoFila = "N"

            With Cls.Presupuesto
                ' The copy belongs to the current session user and branch, not to those of the
                ' source presupuesto.
                .usuario_id = ClsVariablesSesion.Instancia.Usuario.id
                .Usuario = ClsVariablesSesion.Instancia.Usuario
                .sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
                .Sucursal = ClsVariablesSesion.Instancia.Sucursal
                .VehiculoEstadoPresupuesto = Nothing

                ' Reprices each line at today's price. A work line takes TrabajoPrecio.precio_vta
                ' and a product line takes Producto.vPrecioVta. A line with neither, such as a
                ' global discount line, keeps its stored price.
                For Each x As presupuesto_linea In .lstPresupuestoLinea
                    If x.trabajo_precio_id <> 0 Then
                        x.precio = x.TrabajoPrecio.precio_vta
                    ElseIf x.producto_id <> 0 Then
                        x.precio = x.Producto.vPrecioVta
                    End If

                    ' Each copied line gets id 0 and loses its order lists, so the copy carries no
                    ' link to the orders of the source presupuesto.
                    x.id = 0
                    x.lstOrdenTrabajo = Nothing
                    x.lstOrdenProducto = Nothing
                Next

                .id = 0
                .lstOrdenEntrega = Nothing
                .vFotoIdAdic = ""
            End With
        End If

        If DeshabilitarGenerarOT Then
            btnGenerarOrden.Visible = False
            btnGenerarOrdenAgil.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Also called by ReiniciarPantalla after Cls is replaced, so every control state here must be
    ''' derived from Cls.Presupuesto and from the constructor flags rather than assumed from the
    ''' designer.
    ''' </summary>
    Private Sub FrmPresupuestoVehiculo_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        btnModificarCliente.Image = My.Resources.Resources.client

        Dim e_e As New ClsEstilo(Nothing)
        e_e.AplicarEstilo(Me, False)

        e_e.AddHotKey(Me, btnBuscarTrabajos, "BUSCAR", "Buscar trabajo")
        e_e.AddHotKey(Me, btnBuscarProductos, "BUSCAR2", "Buscar producto")
        e_e.AddHotKey(Me, btnGenerarOrden, "ACCION 1", "Aceptar y Generar Orden")

        ' The photo web service is used only if the parameter enables it and
        ' ClsFoto.WebServiceAvailable reports it reachable when the form loads.
        WebServiceFotosState = fotosPorWebService And ClsFoto.WebServiceAvailable()

        btnImagenes.Image = My.Resources.Resources.eye

        dgvPresupuestoLinea.AutoGenerateColumns = False
        dgvOrdenesTrabajo.AutoGenerateColumns = False

        ' Binds the grid to the presupuesto's line list. The add and remove handlers later rebind
        ' it to a copy that filters out lines marked "D".
        bgsLineas.DataSource = Cls.Presupuesto.lstPresupuestoLinea
        dgvPresupuestoLinea.DataSource = bgsLineas

        Me.Text = ""
        ' The title is built in two parts. For example, an existing presupuesto with a non-empty
        ' vClienteVehiculo of "X" gives "Modificación de Presupuesto para X", while a new one with
        ' an empty value gives "Presupuesto ".
        If Cls.Presupuesto.id > 0 Then
            Me.Text = "Modificación de "
        End If
        If Cls.Presupuesto.vClienteVehiculo.Trim.Length > 0 Then
            Me.Text = Me.Text & "Presupuesto para " & Cls.Presupuesto.vClienteVehiculo
        Else
            Me.Text = Me.Text & "Presupuesto " & Cls.Presupuesto.vClienteVehiculo
        End If

        ' Fills the number, date, observations, client and vehicle before the price controls are
        ' hidden or shown below.
        CargarPresupuesto()

        colImporte.Visible = mostrarPrecios
        colDescuento.Visible = mostrarPrecios
        colSubTotal.Visible = mostrarPrecios
        lblTitTotal.Visible = mostrarPrecios
        lblTotal.Visible = mostrarPrecios
        btnDescuento.Visible = mostrarPrecios
        btnRecargo.Visible = mostrarPrecios
        btnQuitarPromo.Visible = mostrarPrecios

        ' Without prices the context menu is removed, so price, discount and line-removal actions
        ' are unavailable. A double-click still reaches the description edit.
        If Not mostrarPrecios Then
            dgvPresupuestoLinea.ContextMenuStrip = Nothing
        End If

        ' Once any line already belongs to an order (vOrden.id > 0), the client can no longer be
        ' changed and a direct order cannot be generated again. AndAlso keeps a client button that
        ' a constructor disabled still disabled.
        btnBuscarCliente.Enabled = btnBuscarCliente.Enabled AndAlso Not Cls.Presupuesto.lstPresupuestoLinea.Exists(Function(x) x.vOrden.id > 0)
        btnGenerarOrden.Enabled = Not Cls.Presupuesto.lstPresupuestoLinea.Exists(Function(x) x.vOrden.id > 0)

        btnModificarVehiculo.Enabled = False

        ' Vehicle editing needs a known vehicle id and the permission whose key is stored in the
        ' button's Tag. btnModificarVehiculo.Enabled is later recalculated on every plate key-up.
        If Cls.Presupuesto.vehiculo_id <> 0 And ClsVariablesSesion.Instancia.Usuario.vTienePermiso(btnModificarVehiculo.Tag) Then
            btnModificarVehiculo.Enabled = True
        End If

        ' Focus goes to the plate box when there is no vehicle yet, otherwise straight to the work
        ' search box.
        If Cls.Presupuesto.vehiculo_id = 0 Then
            txtPatente.Select()
        Else
            txtTrabajo.Select()
        End If
    End Sub

    Private Sub CargarFormasPago()
        ' Captured first because assigning DataSource below raises SelectedIndexChanged, which
        ' writes the first listed method into forma_pago_id and would lose the stored choice.
        Dim fp_selected_id = Cls.Presupuesto.forma_pago_id

        With cbxFormaPago
            .ValueMember = "id"
            .DisplayMember = "nombre"
            ' A payment method is offered only if it is enabled for the session's branch, has the
            ' additional value "PRESUPUESTO" for "comprobante", and the client operates with its
            ' tipo. All three conditions are combined with And.
            Dim lst = ClsEnumerados.Instancia.Formas_Pago.FindAll(
                                                Function(x) x.lst_forma_pago_sucursal.Exists(
                                                Function(y) y.sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id) _
                                                                                  And x.hasAdicional("comprobante", "PRESUPUESTO") _
                                                                                  And Cls.Presupuesto.Cliente.OperaCon(x.tipo))
            .DataSource = lst

            ' The previous choice is restored only when it is still in the filtered list.
            ' Otherwise the combo keeps whichever item binding selected.
            If fp_selected_id > 0 Then
                If lst.Exists(Function(x As forma_pago) x.id = fp_selected_id) Then
                    .SelectedValue = fp_selected_id
                End If
            End If
        End With
    End Sub

    Private Sub CargarPresupuesto()
        With Cls.Presupuesto
            If .id > 0 Then
                lblFecha.Text = .fechahora.ToShortDateString
                lblNroPresup.Text = .nro_presupuesto
            Else
                lblFecha.Text = ClsMain.FechaHoy
                ' New presupuestos show a preview number made from the branch nro and
                ' ReturnLastNro, with widths 4 and 8 and "0" as the fill. Saving copies this label
                ' text into nro_presupuesto, so the label is the number source.
                lblNroPresup.Text = FuncUtiles.CerosAIzq(ClsVariablesSesion.Instancia.Sucursal.nro, 4, "0", True) & "-" & FuncUtiles.CerosAIzq(Cls.Presupuesto.ReturnLastNro, 8, "0", True)
            End If


            txtObservaciones.Text = .observaciones

            ' The client is shown after the vehicle fields are set, and MostrarCliente also
            ' reloads the payment methods that depend on the client.
            MostrarCliente()
            MostrarVehiculo()
        End With
    End Sub

    ''' <summary>
    ''' Muestra los datos del cliente en pantalla
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MostrarCliente()
        ' Called after every client change. It switches the search button between search and
        ' remove modes, rebuilds the client data panel, reloads payment methods for the new client
        ' and revalidates the client label.
        With Cls.Presupuesto
            If .Cliente.id > 0 Then
                btnBuscarCliente.Image = My.Resources.Resources.borrar
                ToolTip1.SetToolTip(btnBuscarCliente, "Quitar cliente")
                lblCliente.Text = .Cliente.ApeyNom
                lblCliente.Font = New Font(lblCliente.Font.FontFamily.Name, 8, FontStyle.Bold)
                LinkLblTelefono.Text = .Cliente.v_lstTelefonoPredeterminado
                LinkLblTelefono.Font = New Font(lblCliente.Font.FontFamily.Name, 8, FontStyle.Bold)
                lblTitDatosCliente.Visible = False
                ' The account status button is offered only on a non-modal form with a client,
                ' because its handler must come from a derived form.
                btnEstadoCuenta.Visible = Not Modal
            Else
                btnBuscarCliente.Image = My.Resources.Resources.buscar
                ToolTip1.SetToolTip(btnBuscarCliente, "Buscar cliente")
                lblCliente.Text = "(Sin especificar)"
                lblCliente.Font = New Font(lblCliente.Font.FontFamily.Name, 8, FontStyle.Regular)
                LinkLblTelefono.Text = "(Sin especificar)"
                LinkLblTelefono.Font = New Font(lblCliente.Font.FontFamily.Name, 8, FontStyle.Regular)
                lblTitDatosCliente.ForeColor = Color.Gray
                lblTitDatosCliente.Visible = True
                btnEstadoCuenta.Visible = False
            End If

            ' Old content is removed before a new client table is added, so repeated calls do not
            ' stack tables. The table is 25 pixels narrower than the panel.
            pnlDatosCliente.Controls.Clear()
            Dim ancho = pnlDatosCliente.Width - 25
            pnlDatosCliente.Controls.Add(ClsCliente.getTableDatosCliente(.Cliente, Nothing, True, ancho))
            pnlDatosCliente.VerticalScroll.Visible = True

            ' Payment methods are filtered by Cliente.OperaCon, so the list must be reloaded
            ' whenever the client changes.
            CargarFormasPago()

            ' Validation is run by hand with a Nothing event argument, which lblCliente_Validating
            ' never reads, so the error icon reflects the new client at once.
            lblCliente_Validating(lblCliente, Nothing)

        End With
    End Sub
    ''' <summary>
    ''' A non-empty chapa counts as a known vehicle. Only then are the vuelta al auto button enabled
    ''' and the vehicle's recent work orders loaded into their grid.
    ''' </summary>
    Private Sub MostrarVehiculo()
        With Cls.Presupuesto
            If .Vehiculo.chapa.Trim.Length > 0 Then
                txtPatente.Text = .Vehiculo.chapa
                lblVehiculo.Text = .Vehiculo.vMarcaModelo
                btnVueltaAuto.Enabled = True
                BuscarOrdenesTrabajoRecientes()
            Else
                txtPatente.Text = ""
                lblVehiculo.Text = "(Indique la patente del vehículo)"
                btnVueltaAuto.Enabled = False
            End If
        End With

    End Sub

    ''' <summary>
    ''' Opens the work search seeded with the typed text and the vehicle's model. The selected
    ''' trabajo precio returns in frm.Tag and becomes a new line, after which the grid is rebound
    ''' and the current line resynchronised.
    ''' </summary>
    Private Sub btnBuscarTrabajos_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarTrabajos.Click
        Dim frm As New DlgTrabajos(txtTrabajo.Text,
                                   True, mostrarPrecios, Cls.Presupuesto.Vehiculo.Modelo, 0, Nothing)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim trabajoPrecio = frm.Tag
            Cls.AgregarLinea(trabajoPrecio, Nothing, 0)
            bgsLineas.DataSource = Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D")
            bgsLineas.ResetBindings(False)
            dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)
            txtTrabajo.SelectAll()

        End If
    End Sub

    ''' <summary>
    ''' Enter tries a direct lookup of the typed text. When nothing matches, it falls back to the
    ''' search dialog with the same text.
    ''' </summary>
    Private Sub txtTrabajo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTrabajo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim trabajoPrecio = Cls.getTrabajoPrecio(txtTrabajo.Text)
            If trabajoPrecio IsNot Nothing Then
                Cls.AgregarLinea(trabajoPrecio, Nothing, 0)
                bgsLineas.DataSource = Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D")
                bgsLineas.ResetBindings(False)
                dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)
                txtTrabajo.SelectAll()
            Else
                btnBuscarTrabajos_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the product search with the client's price list and vehicle. The dialog returns a list
    ''' of product existences, and only the first one's Producto becomes a line.
    ''' </summary>
    Private Sub btnBuscarProductos_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarProductos.Click
        Dim frm As New DlgProductoExistencias(ClsVariablesSesion.Instancia, txtProducto.Text, True, Nothing, False,
                                              True, False, Nothing, mostrarPrecios, Cls.Presupuesto.Cliente.lista_precio_id, Cls.Presupuesto.Vehiculo, "PRESUPUESTO")
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim lstPE As New List(Of npProductoExistencia)
            Dim Prod = CType(frm.Tag, List(Of npProductoExistencia)).First.Producto

            ' The product gets the client's price list before AgregarLinea builds the line from
            ' it.
            Prod.listaPrecioId = Cls.Presupuesto.Cliente.lista_precio_id

            Cls.AgregarLinea(Nothing, Prod, 0)
            bgsLineas.DataSource = Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D")
            bgsLineas.ResetBindings(False)
            dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)
            txtProducto.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Enter adds the product found for the typed text directly. When nothing matches, it opens the
    ''' search dialog with the same text.
    ''' </summary>
    Private Sub txtProducto_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtProducto.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim prod = Cls.getProducto(txtProducto.Text)
            If prod IsNot Nothing Then
                Cls.AgregarLinea(Nothing, prod, 0)
                bgsLineas.DataSource = Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D")
                bgsLineas.ResetBindings(False)
                dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)
                txtProducto.SelectAll()
            Else
                btnBuscarProductos_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the box's tooltip as soon as it gets focus, not only on hover.
    ''' </summary>
    Private Sub txtProducto_Enter(sender As Object, e As EventArgs) Handles txtProducto.Enter
        ToolTip1.Show(ToolTip1.GetToolTip(sender), sender)
    End Sub

    ''' <summary>
    ''' Runs after every rebind. It walks each row to set tooltips and the order icon, temporarily
    ''' pointing Cls.PresupuestoLinea at each row's line in turn.
    ''' </summary>
    Private Sub dgvPresupuestoLinea_DataBindingComplete(sender As Object, e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvPresupuestoLinea.DataBindingComplete

        For Each row As DataGridViewRow In dgvPresupuestoLinea.Rows
            Cls.PresupuestoLinea = row.DataBoundItem
            row.Cells(colDescripcion.Index).ToolTipText = Cls.PresupuestoLinea.descripcion

            ' Lines already taken into an order show a lock icon and the order number. Pending
            ' lines show an empty image.
            If Cls.PresupuestoLinea.vPendiente Then
                row.Cells(colOT.Index).Value = My.Resources.Resources.vacio
                row.Cells(colOT.Index).ToolTipText = ""
            Else
                row.Cells(colOT.Index).Value = My.Resources.Resources.lock
                row.Cells(colOT.Index).ToolTipText = "Orden de Trabajo Nro: " & Cls.PresupuestoLinea.vOrden.nro_orden
            End If

            ' A discounted or surcharged line shows its promotion's long description as the
            ' tooltip of the discount cell.
            If Cls.PresupuestoLinea.promocion_linea_id > 0 Then
                row.Cells(colDescuento.Index).ToolTipText = Cls.PresupuestoLinea.PromocionLinea.vDescripcionLarga
            Else
                row.Cells(colDescuento.Index).ToolTipText = ""
            End If
        Next

        ' Needed because the loop above leaves Cls.PresupuestoLinea on the last row. This call
        ' points it back at the row under the binding position.
        dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)

        ' The order column is hidden for unsaved presupuestos, or when every line is still
        ' pending. Nothing in this form makes it visible again.
        If Cls.Presupuesto.id = 0 OrElse Not Cls.Presupuesto.lstPresupuestoLinea.Exists(Function(x) Not x.vPendiente) Then
            colOT.Visible = False
        End If

        ' The total is shown in the current culture's currency format.
        lblTotal.Text = String.Format("{0:c}", Cls.Presupuesto.vPrecioTotal)
    End Sub

    ''' <summary>
    ''' After confirmation it reuses the plate Tab handling with the button as sender, so
    ''' PedirDatosVehiculo receives abrirForm True and the vehicle form opens.
    ''' </summary>
    Private Sub btnModificarVehiculo_Click(sender As System.Object, e As System.EventArgs) Handles btnModificarVehiculo.Click
        If MsgBox("Está por actualizar los datos del vehículo: " & Cls.Presupuesto.Vehiculo.chapa & " ya registrado." & vbNewLine &
                  "Si lo que desea es indicar uno nuevo, seleccione la opción NO y cargue la nueva patente. ¿Desea continuar?",
                  MsgBoxStyle.YesNo, "Pregunta") = MsgBoxResult.Yes Then

            txtPatente_KeyDown(sender, New KeyEventArgs(Keys.Tab))
        End If
    End Sub

    ''' <summary>
    ''' Acts as a toggle. With a client it clears the client; without one it opens the client
    ''' search. Both paths end by redrawing the client area.
    ''' </summary>
    Private Sub btnBuscarCliente_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarCliente.Click
        If Cls.Presupuesto.Cliente.id > 0 Then
            Cls.Presupuesto.entidad_id = 0
            Cls.Presupuesto.Cliente = Nothing
        Else
            Dim frm As New DlgCliente
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim cClienteD As New cliente
                cClienteD = CType(frm.Tag, cliente)

                ' Warns only when the vehicle is saved, has associated clients and the chosen
                ' client is not one of them. The warning lists those clients, and the choice is
                ' applied only if the user answers Yes. Otherwise the client is accepted directly.
                If Cls.Presupuesto.Vehiculo.id > 0 AndAlso Cls.Presupuesto.Vehiculo.lstClienteVehiculo.Count > 0 AndAlso Cls.Presupuesto.Vehiculo.lstClienteVehiculo.Find(Function(x As cliente_vehiculo) x.cliente_id = cClienteD.id) Is Nothing Then
                    Dim clientes As String = ""
                    clientes = "Vehículo: " & Cls.Presupuesto.Vehiculo.vChapaMarcaModelo & vbCrLf & vbCrLf & "Clientes asociados: " & vbCrLf
                    For Each climi As cliente_vehiculo In Cls.Presupuesto.Vehiculo.lstClienteVehiculo
                        clientes = clientes & "         - " & climi.Cliente.ApeyNom & ", DNI: " & climi.Cliente.nro_documento & vbCrLf
                    Next

                    clientes = clientes & vbCrLf & vbCrLf & "*Si Guarda el presupuesto con un cliente distinto, este se asociará al vehículo. " & vbCrLf &
                        " Para más información vaya a la Gestión de Vehículos"

                    Dim frmInfo As New FrmInfo("Advertencia", clientes, "¿Desea seleccionar el cliente de todas formas?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, False)
                    If frmInfo.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                        Cls.Presupuesto.Cliente = cClienteD
                        txtTrabajo.Select()
                    End If
                Else
                    Cls.Presupuesto.Cliente = cClienteD
                    txtTrabajo.Select()
                End If
            End If
            frm.Dispose()
        End If
        MostrarCliente()
    End Sub

    ''' <summary>
    ''' The base form has no account status view. A derived form must override this before the
    ''' button, shown for clients on non-modal forms, can be used.
    ''' </summary>
    Protected Overridable Sub btnEstadoCuenta_Click(sender As Object, e As EventArgs) Handles btnEstadoCuenta.Click
        Throw New NotImplementedException("Debe implementarse en el formulario Heredado.")
    End Sub

    ''' <summary>
    ''' Enter or Tab loads the vehicle for the typed plate. abrirForm is True only when this handler
    ''' is invoked with another sender, such as btnModificarVehiculo.
    ''' </summary>
    Private Sub txtPatente_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtPatente.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            PedirDatosVehiculo(sender IsNot txtPatente, True)
            txtTrabajo.Select()
            ' Stops the Enter or Tab key from also being processed by the text box after the
            ' vehicle has been loaded.
            e.SuppressKeyPress = 1
        End If

        ' Every key-down also runs the key-up logic, which looks the plate up again and refreshes
        ' the modify button, label and images.
        txtPatente_KeyUp(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Manages the vuelta al auto linked to this presupuesto. nuevo is True when the user lacks the
    ''' "MODIFICAR VUELTA AL AUTO" authorization, and it chooses which FrmVehiculoEstado constructor
    ''' opens further down.
    ''' </summary>
    Private Sub btnVueltaAuto_Click(sender As System.Object, e As System.EventArgs) Handles btnVueltaAuto.Click
        Dim nuevo As Boolean = Not usuario_autorizado.EstaAutorizado("MODIFICAR VUELTA AL AUTO", "Permite modificar una vuelta al auto ya cargada.", 0)

        With Cls.Presupuesto
            Dim lEquiposParadosAlContinuar As Boolean = False

            ' An existing link counts if it is saved (presupuesto_id > 0) or was attached to this
            ' same presupuesto object earlier in the session. In that case the editor opens
            ' directly on it.
            If .VehiculoEstadoPresupuesto.presupuesto_id > 0 OrElse .VehiculoEstadoPresupuesto.Presupuesto Is Cls.Presupuesto Then
                Cls.VehiculoEstado = .VehiculoEstadoPresupuesto.Vehiculo_estado
                lEquiposParadosAlContinuar = True
            Else
                ' Otherwise the vehicle's state is looked up with DateTime.MinValue. A result
                ' whose vehiculo_id is non-zero is offered to the user for viewing and for reuse.
                Cls.VehiculoEstado = Cls.getVehiculoEstado(.Vehiculo, DateTime.MinValue)
                If Cls.VehiculoEstado.vehiculo_id > 0 Then
                    If MessageBox.Show("El vehículo tiene una vuelta al auto cargada recientemente. ¿Desea visualizarla?",
                                       "Vuelta al Auto",
                                       MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        Dim sfrm = ClsPermisos.loadForm(New FrmVehiculoEstado(Cls.VehiculoEstado), False)
                        sfrm.MdiParent = Nothing
                        ClsEstilo.AplicarEstilo(sfrm, ClsVariablesSesion.Instancia)
                        sfrm.ShowDialog()
                        If MessageBox.Show("¿Desea utilizar esta vuelta al auto para el presupuesto actual? Si selecciona ""No"", podrá cargar una nueva.",
                                           "Vuelta al Auto",
                                           MessageBoxButtons.YesNo,
                                           MessageBoxIcon.None) = Windows.Forms.DialogResult.Yes Then

                            ' Reusing the found state links it to this presupuesto marked "U" and
                            ' leaves without opening the editor.
                            .VehiculoEstadoPresupuesto = Nothing
                            .VehiculoEstadoPresupuesto.Vehiculo_estado = Cls.VehiculoEstado
                            .VehiculoEstadoPresupuesto.Presupuesto = Cls.Presupuesto
                            .VehiculoEstadoPresupuesto.EstadoFila = "U"
                            Exit Sub
                        Else
                            ' Declining reuse clears the state and sets nuevo to False, so the
                            ' editor opens through the two-argument constructor for a fresh entry.
                            lEquiposParadosAlContinuar = True
                            nuevo = False
                            Cls.VehiculoEstado = Nothing
                        End If
                    End If
                Else
                    lEquiposParadosAlContinuar = True
                End If
            End If

            If lEquiposParadosAlContinuar Then
                Dim newFrm As Form
                ' The one-argument constructor is used only for an existing state (id > 0) when
                ' nuevo is True. Every other case passes False as the second argument.
                If Cls.VehiculoEstado.id > 0 And nuevo = True Then
                    newFrm = ClsPermisos.loadForm(New FrmVehiculoEstado(Cls.VehiculoEstado), False)
                Else
                    newFrm = ClsPermisos.loadForm(New FrmVehiculoEstado(Cls.VehiculoEstado, False), False)
                End If

                newFrm.MdiParent = Nothing

                ' The state is linked to the presupuesto only when the editor closes with OK.
                ' Cancelling leaves the previous link untouched.
                If newFrm.ShowDialog() = DialogResult.OK Then
                    Cls.VehiculoEstado.EstadoFila = "U"
                    .VehiculoEstadoPresupuesto = Nothing
                    .VehiculoEstadoPresupuesto.Vehiculo_estado = Cls.VehiculoEstado

                    .VehiculoEstadoPresupuesto.Presupuesto = Cls.Presupuesto
                    .VehiculoEstadoPresupuesto.EstadoFila = "U"
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Normalises the plate by removing spaces, for example "AB 123 CD" becomes "AB123CD", then
    ''' loads the vehicle through Cls and redraws both the vehicle and the client areas.
    ''' </summary>
    Private Sub PedirDatosVehiculo(ByVal abrirForm As Boolean, Optional ByVal controlarDatosCaragos As Boolean = True)
        txtPatente.Text = txtPatente.Text.Replace(" ", "")
        Cls.getVehiculo(txtPatente.Text, abrirForm, controlarDatosCaragos, True)
        MostrarVehiculo()
        MostrarCliente()

        ' Keeps focus on the work box after a vehicle load, which is where the next line is
        ' normally typed.
        If Not txtTrabajo.Focused Then
            txtTrabajo.Select()
        End If
    End Sub

    ''' <summary>
    ''' The single place that maps the binding position to Cls.PresupuestoLinea. It is also called
    ''' by hand after each rebind. With no rows, Position is -1 and the current line becomes
    ''' Nothing.
    ''' </summary>
    Private Sub dgvPresupuestoLinea_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgvPresupuestoLinea.SelectionChanged


        If bgsLineas.Position > -1 AndAlso bgsLineas.Position < bgsLineas.Count Then
            Cls.PresupuestoLinea = bgsLineas(bgsLineas.Position)
        Else
            Cls.PresupuestoLinea = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Cancels the menu when no row is current. Otherwise it enables or shows each action from the
    ''' current line's kind and state.
    ''' </summary>
    Private Sub cmsLineas_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsLineas.Opening
        If dgvPresupuestoLinea.CurrentRow Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        With Cls.PresupuestoLinea
            Dim puedeModificarProducto As Boolean = (.producto_id > 0 AndAlso modServicios.ClsPresupuesto.ProductoModificable(.Producto))

            ' Work prices flag editable descriptions and prices through text in their marca field,
            ' compared in upper case.
            Dim esDsrctoUnidadModif As Boolean = (.trabajo_precio_id > 0 AndAlso .TrabajoPrecio.marca.ToUpper.Contains("DESCRIPCION MODIFICABLE"))
            ' A free promotion line has a promotion but no product or work, like the global
            ' discount lines added by btnAgregarDescuentos.
            Dim esPromoLibre As Boolean = (.promocion_linea_id > 0 AndAlso (.producto_id = 0 AndAlso .trabajo_precio_id = 0))

            btnModificarDescripcion.Enabled = (.vOrden.id = 0 AndAlso (esDsrctoUnidadModif OrElse esPromoLibre OrElse puedeModificarProducto))

            ' Lines from a promotion of tipo "SEGURO" cannot be removed from here.
            Dim esSeguro = (Cls.PresupuestoLinea.promocion_linea_id > 0 AndAlso Cls.PresupuestoLinea.PromocionLinea.Promocion.tipo = "SEGURO")

            ' AndAlso binds tighter than OrElse, so this reads as "product is modifiable" OrElse
            ' "work line whose marca contains PRECIO MODIFICABLE".
            Dim esPrecioModif As Boolean = (puedeModificarProducto OrElse Cls.PresupuestoLinea.trabajo_precio_id > 0 AndAlso Cls.PresupuestoLinea.TrabajoPrecio.marca.ToUpper.Contains("PRECIO MODIFICABLE"))

            ' Any line already in an order (vOrden.id non-zero) is read-only, so none of its price
            ' or removal actions are offered.
            btnModificarPrecio.Visible = If(.vOrden.id <> 0, False, esPrecioModif)
            btnQuitarLinea.Enabled = (.vOrden.id = 0 AndAlso Not esSeguro)

            ' Discounts and surcharges need an unordered line with a positive unit price.
            btnDescuento.Enabled = (.vOrden.id = 0 And .precio > 0)
            btnRecargo.Enabled = (.vOrden.id = 0 And .precio > 0)

            btnQuitarPromo.Enabled = (.vOrden.id = 0)

            ' A line that already has a discount or surcharge only offers removal. A positive
            ' descuento labels it "Quitar Descuento" and a negative one "Quitar Recargo", since
            ' surcharges are stored as negative descuento.
            If .descuento <> 0 Then
                btnQuitarPromo.Visible = (.trabajo_precio_id > 0 Or .producto_id > 0)
                btnQuitarPromo.Text = "Quitar " & IIf(.descuento > 0, "Descuento", "Recargo")
                btnRecargo.Visible = False
                btnDescuento.Visible = False
            Else
                btnQuitarPromo.Visible = False
                ' Without a promotion, discount and surcharge are offered for product lines, or
                ' for lines whose price is not modifiable.
                btnRecargo.Visible = (.producto_id > 0 Or Not esPrecioModif)
                btnDescuento.Visible = (.producto_id > 0 Or Not esPrecioModif)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Re-checks the editing conditions because a double-click reaches this handler without going
    ''' through the context menu's enablement.
    ''' </summary>
    Private Sub btnModificarDescripcion_Click(sender As Object, e As EventArgs) Handles btnModificarDescripcion.Click

        With Cls.PresupuestoLinea
            If Cls.SePuedeModificarLinea AndAlso ((.trabajo_precio_id > 0 AndAlso .TrabajoPrecio.marca.ToUpper.Contains("DESCRIPCION MODIFICABLE")) Or
                    (.promocion_linea_id > 0 AndAlso (.producto_id = 0 AndAlso .trabajo_precio_id = 0)) Or modServicios.ClsPresupuesto.ProductoModificable(.Producto)) Then

                Dim new_descripcion As New FrmIngresar("Indique la nueva descripción para:  " & Cls.PresupuestoLinea.vDescripcionOriginal & ".", "Descripción", Cls.PresupuestoLinea.descripcion, "S", 0, True, True)
                ClsEstilo.AplicarEstilo(new_descripcion, ClsVariablesSesion.Instancia)

                Application.DoEvents()
                If new_descripcion.ShowDialog() = DialogResult.OK Then
                    ' The user picks how many units get the new description. Zero or less cancels
                    ' the change.
                    Dim cant = ClsFacturaVta.getCantidad(Cls.PresupuestoLinea.cantidad, "Indicar Descripción", "Indique a cuántas unidades de la línea desea indicar esta descripción")
                    If cant > 0 Then
                        If cant <> Cls.PresupuestoLinea.cantidad Then
                            ' A partial choice splits the line. For example, with cantidad 5 and
                            ' cant 2, a clone with id 0 marked "N" keeps 3 units and the original
                            ' description, and the current line keeps 2 units with the new text.
                            Dim newLinea As presupuesto_linea = Cls.PresupuestoLinea.Clone

                            With newLinea
                                .cantidad -= cant
                                .id = 0
                                .EstadoFila = "N"
                            End With

                            Cls.Presupuesto.lstPresupuestoLinea.Add(newLinea)
                        End If

                        Cls.PresupuestoLinea.cantidad = cant
                        Cls.PresupuestoLinea.descripcion = new_descripcion.Tag
                        RefrescarDgvPresupuestoLinea()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Edits the unit price of the current line, offering it rounded to 2 decimals, and splits off
    ''' a clone for units that keep the old price, in the same way as description edits.
    ''' </summary>
    Private Sub btnModificarPrecio_Click(sender As Object, e As EventArgs) Handles btnModificarPrecio.Click
        With Cls.PresupuestoLinea
            Dim new_precio As New FrmIngresar(.descripcion, "Precio Unitario", Math.Round(.precio, 2), "D", 0, False, False)
            ClsEstilo.AplicarEstilo(new_precio, ClsVariablesSesion.Instancia)

            Application.DoEvents()
            If new_precio.ShowDialog() = DialogResult.OK Then
                Dim cant = ClsFacturaVta.getCantidad(Cls.PresupuestoLinea.cantidad, "Indicar Precio", "Indique a cuántas unidades de la línea desea asignar este precio")
                If cant > 0 Then
                    If Cls.PresupuestoLinea.cantidad <> cant Then
                        Dim newLinea As presupuesto_linea = Cls.PresupuestoLinea.Clone

                        With newLinea
                            .cantidad -= cant
                            .id = 0
                            .EstadoFila = "N"
                        End With

                        Cls.Presupuesto.lstPresupuestoLinea.Add(newLinea)
                    End If

                    Cls.PresupuestoLinea.cantidad = cant
                    Cls.PresupuestoLinea.precio = new_precio.Tag
                    RefrescarDgvPresupuestoLinea()
                End If

            End If
        End With
    End Sub

    ''' <summary>
    ''' Double-clicking a row is a shortcut for editing its description.
    ''' </summary>
    Private Sub dgvPresupuestoLinea_DoubleClick(sender As Object, e As EventArgs) Handles dgvPresupuestoLinea.DoubleClick
        If dgvPresupuestoLinea.CurrentRow IsNot Nothing Then
            btnModificarDescripcion_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnDescuento_Click(sender As System.Object, e As System.EventArgs) Handles btnDescuento.Click
        AgregarPromocionLinea(True)
    End Sub

    Private Sub btnRecargo_Click(sender As Object, e As EventArgs) Handles btnRecargo.Click
        AgregarPromocionLinea(False)
    End Sub

    ''' <summary>
    ''' Applies a discount (True) or a surcharge (False) to the current line through DlgPromocion.
    ''' The chosen units may be split into a separate line first, then descuento is recomputed for
    ''' the units that keep the promotion.
    ''' </summary>
    Private Sub AgregarPromocionLinea(descuento As Boolean)
        If Cls.SePuedeModificarLinea Then
            Dim frm = ClsPermisos.loadForm(New DlgPromocion("FACTURA CLIENTE", Cls.PresupuestoLinea.vDescuentoUnitario, Cls.PresupuestoLinea.precio, Cls.PresupuestoLinea.PromocionLinea, descuento, Not descuento, Cls.PresupuestoLinea.Producto, Nothing, Cls.Presupuesto.Cliente.Entidad, Cls.PresupuestoLinea.Producto.MarKa, True, Nothing, Nothing, False), False)
            frm.MdiParent = Nothing

            If frm.ShowDialog() = DialogResult.OK Then
                Dim cant = ClsFacturaVta.getCantidad(Cls.PresupuestoLinea.cantidad, "Indicar Promoción", "Indique a cuántas unidades de la línea desea indicar " & IIf(descuento, "el descuento", "el recargo"))
                If cant > 0 Then
                    If Cls.PresupuestoLinea.cantidad <> cant Then
                        Dim newLinea As presupuesto_linea = Cls.PresupuestoLinea.Clone

                        With newLinea
                            .cantidad -= cant
                            .id = 0
                            .EstadoFila = "N"
                        End With

                        Cls.Presupuesto.lstPresupuestoLinea.Add(newLinea)
                    End If

                    With Cls.PresupuestoLinea
                        ' cantidad is set before descuento, so a fixed-amount promotion is
                        ' multiplied by the reduced quantity.
                        .cantidad = cant
                        .PromocionLinea = frm.Tag
                        .promocion_linea_id = .PromocionLinea.id

                        ' Percentage promotions apply to the line total before promotion. For
                        ' example, 10 on a vTotalSinPromo of 2000 gives 200. Other types are per
                        ' unit: 50 × cantidad 3 gives 150.
                        If .PromocionLinea.tipo.ToUpper = "PORCENTAJE" Then
                            .descuento = (.PromocionLinea.descuento * .vTotalSinPromo) / 100
                        Else
                            .descuento = .PromocionLinea.descuento * .cantidad
                        End If
                    End With

                    RefrescarDgvPresupuestoLinea()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes a discount or surcharge from some or all units. Freed units are merged into an
    ''' existing line with the same product or work and a zero descuento when there is one,
    ''' otherwise they become a new plain line.
    ''' </summary>
    Private Sub btnQuitarPromo_Click(sender As System.Object, e As System.EventArgs) Handles btnQuitarPromo.Click
        With Cls.PresupuestoLinea
            If dgvPresupuestoLinea.CurrentRow IsNot Nothing AndAlso .descuento <> 0 Then
                Dim cant = ClsFacturaVta.getCantidad(Cls.PresupuestoLinea.cantidad, "Indicar Cantidad", "Indique a cuántas unidades de la línea desea indicar " & IIf(.descuento > 0, "el descuento", "el recargo"))
                If cant > 0 Then
                    ' The plain line to merge into is matched on producto_id, trabajo_precio_id and a
                    ' zero descuento.
                    Dim ya_hay_sin_prom_x_fila = Cls.Presupuesto.lstPresupuestoLinea.Exists(Function(x As presupuesto_linea) _
                                                                                            x.producto_id = Cls.PresupuestoLinea.producto_id And x.trabajo_precio_id = Cls.PresupuestoLinea.trabajo_precio_id And
                                                                                            x.descuento = 0)

                    ' Partial removal. For example, with 5 promoted units and cant 2, the plain
                    ' line gains 2 units (or a clone with 2 is added), and the promoted line drops
                    ' to 3 with its descuento recomputed.
                    If cant <> Cls.PresupuestoLinea.cantidad Then
                        If ya_hay_sin_prom_x_fila Then
                            With Cls.Presupuesto.lstPresupuestoLinea.Find(Function(x As presupuesto_linea) _
                                                                                            x.producto_id = Cls.PresupuestoLinea.producto_id And x.trabajo_precio_id = Cls.PresupuestoLinea.trabajo_precio_id And
                                                                                            x.descuento = 0)
                                .cantidad += cant
                            End With
                        Else
                            Dim Linea As presupuesto_linea = Cls.PresupuestoLinea.Clone
                            With Linea
                                .cantidad = cant
                                .id = 0
                                .EstadoFila = "N"
                                .PromocionLinea = Nothing
                                .promocion_linea_id = 0
                                .descuento = 0
                            End With
                            Cls.Presupuesto.lstPresupuestoLinea.Add(Linea)
                        End If

                        .cantidad -= cant

                        ' Recomputes the promotion for the remaining units. For a fixed 50 per
                        ' unit it goes from 250 to 150 when the line drops from 5 to 3.
                        If .PromocionLinea.tipo.ToUpper = "PORCENTAJE" Then
                            .descuento = (.PromocionLinea.descuento * .vTotalSinPromo) / 100
                        Else
                            .descuento = .PromocionLinea.descuento * .cantidad
                        End If
                    ' Full removal. The units either join the existing plain line, with this line
                    ' taken out of the list, or the promotion is stripped from this line in place.
                    ElseIf .cantidad = cant Then

                        If ya_hay_sin_prom_x_fila Then
                            With Cls.Presupuesto.lstPresupuestoLinea.Find(Function(x As presupuesto_linea) _
                                                                                            x.producto_id = Cls.PresupuestoLinea.producto_id And x.trabajo_precio_id = Cls.PresupuestoLinea.trabajo_precio_id And
                                                                                            x.descuento = 0)
                                .cantidad += Cls.PresupuestoLinea.cantidad

                                Cls.Presupuesto.lstPresupuestoLinea.Remove(Cls.PresupuestoLinea)
                            End With
                        Else
                            .descuento = 0
                            .PromocionLinea = Nothing
                            .promocion_linea_id = 0
                        End If
                    End If
                End If

                RefrescarDgvPresupuestoLinea()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Work and product lines are removed through Cls.QuitarLinea. Any other line, such as a global
    ''' discount, is removed only when it has a non-zero descuento: saved ones are marked "D" and
    ''' hidden from the grid, while unsaved ones leave the list.
    ''' </summary>
    Private Sub btnQuitarLinea_Click(sender As System.Object, e As System.EventArgs) Handles btnQuitarLinea.Click
        If Cls.PresupuestoLinea.trabajo_precio_id > 0 Or Cls.PresupuestoLinea.producto_id > 0 Then
            If Cls.QuitarLinea Then
                RefrescarDgvPresupuestoLinea()
            End If
        Else
            With Cls.PresupuestoLinea
                If dgvPresupuestoLinea.CurrentRow IsNot Nothing AndAlso .descuento <> 0 Then
                    If .id > 0 Then
                        .EstadoFila = "D"
                    Else
                        Cls.Presupuesto.lstPresupuestoLinea.Remove(Cls.PresupuestoLinea)
                    End If

                    RefrescarDgvPresupuestoLinea()
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' The standard rebind after any change to the line list. It shows only lines not marked "D"
    ''' and resynchronises the current line.
    ''' </summary>
    Private Sub RefrescarDgvPresupuestoLinea()
        bgsLineas.DataSource = Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D")
        bgsLineas.ResetBindings(False)
        dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Clears both providers, then flags a chosen client that lacks mandatory data, using the
    ''' message that TieneDatosObligatorios writes into Error_Cliente. No client means no error
    ''' here.
    ''' </summary>
    Private Sub lblCliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles lblCliente.Validating
        ErrorProvider1.SetError(sender, Nothing)
        erpAdvertencia.SetError(sender, Nothing)

        Dim Error_Cliente As String = ""
        If Cls.Presupuesto.Cliente.id > 0 Then
            If Not cliente.TieneDatosObligatorios(Cls.Presupuesto.Cliente, Error_Cliente) Then
                ErrorProvider1.SetError(sender, Error_Cliente)
            End If
        Else
            ErrorProvider1.SetError(sender, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' An empty plate blocks validation only when there is no client either. With a client it shows
    ''' a non-blocking warning through erpAdvertencia.
    ''' </summary>
    Private Sub txtPatente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPatente.Validating
        ErrorProvider1.SetError(sender, Nothing)
        erpAdvertencia.SetError(sender, Nothing)

        If txtPatente.Text.Trim.Length = 0 Then
            If Cls.Presupuesto.Cliente.id = 0 Then
                ErrorProvider1.SetError(sender, "Indique la patente")
                e.Cancel = True
            Else
                erpAdvertencia.SetError(sender, "Si el presupuesto es para un vehículo, indique la patente.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' A presupuesto must have at least one line before it can be saved.
    ''' </summary>
    Private Sub dgvPresupuestoLinea_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles dgvPresupuestoLinea.Validating
        If Cls.Presupuesto.lstPresupuestoLinea.Count = 0 Then
            ErrorProvider1.SetError(dgvPresupuestoLinea, "Agregue al menos una línea")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(dgvPresupuestoLinea, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' A client is required unless the vehicle's data are loaded.
    ''' </summary>
    Private Sub btnBuscarCliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles btnBuscarCliente.Validating
        If Cls.Presupuesto.Cliente.id = 0 And Not Cls.Presupuesto.Vehiculo.vDatosCargados Then
            ErrorProvider1.SetError(sender, "Indique el cliente")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(sender, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Vehicle data are required unless a client is chosen, which mirrors the client rule above.
    ''' </summary>
    Private Sub btnModificarVehiculo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles btnModificarVehiculo.Validating
        If Not Cls.Presupuesto.Vehiculo.vDatosCargados And Cls.Presupuesto.Cliente.id = 0 Then
            ErrorProvider1.SetError(sender, "Cargue los datos del vehículo")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(sender, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Final confirmation before saving. With a client but no vehicle data it asks specifically
    ''' about saving without a vehicle and needs authorization. Otherwise it asks a general question
    ''' whose text depends on which button triggered the save.
    ''' </summary>
    Private Function permiteSinVehiculo(sender As System.Object) As Boolean
        If Not Cls.Presupuesto.Vehiculo.vDatosCargados And Cls.Presupuesto.Cliente.id > 0 Then
            Dim ptoTxt As New Point

            ' Places the confirmation just below and to the right of the plate box, in screen
            ' terms, adding 25 and 60 pixels to the summed offsets.
            ptoTxt.X = txtPatente.Right + txtPatente.Parent.Left + Me.Left + 25
            ptoTxt.Y = txtPatente.Bottom + txtPatente.Parent.Top + Me.Top + 60

            Dim frmConfirm As New FrmConfirmar(ptoTxt, "¿Está seguro de que desea guardar el presupuesto sin vehículo?", "Cliente: " & Cls.Presupuesto.vCliente, MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, False)
            ClsEstilo.AplicarEstilo(frmConfirm, ClsVariablesSesion.Instancia)


            If frmConfirm.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                Dim mFrmAutorizar As New FrmAutorizar(ClsVariablesSesion.Instancia, "PRESUPUESTO SIN VEHICULO", "")
                ' OrElse means the authorization dialog appears only when the current user lacks
                ' the "PRESUPUESTO SIN VEHICULO" permission.
                If usuario_autorizado.EstaAutorizado("PRESUPUESTO SIN VEHICULO", 0) OrElse
                    mFrmAutorizar.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    Return True
                End If
            End If
        Else
            Dim msg = "¿Está seguro de que desea guardar el presupuesto"

            ' For example, btnGenerarOrden produces "¿Está seguro de que desea guardar el
            ' presupuesto y generar ahora mismo la orden de trabajo?".
            If sender Is btnGenerarOrden Then
                msg &= " y generar ahora mismo la orden de trabajo"
            End If

            If sender Is btnGenerarOrdenAgil Then
                msg &= ", generar ahora mismo la orden de trabajo y colocarla como SUPERVISADA"
            End If

            msg &= "?"

            If MessageBox.Show(msg, "Atención",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                Return True

            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Shared by the three save buttons, with sender choosing whether no order, a direct order or a
    ''' supervised order is generated. The vehicle is refreshed from the typed plate first, without
    ''' opening its form, so validation sees the current plate.
    ''' </summary>
    Private Sub btnConfirmar_Click(sender As System.Object, e As System.EventArgs) Handles btnGenerarOrden.Click, btnAceptar.ButtonClick, btnGenerarOrdenAgil.Click
        Dim actualizando = (Cls.Presupuesto.id > 0)
        Dim msgConfirmacion As String = ""

        PedirDatosVehiculo(False, False)

        ' ValidateChildren runs every Validating handler above. The confirmation is shown only
        ' when they all pass.
        If ValidateChildren() AndAlso permiteSinVehiculo(sender) Then

            ' With prices shown, a known vehicle with no vuelta al auto data triggers that flow
            ' before saving. Whatever the user does there, the save goes on.
            If Cls.Presupuesto.Vehiculo.vDatosCargados AndAlso Not Cls.Presupuesto.VehiculoEstadoPresupuesto.Vehiculo_estado.vDatosCargados AndAlso mostrarPrecios Then
                btnVueltaAuto_Click(Nothing, Nothing)
            End If
            Dim clsOrdTrab As New ClsServicios
            Dim lAutorizaOrAgil As Boolean = False
            Dim mFrmAutorizar As FrmAutorizar = Nothing


            ' The supervised path needs the "ORDEN AGIL DESDE PRESUPUESTO" permission or a
            ' supervisor in FrmAutorizar, a chosen client, and stock for every product line. Each
            ' failure exits before any data is changed.
            If sender Is btnGenerarOrdenAgil Then
                mFrmAutorizar = New FrmAutorizar(ClsVariablesSesion.Instancia, "ORDEN AGIL DESDE PRESUPUESTO", "")
                lAutorizaOrAgil = usuario_autorizado.EstaAutorizado("ORDEN AGIL DESDE PRESUPUESTO", 0)
                If lAutorizaOrAgil = False AndAlso
                        mFrmAutorizar.ShowDialog() <> Windows.Forms.DialogResult.OK Then

                    Exit Sub
                End If


                If Cls.Presupuesto.Cliente.id = 0 Then
                    MessageBox.Show("El Presupuesto para Orden Ágil requiere que se seleccione el cliente. Por favor seleccione uno.", "Falta Indicar Cliente", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If Cls.Presupuesto.lstPresupuestoLinea.Exists(Function(x) x.producto_id > 0) _
                    And Cls.CargarProductoStock(Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.producto_id > 0)) = False Then

                    MessageBox.Show("No puede aceptar el presupuesto y generar la orden agil porque no hay stock de algunos productos." & vbCrLf &
                                    "Revise el presupuesto por favor.", "Falta Stock", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            ' Copies the screen values into the entity. The number comes from the label, and the
            ' date and time are reset to now even when an existing presupuesto is edited.
            With Cls.Presupuesto
                .nro_presupuesto = lblNroPresup.Text.Trim
                .observaciones = txtObservaciones.Text
                .entidad_id = .Cliente.id
                .Forma_pago = CType(cbxFormaPago.SelectedItem, forma_pago)
                .forma_pago_id = .Forma_pago.id
                .fechahora = ClsMain.FechaHora

                Dim exito = False
                Dim msgOT As String = ""
                ' Persistence, order generation and SMS all run in one transaction. Any exception
                ' rolls everything back and shows the message, and exito stays False, so nothing
                ' is printed and the form stays open.
                Cls.IniciarTrn()

                Try
                    If persistir Then Cls.PersistirPresupuestoVehiculo()

                    If sender Is btnGenerarOrden Then
                        clsOrdTrab.GenerarOrdenTrabajoDirecta(Cls.Presupuesto)
                    End If


                    If sender Is btnGenerarOrdenAgil Then
                        If lAutorizaOrAgil = True Then
                            clsOrdTrab.GenerarOrdenTrabajoDirectaYSupervisar(Cls.Presupuesto, ClsVariablesSesion.Instancia.Usuario)
                        Else
                            ' Without the user's own permission, the supervised order is recorded
                            ' under the user taken from the authorizing log in mFrmAutorizar.Tag.
                            clsOrdTrab.GenerarOrdenTrabajoDirectaYSupervisar(Cls.Presupuesto, CType(mFrmAutorizar.Tag, log).Usuario)
                        End If

                        ' SMS is offered only when the parameter "USA_SMS_ORDEN_SUPERVISADA" is
                        ' "SI". Its result text is appended to the success message.
                        If parametro.GetValor("USA_SMS_ORDEN_SUPERVISADA", "NO", "Indica si utiliza el servicio de envios de SMS. (Valors SI/NO") = "SI" Then

                            If MessageBox.Show("Desea enviar SMS de aviso de Orden Supervisada a el/los Cliente/s?", "Mensaje OT Supervisada", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                                clsOrdTrab.lst_Orden = Nothing
                                clsOrdTrab.lst_Orden.Add(clsOrdTrab.Orden)
                                msgOT = clsOrdTrab.EnviarSMSOrdenSupervisada(clsOrdTrab.lst_Orden)
                            End If

                        End If
                    End If

                    Cls.gettrn.Commit()
                    exito = True
                    ' Callers of a modal form read the saved presupuesto from Tag. With persistir
                    ' False this is the only output.
                    Me.Tag = Cls.Presupuesto
                Catch ex As Exception
                    Cls.gettrn.Rollback()
                    MessageBox.Show(My.Resources.Resources.ERROR_GUARDAR & ControlChars.NewLine & ex.Message, "Atención",
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try

                If exito Then
                    MessageBox.Show(My.Resources.Resources.EXITO_GUARDAR & ControlChars.NewLine & "Presupuesto Nro: " & .nro_presupuesto & IIf(msgOT.Length <> 0, msgOT, ""), "Éxito",
                           MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Dim plat_fisico As Boolean
                    Dim mTipoReporte As String = ""
                    Dim lReportManual As Boolean
                    ' Asks for the report type. A blank answer ends the handler here, so nothing
                    ' is printed and the form is neither reset nor closed.
                    msgConfirmacion = modServicios.ClsPresupuesto.IngresarTipoReporte(Nothing, mTipoReporte)

                    If String.IsNullOrWhiteSpace(msgConfirmacion) Then Exit Sub

                    lReportManual = False
                    Dim mSalutPresupuesto As salutacion

                    ' A "PRESUPUESTO" template with id > 0 makes the manual-report flag true,
                    ' which adds an extra print below.
                    mSalutPresupuesto = salutacion.getPlantilla("PRESUPUESTO")
                    If mSalutPresupuesto IsNot Nothing AndAlso
                        mSalutPresupuesto.id > 0 Then

                        lReportManual = True

                    End If

                    ' Direct order: prints the presupuesto and the order, plus a second order
                    ' print with the manual flag when the template exists. Otherwise the
                    ' supervised path prints the order first, then the presupuesto prints
                    ' according to mostrarPrecios.
                    If sender Is btnGenerarOrden Then
                        Cls.ImprimirPresupuesto(False, False, False, msgConfirmacion, "PESOS")
                        clsOrdTrab.ImprimirOrdenNortario(False, True, False)

                        If lReportManual Then
                            clsOrdTrab.ImprimirOrdenNortario(False, True, lReportManual)
                        End If

                    Else
                        If sender Is btnGenerarOrdenAgil Then
                            clsOrdTrab.ImprimirOrdenNortario(False, False, False)


                        End If

                        If Not mostrarPrecios Then
                            Cls.ImprimirPresupuesto(lReportManual, False, False, msgConfirmacion, "PESOS")
                        Else
                            Cls.ImprimirPresupuesto(plat_fisico, False, True, msgConfirmacion, "PESOS")

                            If lReportManual Then
                                Cls.ImprimirPresupuesto(lReportManual, False, True, msgConfirmacion, "PESOS")
                            End If
                        End If
                    End If

                    ' A non-modal form clears itself for the next presupuesto. A modal one closes
                    ' with OK so the caller can read Tag.
                    If Not Modal Then
                        ReiniciarPantalla()
                    Else
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                End If

            End With

        End If
    End Sub

    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        If MessageBox.Show("¿Está seguro de que desea salir?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Starts over with a new ClsPresupuesto and reruns Load, which rebinds the grid and generates
    ''' a new number. Constructor flags such as persistir, mostrarPrecios and the client button
    ''' state carry over, but a client or vehicle passed to the constructor is not applied again.
    ''' </summary>
    Private Sub ReiniciarPantalla()
        Cls = New ClsPresupuesto

        FrmPresupuestoVehiculo_Load(Me, New EventArgs)
    End Sub


    ''' <summary>
    ''' Closing is never cancelled here.
    ''' </summary>
    Private Sub FrmPresupuestoVehiculo_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = False

    End Sub

    ''' <summary>
    ''' Keeps forma_pago_id in step with the combo, including during the DataSource assignment in
    ''' CargarFormasPago.
    ''' </summary>
    Private Sub cbxFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxFormaPago.SelectedIndexChanged
        Cls.Presupuesto.forma_pago_id = cbxFormaPago.SelectedValue
    End Sub

    ''' <summary>
    ''' Runs on every key-up (and on every key-down through txtPatente_KeyDown) and looks the typed
    ''' plate up in the database. A saved vehicle, with permission, enables editing and refreshes
    ''' images. A plate equal to the in-memory vehicle's chapa does the same. Anything else disables
    ''' editing and clears the label.
    ''' </summary>
    Private Sub txtPatente_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPatente.KeyUp

        Dim veh As New vehiculo
        veh.FillByPatente(txtPatente.Text, ClsVariablesSesion.Instancia.getConn, Nothing)
        If veh.id <> 0 And ClsVariablesSesion.Instancia.Usuario.vTienePermiso(btnModificarVehiculo.Tag) Then
            btnModificarVehiculo.Enabled = True
            ' Called with a Nothing sender, the image handler only refreshes a viewer that is
            ' already visible and never opens one.
            btnImagenes_Click(Nothing, Nothing)
            lblVehiculo.Text = veh.vMarcaModelo
        ElseIf veh.id = 0 And txtPatente.Text = Cls.Presupuesto.Vehiculo.chapa Then
            btnModificarVehiculo.Enabled = True
            btnImagenes_Click(Nothing, Nothing)
            lblVehiculo.Text = Cls.Presupuesto.Vehiculo.vMarcaModelo
        Else
            btnModificarVehiculo.Enabled = False
            lblVehiculo.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' A press of btnImagenes toggles the viewer: it closes a visible one, or opens a new one and
    ''' loads it. Calls with another sender only reload a viewer that is already visible.
    ''' </summary>
    Private Sub btnImagenes_Click(sender As Object, e As EventArgs) Handles btnImagenes.Click

        If sender Is btnImagenes AndAlso frmImg IsNot Nothing AndAlso frmImg.Visible Then
            frmImg.Close()
            frmImg = Nothing
        Else

            If (frmImg Is Nothing OrElse Not frmImg.Visible) And sender Is btnImagenes Then
                frmImg = New FrmImagenes(True, False, "IMAGEN.", True, True, True, False, False, True)
                frmImg.Show()
            End If

            If Not frmImg Is Nothing AndAlso frmImg.Visible Then
                frmImg.Size = New System.Drawing.Size(350, 250)


                Dim lstF As New List(Of foto)
                ' Loads the vehicle for the typed plate without opening its form, then reads the
                ' model from Cls.Presupuesto.Vehiculo.
                Call Cls.getVehiculo(txtPatente.Text, False, False, True)

                If Not Cls.Presupuesto.Vehiculo Is Nothing AndAlso Cls.Presupuesto.Vehiculo.modelo_id > 0 Then

                    ' The model photo is fetched only when the web service is enabled and was
                    ' reachable at load time. Otherwise the viewer is passed an empty list.
                    If fotosPorWebService And WebServiceFotosState AndAlso Cls.Presupuesto.Vehiculo.Modelo.Foto IsNot Nothing Then
                        lstF.Add(Cls.Presupuesto.Vehiculo.Modelo.Foto)

                        Call ClsFoto.GetWsFotos(lstF, True)
                    End If

                    Call frmImg.CargarImagenes(lstF)

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Edits the chosen client in FrmAsociado. On OK its characteristic and telephone lists are set
    ''' to Nothing before the client area is revalidated and redrawn.
    ''' </summary>
    Private Sub btnModificarCliente_Click(sender As Object, e As EventArgs) Handles btnModificarCliente.Click

        If Cls.Presupuesto.Cliente.id > 0 Then
            Dim c_c_c As New FrmAsociado(Cls.Presupuesto.Cliente)
            Dim frm = ClsPermisos.loadForm(c_c_c, False)
            frm.MdiParent = Nothing

            If frm.ShowDialog() = DialogResult.OK Then
                Cls.Presupuesto.Cliente.lstEntidadCaracteristica = Nothing
                Cls.Presupuesto.Cliente.lst_Telefono = Nothing

                lblCliente_Validating(lblCliente, Nothing)

                MostrarCliente()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Adds a global discount line. The dialog is limited to the NORMAL, GARANTIA and ANULACION
    ''' types and uses the current total as its base. The result is a promotion-only line with
    ''' quantity 1.
    ''' </summary>
    Private Sub btnAgregarDescuentos_Click(sender As Object, e As EventArgs) Handles btnAgregarDescuentos.Click
        Dim valorPresupuesto = Cls.Presupuesto.vPrecioTotal
        Dim lstTipoPromo = {"NORMAL", "GARANTIA", "ANULACION"}.ToList

        Dim frm = ClsPermisos.loadForm(New DlgPromocion("FACTURA CLIENTE", 0, Cls.Presupuesto.vPrecioTotal, Nothing, True, False, Nothing, Nothing, Nothing, Nothing, True, lstTipoPromo, Nothing, False), False)
        frm.MdiParent = Nothing

        If frm.ShowDialog() = DialogResult.OK Then
            Dim pr_linea As New presupuesto_linea()
            With pr_linea
                .Presupuesto = New presupuesto
                .cantidad = 1
                .PromocionLinea = frm.Tag
                .promocion_linea_id = .PromocionLinea.id
                .descripcion = .PromocionLinea.descripcion

                ' For example, a percentage of 10 on a total of 5000 gives 500. A fixed amount is
                ' taken once, since cantidad is 1.
                If .PromocionLinea.tipo.ToUpper = "PORCENTAJE" Then
                    .descuento = (.PromocionLinea.descuento * Cls.Presupuesto.vPrecioTotal) / 100
                Else
                    .descuento = .PromocionLinea.descuento * .cantidad
                End If
            End With

            ' The line has no product or work, so the context menu treats it as a free promotion
            ' line and btnQuitarLinea removes it through its descuento branch.
            Cls.Presupuesto.lstPresupuestoLinea.Add(pr_linea)
            bgsLineas.DataSource = Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D")
            bgsLineas.ResetBindings(False)
            dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)
        End If


    End Sub

    ''' <summary>
    ''' Opens the client's phone selector without its first panel and without the send column. The
    ''' client area is then redrawn so the default phone shown in the link updates.
    ''' </summary>
    Private Sub LinkLblTelefono_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLblTelefono.LinkClicked
        If Cls.Presupuesto.Cliente.id > 0 Then
            Dim frm As Form = New FrmTelefonoSeleccion(Cls.Presupuesto.Cliente.lst_Telefono, Cls.Presupuesto.Cliente.Entidad, True)
            ClsEstilo.AplicarEstilo(frm, ClsVariablesSesion.Instancia)
            Dim fr As FrmTelefonoSeleccion = CType(frm, FrmTelefonoSeleccion)
            fr.SplitContainer1.Panel1Collapsed = True
            fr.dgvTelefonos.Columns("colSeleccionEnviar").Visible = False

            fr.ShowDialog()
            MostrarCliente()
        End If
    End Sub

    ''' <summary>
    ''' Loads the vehicle's recent work orders. The grid is hidden when there are none and shown
    ''' bound to the list otherwise.
    ''' </summary>
    Private Sub BuscarOrdenesTrabajoRecientes()

        Cls.lstOtRecientes = Nothing

        Cls.lstOtRecientes = Cls.CargarOTRecientes(Cls.Presupuesto.Vehiculo.id)

        If Cls.lstOtRecientes.Count = 0 Then
            dgvOrdenesTrabajo.DataSource = Nothing
            dgvOrdenesTrabajo.Visible = False
            Exit Sub
        End If

        dgvOrdenesTrabajo.DataSource = Cls.lstOtRecientes
        dgvOrdenesTrabajo.Visible = True

    End Sub

    ''' <summary>
    ''' The base form throws. A derived form must override this before the recent-order menu entry
    ''' can be used.
    ''' </summary>
    Protected Overridable Sub btnGestionClienteOT_Click(sender As Object, e As EventArgs) Handles btnGestionClienteOT.Click
        Throw New NotImplementedException("Debe implementarse en el formulario Heredado.")
    End Sub

    ''' <summary>
    ''' The client management entry in the recent-orders menu is shown only when that grid has rows.
    ''' </summary>
    Private Sub cmsOTReciente_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsOTReciente.Opening
        btnGestionClienteOT.Visible = dgvOrdenesTrabajo.Rows.Count <> 0
    End Sub
End Class
