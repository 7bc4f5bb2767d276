Imports System.Configuration
Imports System.Reflection
Imports modEntities

''' <summary>
''' The start of the module: opens the session from the settings (App.config) and shows the menu of
''' its top-level screens; "modLogistica.exe NAME" opens screen NAME (or runs the job NAME) directly.
''' </summary>
Public Module Inicio

    ''' <summary>The screens nothing else opens, and the batch jobs; those whose files are in the build show in the menu.</summary>
    Friend ReadOnly Entradas As String() = {
        "FrmAdmHojaDeRuta", "FrmAdmHojaRutaBasica", "FrmHojaRuta", "FrmHojaRutaAlrero", "FrmHojaRutaCeramica",
        "FrmAdmLogistica", "FrmVendedorZona", "FrmPedidosMapa", "FrmAdmOrdenesTrabajo", "FrmVehiculo", "FrmEquipo",
        "FrmPresupuestoVehiculo", "FrmAdmPresupuestosVehiculos", "FrmPresupuestoEquipo", "FrmAdmPresupuestosEquipos",
        "FrmAdmTramites", "FrmZonas", "DlgZona", "FrmAgendaRuta", "FrmMapaPunto", "FrmFrecuenciaVisita", "ClsControlarEstCarrito"}

    ''' <summary>Entries that are not opened by their plain constructor: a job, or a screen that needs a pick first.</summary>
    Friend ReadOnly Acciones As New Dictionary(Of String, Func(Of Form)) From {
        {"FrmFrecuenciaVisita", AddressOf FrecuenciaVisitaSucursal},
        {"FrmAdmOrdenesTrabajo", Function() SegunCliente(Function(c) New FrmAdmOrdenesTrabajoVenta(c), Function() New FrmAdmOrdenesTrabajoVenta)},
        {"ClsControlarEstCarrito", Function()
                                       Call New ClsControlarEstCarrito().controlar()
                                       Return Nothing
                                   End Function},
        {"FrmAdmPresupuestosVehiculos", Function() New FrmAdmPresupuestosVehiculosInicio}, {"FrmAdmPresupuestosEquipos", Function() New FrmAdmPresupuestosEquiposInicio},
        {"FrmPresupuestoVehiculo", Function() New FrmPresupuestoVehiculoInicio}, {"FrmPresupuestoEquipo", Function() New FrmPresupuestoEquipoInicio},
        {"FrmAdmTramites", Function() SegunCliente(Function(c) New FrmAdmTramites(c, False), Function() New FrmAdmTramites(False))}}

    ''' <summary>FrmFrecuenciaVisita in branch mode, for the branch picked with DlgClienteSucursal (Nothing when none is picked).</summary>
    Private Function FrecuenciaVisitaSucursal() As Form
        Dim dlg As New DlgClienteSucursal
        If dlg.ShowDialog() <> DialogResult.OK OrElse dlg.Tag Is Nothing Then Return Nothing
        Return New FrmFrecuenciaVisita With {.listaClienteSucursal = New List(Of cliente_sucursal) From {CType(dlg.Tag, cliente_sucursal)}}
    End Function

    ''' <summary>The screen of the client picked first (its client mode, where new orders and procedures are made), or of all
    ''' the clients when none is picked.</summary>
    Private Function SegunCliente(conCliente As Func(Of cliente, Form), sinCliente As Func(Of Form)) As Form
        Dim dlg As New modEntidad.DlgCliente
        Return If(dlg.ShowDialog = DialogResult.OK, conCliente(CType(dlg.Tag, cliente)), sinCliente())
    End Function

    Public Function Main(args As String()) As Integer
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Try
            AbrirSesion()
        Catch ex As Exception
            MessageBox.Show("No se pudo abrir la sesión: " & ex.Message, "modLogistica", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 1
        End Try
        If args.Length > 0 Then
            Dim frm = Abrir(args(0))
            If frm Is Nothing Then Return 0
            Application.Run(frm)
        Else
            Application.Run(New FrmMenu)
        End If
        Return 0
    End Function

    Public Sub AbrirSesion()
        Dim cfg = ConfigurationManager.AppSettings
        ClsVariablesSesion.Iniciar(cfg("Conexion"), CInt(cfg("UsuarioId")), CInt(cfg("SucursalId")))
    End Sub

    ''' <summary>The entries of the menu that are in the build.</summary>
    Public Function Disponibles() As List(Of String)
        Return Entradas.Where(Function(n) Acciones.ContainsKey(n) OrElse TipoForm(n) IsNot Nothing).ToList
    End Function

    Private Function TipoForm(nombre As String) As Type
        Dim t = GetType(Inicio).Assembly.GetType("modLogistica." & nombre, False, True)
        If t Is Nothing OrElse Not GetType(Form).IsAssignableFrom(t) Then Return Nothing
        Return t
    End Function

    ''' <summary>Creates the screen with a constructor that needs nothing but the session (given first where it takes it,
    ''' its optional parameters left at their defaults) or runs the job; Nothing when there is nothing to show.</summary>
    Public Function Abrir(nombre As String) As Form
        If Acciones.ContainsKey(nombre) Then Return Acciones(nombre)()
        Dim t = TipoForm(nombre)
        If t Is Nothing Then Throw New ArgumentException("No existe la pantalla " & nombre)
        Dim conSesion = Function(c As ConstructorInfo) c.GetParameters.Length > 0 AndAlso c.GetParameters(0).ParameterType Is GetType(ClsVariablesSesion)
        Dim ctor = t.GetConstructors.Where(Function(c) c.GetParameters.Skip(If(conSesion(c), 1, 0)).All(Function(p) p.IsOptional)).OrderBy(Function(c) If(conSesion(c), 0, 1)).First
        Return CType(ctor.Invoke(ctor.GetParameters.Select(Function(p, i) If(i = 0 AndAlso conSesion(ctor), ClsVariablesSesion.Instancia, p.DefaultValue)).ToArray), Form)
    End Function

End Module
