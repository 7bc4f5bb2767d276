Imports modEntities
Imports modEstilos
Imports modEstilos.ClsEstilo
Imports modFunciones
Imports modImagenes
Imports modReportes
Imports modServicios
Imports modVentas
Imports modVentas.ClsPresupuesto

Partial Public Class FrmPresupuestoEquipo
    Inherits System.Windows.Forms.Form

#Region " Declaraciones "

    Public Cls As New ClsPresupuesto
    Public bgsLineas As New BindingSource
    ''' <summary>
    ''' When this is False, price, discount and subtotal columns, the total and the discount,
    ''' surcharge and promo buttons are all hidden.
    ''' </summary>
    Public mostrarPrecios As Boolean = True
    Public persistir As Boolean = True

    'Foto:
    Public fotosPorWebService As Boolean = parametro.GetValor("USA WEBSERVICE FOTOS", 0, "Si las fotos se guardan en un webservice en vez de la BD.")
    Public WebServiceFotosState As Boolean
    Protected Friend WithEvents frmImg As FrmImagenes = New FrmImagenes(True, False, "IMAGEN", True, True, True, True, False, True)

    Public UsaClienteSucursal As Object = False

    Public presupuestoDeGestion As Boolean = False
    Public cargarEstadoEquipo As Boolean = False
    Public OrdenId As Integer
    Public lstTP As New List(Of trabajo_precio)

#End Region 'Declaraciones

#Region "Constructores"

    'Nuevo Presupuesto  
    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Public Sub New(ByVal mostrarImportes As Boolean)
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.mostrarPrecios = mostrarImportes

    End Sub

    'Nuevo Presupuesto por Equipo
    Public Sub New(ByVal Equipo As equipo)
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Presupuesto.Equipo = Equipo
        Cls.Presupuesto.equipo_id = Equipo.id

    End Sub

    'Nuevo Presupuesto por Cliente
    Public Sub New(ByVal Cliente As cliente)
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Presupuesto.Cliente = Cliente
        ' entidad_id is kept equal to the customer's id because the form may use either of them.
        Cls.Presupuesto.entidad_id = Cliente.id

        btnBuscarCliente.Enabled = False

    End Sub

    'Nuevo Presupuesto por Cliente con workflow
    Public Sub New(ByVal Cliente As cliente, ByVal persistir As Boolean, ByVal deshabilitarGenerarOT As Boolean)
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Presupuesto.Cliente = Cliente
        Cls.Presupuesto.entidad_id = Cliente.id

        btnBuscarCliente.Enabled = False

        btnGenerarOrden.Visible = Not deshabilitarGenerarOT
        btnGenerarOrdenAgil.Visible = Not deshabilitarGenerarOT

        Me.persistir = persistir

    End Sub

    'Modificar Presupuesto de un Equipo
    Public Sub New(ByVal Equipo As equipo, ByVal Cliente As cliente)
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Presupuesto.Equipo = Equipo
        ' Unlike the other constructors, this one does not set equipo_id or entidad_id.
        Cls.Presupuesto.Cliente = Cliente

    End Sub

    'Nuevo Presupuesto por Cliente con workflow y observaciones
    Public Sub New(ByVal Cliente As cliente, ByVal persistir As Boolean, ByVal deshabilitarGenerarOT As Boolean, observaciones As String)
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Presupuesto.Cliente = Cliente
        Cls.Presupuesto.entidad_id = Cliente.id
        Cls.Presupuesto.observaciones = observaciones
        btnBuscarCliente.Enabled = False

        btnGenerarOrden.Visible = Not deshabilitarGenerarOT
        btnGenerarOrdenAgil.Visible = Not deshabilitarGenerarOT

        Me.persistir = persistir

    End Sub


    'Modificar Presupuesto
    Public Sub New(ByVal Presupuesto As presupuesto, ByVal mostrarPrecios As Boolean, Optional ByVal duplicar As Boolean = False, Optional ByVal DeshabilitarGenerarOT As Boolean = False)
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Presupuesto = Presupuesto
        ' An edited quote starts as an update; a duplicate switches to "N" below so that saving
        ' creates a new quote instead of overwriting this one.
        Cls.Presupuesto.EstadoFila = "U"
        Me.mostrarPrecios = mostrarPrecios
        Me.Name = "FrmPresupuestoEquipoModif"
        If duplicar Then
            Cls.Presupuesto.EstadoFila = "N"
            With Cls.Presupuesto
                ' The copy belongs to the current session user and branch, not to whoever made the
                ' original.
                .usuario_id = ClsVariablesSesion.Instancia.Usuario.id
                .Usuario = ClsVariablesSesion.Instancia.Usuario
                .sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
                .Sucursal = ClsVariablesSesion.Instancia.Sucursal
                .EquipoEstadoPresupuesto = Nothing
                .adicionales = Cls.Presupuesto.adicionales
                For Each pl In .lstPresupuestoLinea
                    ' A nonzero id counts as true. Job lines are repriced from their job price, so
                    ' the copy uses current prices rather than the old ones.
                    If pl.trabajo_precio_id Then
                        pl.precio = pl.TrabajoPrecio.precio_vta
                    ElseIf pl.producto_id Then
                        ' The price list must be set before reading vPrecioVta so the product is
                        ' priced for this customer. This requires Cliente to be loaded.
                        pl.Producto.listaPrecioId = Cls.Presupuesto.Cliente.lista_precio_id
                        pl.precio = pl.Producto.vPrecioVta
                    End If
                    ' Clearing the ids and order links makes the lines save as new rows, and the
                    ' copy does not inherit the original's work orders or deliveries.
                    pl.id = Nothing
                    pl.lstOrdenTrabajo = Nothing
                    pl.lstOrdenProducto = Nothing

                Next
                .id = Nothing
                .lstOrdenEntrega = Nothing
            End With

        End If
        If DeshabilitarGenerarOT Then
            btnGenerarOrden.Visible = False
            btnGenerarOrdenAgil.Visible = False
        Else
            btnGenerarOrden.Visible = True
            btnGenerarOrdenAgil.Visible = True
        End If

    End Sub

