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
        {"FrmAdmOrdenesTrabajo", Function() New FrmAdmOrdenesTrabajoVenta},
        {"ClsControlarEstCarrito", Function()
                                       Call New ClsControlarEstCarrito().controlar()
                                       Return Nothing
                                   End Function},
        {"FrmAdmPresupuestosVehiculos", Function() New FrmAdmPresupuestosVehiculosInicio}, {"FrmAdmPresupuestosEquipos", Function() New FrmAdmPresupuestosEquiposInicio},
        {"FrmAdmTramites", AddressOf TramitesCliente}}

    ''' <summary>FrmFrecuenciaVisita in branch mode, for the branch picked with DlgClienteSucursal (Nothing when none is picked).</summary>
    Private Function FrecuenciaVisitaSucursal() As Form
        Dim dlg As New DlgClienteSucursal
        If dlg.ShowDialog() <> DialogResult.OK OrElse dlg.Tag Is Nothing Then Return Nothing
        Return New FrmFrecuenciaVisita With {.listaClienteSucursal = New List(Of cliente_sucursal) From {CType(dlg.Tag, cliente_sucursal)}}
    End Function

    ''' <summary>The procedures of the client picked first (client mode), or all of them when none is picked.</summary>
    Private Function TramitesCliente() As Form
        Dim dlg As New modEntidad.DlgCliente
        Return If(dlg.ShowDialog = DialogResult.OK, New FrmAdmTramites(CType(dlg.Tag, cliente), False), New FrmAdmTramites())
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

    ''' <summary>Creates the screen (with the session where its constructor takes it) or runs the job; Nothing when there is nothing to show.</summary>
    Public Function Abrir(nombre As String) As Form
        If Acciones.ContainsKey(nombre) Then Return Acciones(nombre)()
        Dim t = TipoForm(nombre)
        If t Is Nothing Then Throw New ArgumentException("No existe la pantalla " & nombre)
        Dim cSesion = t.GetConstructor({GetType(ClsVariablesSesion)})
        If cSesion IsNot Nothing Then Return CType(cSesion.Invoke({ClsVariablesSesion.Instancia}), Form)
        Return CType(Activator.CreateInstance(t), Form)
    End Function

End Module
