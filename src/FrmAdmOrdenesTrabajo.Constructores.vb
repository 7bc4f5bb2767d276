' Constructors that scope the work-order form: one shows all orders, and the others limit it to
' one client, vehicle or equipment, stored on Cls. The scoped variants set the desde/hasta range
' from cls.FirstDay and cls.LastDay, hide the tsEstados toolbar and shift the following controls
' left to close the gap. InitializeComponent must run first because every later step touches
' designer controls.
Imports modEntidad.ClsEntidades
Imports modEntidad.ClsTextos
Imports modEntities
Imports modEstilos
Imports modEstilos.ClsEstilo
Imports modLogistica.FrmOrdenTrabajoDetalle

Imports System.Threading.Thread

Partial Public Class FrmAdmOrdenesTrabajo
    Inherits System.Windows.Forms.Form

    Protected Friend WithEvents btnOrdFacturaOtroCli_PruebaV As ToolStripMenuItem


    Public Sub New(mostrarCostos As Boolean)

        InitializeComponent()
        ' Removing btnOTNueva first lets the count check drop the whole Agregar button when that
        ' entry was its only item.
        btnAgregar.DropDownItems.Remove(btnOTNueva)
        If btnAgregar.DropDownItems.Count = 0 Then tsOTrabajo.Items.Remove(btnAgregar)
        Me.mostrarCostos = mostrarCostos
    End Sub
    ''' <summary>
    ''' Unlike the other constructors, this one keeps btnOTNueva, so new orders can still be added
    ''' for the client.
    ''' </summary>
    Public Sub New(Cliente As cliente, Optional ByRef UsaEquipo As Boolean = False)
        InitializeComponent()
        Cls.Cliente = Cliente
        Me.colCliente.Visible = False
        tsEstados.Visible = False
        ' Each control moves left by the hidden toolbar's width, so the same shift must not be
        ' applied twice.
        btnBuscar.Left -= tsEstados.Width
        tsOTrabajo.Left -= tsEstados.Width
        cbxSucursal.Left -= tsEstados.Width
        lblSucursal.Left -= tsEstados.Width
        chkVerOrdenAnulados.Left -= tsEstados.Width
        desde = cls.FirstDay()
        hasta = cls.LastDay()
        Me.usaEquipo = UsaEquipo
        ' Default "0" keeps the branch column hidden unless the parameter is 1.
        If modEntities.parametro.GetValor("USA CLIENTE SUCURSAL", "0", "Si el sistema maneja sucursales para clientes") = 1 Then
            Me.colClienteSucursal.Visible = True
        End If

    End Sub
    Public Sub New(Vehiculo As vehiculo)
        InitializeComponent()
        desde = cls.FirstDay()
        hasta = cls.LastDay()
        btnAgregar.DropDownItems.Remove(btnOTNueva)
        If btnAgregar.DropDownItems.Count = 0 Then tsOTrabajo.Items.Remove(btnAgregar)
        Cls.Vehiculo = Vehiculo
        Me.colCliente.Visible = True
        Me.colVehiculo.Visible = False
        Me.tsEstados.Visible = False
        btnBuscar.Left -= tsEstados.Width
        tsOTrabajo.Left -= tsEstados.Width
        cbxSucursal.Left -= tsEstados.Width
        lblSucursal.Left -= tsEstados.Width
        chkVerOrdenAnulados.Left -= tsEstados.Width

    End Sub
    ''' <summary>
    ''' Same as the vehicle constructor, plus the branch-column parameter check.
    ''' </summary>
    Public Sub New(Equipo As equipo)
        InitializeComponent()
        desde = cls.FirstDay()
        hasta = cls.LastDay()
        btnAgregar.DropDownItems.Remove(btnOTNueva)
        If btnAgregar.DropDownItems.Count = 0 Then tsOTrabajo.Items.Remove(btnAgregar)
        Cls.Equipo = Equipo
        Me.colCliente.Visible = True
        Me.colVehiculo.Visible = False
        If modEntities.parametro.GetValor("USA CLIENTE SUCURSAL", "0", "Si el sistema maneja sucursales para clientes") = 1 Then
            Me.colClienteSucursal.Visible = True
        End If

        tsEstados.Visible = False
        btnBuscar.Left -= tsEstados.Width
        tsOTrabajo.Left -= tsEstados.Width
        cbxSucursal.Left -= tsEstados.Width
        lblSucursal.Left -= tsEstados.Width
        chkVerOrdenAnulados.Left -= tsEstados.Width

    End Sub

End Class