#End Region

    Private Sub FrmPresupuestoEquipo_Load(sender As Object, e As EventArgs) Handles Me.Load

        'Cargar Imagenes
        btnModificarCliente.Image = My.Resources.client

        'Cargar Estilo
        With New ClsEstilo
            .AplicarEstilo(Me, False)
            .AddHotKey(Me, btnBuscarTrabajos, "BUSCAR", "Buscar trabajo")
            .AddHotKey(Me, btnBuscarProductos, "BUSCAR2", "Buscar producto")
            .AddHotKey(Me, btnGenerarOrden, "ACCION 1", "Aceptar y Generar Orden")
        End With

        ' Photos use the web service only when it is configured and also reported available at
        ' load time.
        WebServiceFotosState = fotosPorWebService And modWebServices.ClsFoto.WebServiceAvailable
        btnImagenes.Image = My.Resources.eye

        'Display Info
        dgvPresupuestoLinea.AutoGenerateColumns = False
        ' The grid shows a sorted copy made by ToList, ordered by vOrdenAdic. Rows added or
        ' removed through bgsLineas do not change lstPresupuestoLinea unless it is updated
        ' separately.
        bgsLineas.DataSource = Cls.Presupuesto.lstPresupuestoLinea.OrderBy(Function(x) x.vOrdenAdic).ToList()
        dgvPresupuestoLinea.DataSource = bgsLineas

        Me.Text = ""
        If Cls.Presupuesto.id > 0 Then Me.Text = "Modificación de "
        If Cls.Presupuesto.vClienteEquipo.Trim.Length > 0 Then
            Me.Text += "Presupuesto para " & Cls.Presupuesto.vClienteEquipo
        Else
            Me.Text += "Presupuesto " & Cls.Presupuesto.vClienteEquipo
        End If


        ' This is an Object converted at run time, so any value that converts to True enables
        ' branch selection. When it is on, Cliente must not be Nothing.
        If UsaClienteSucursal Then
            'Seleccionar Sucursal
            Dim c = Cls.Presupuesto.Cliente

            If Not c.lst_Cliente_sucursal Is Nothing Then
                ' If the user cancels the dialog, cliente_sucursal_id keeps whatever value it
                ' already had.
                If c.lst_Cliente_sucursal.Count > 1 Then
                    'Elegir una sucursal si existe más de una
                    Dim lst = c.lst_Cliente_sucursal.Select(Function(l) New With {l.nombre, l.direccion, l.vZonaNombre, l}).ToList
                    Dim frmSucursal As FrmGrillaConBuscador = New FrmGrillaConBuscador(lst, "Seleccione una Sucursal", False, False)
                    AplicarEstilo(frmSucursal, True, ClsVariablesSesion.Instancia)
                    If frmSucursal.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Dim cs As cliente_sucursal = frmSucursal.Tag
                        Cls.Presupuesto.cliente_sucursal_id = cs.id
                    End If
                    frmSucursal.Dispose()
                ElseIf c.lst_Cliente_sucursal.Count = 1 Then
                    'Seleccionar sucursal si solo existe una
                    Cls.Presupuesto.cliente_sucursal_id = c.lst_Cliente_sucursal.FirstOrDefault.id
                End If
            End If


        End If

        CargarPresupuesto()


        ' mostrarPrecios is applied only during Load, so changing it afterwards has no effect.
        colImporte.Visible = mostrarPrecios : colDescuento.Visible = mostrarPrecios : colSubTotal.Visible = mostrarPrecios
        lblTitTotal.Visible = mostrarPrecios : lblTotal.Visible = mostrarPrecios
        btnDescuento.Visible = mostrarPrecios : btnRecargo.Visible = mostrarPrecios
        btnQuitarPromo.Visible = mostrarPrecios

        ' The customer can no longer be changed once any line already has an order. This only
        ' narrows what the constructor allowed.
        btnBuscarCliente.Enabled = btnBuscarCliente.Enabled AndAlso Not Cls.Presupuesto.lstPresupuestoLinea.Exists(Function(x) x.vOrden.id > 0)

        ' This sets Enabled, while the constructors set Visible. A hidden button stays hidden, and
        ' a visible one is greyed out once a line has an order.
        btnGenerarOrden.Enabled = Not Cls.Presupuesto.lstPresupuestoLinea.Exists(Function(x) x.vOrden.id > 0)
        btnModificarEquipo.Enabled = False

        If Cls.Presupuesto.equipo_id <> 0 And modPermisos.ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "MODIFICAR DATOS EQUIPO", False, "", "Creado dinamicamente, agregar descripcion") Then
            btnModificarEquipo.Enabled = True
        End If

        'Selección del textbox a mostrar el cursor de escritura (al abrir la ventana)
        If Cls.Presupuesto.equipo_id = Nothing Then ' si está creando presupuesto sin poder seleccionar el equipo, debe mostrar el cursor en equipo.
            txtEquipo.Select()
        Else ' si está modificando el presupuesto o el equipo ya existe, borrando el texto analizará la descripción del trabajo 
            txtTrabajo.Select()
        End If

        'Cambios para tickets 51424 y 50333
        'Se añade un salto de linea a los comentarios del presupuesto cuando la entidad tiene sucursal
        If Cls.Presupuesto.cliente_sucursal_id > 0 Then
            ' TextLength converts to Boolean, so the line break is added only when there is
            ' already text.
            If txtObservaciones.TextLength Then
                txtObservaciones.Text &= vbCrLf
            End If
        End If

        ' This flag must be set before the form loads, because it is read only here.
        If Not cargarEstadoEquipo Then
            btnEstadoEquipo.Visible = False
        End If

    End Sub

    Private Sub CargarFormasPago()
        With cbxFormaPago
            ' The stored value is read first because setting DataSource selects the first item.
            Dim pago As Integer = Cls.Presupuesto.forma_pago_id
            .ValueMember = "id"
            .DisplayMember = "nombre"
            Dim lstFormaPago As List(Of forma_pago) = ClsEnumerados.Instancia.Formas_Pago.FindAll(Function(e) e.vigente)
            .DataSource = lstFormaPago
            If pago > 0 Then
                ' A saved payment method is reselected only if it is still current. Otherwise the
                ' first current one stays selected.
                If lstFormaPago.Exists(Function(c) c.id = pago) Then .SelectedValue = pago
            End If
        End With
    End Sub


End Class
