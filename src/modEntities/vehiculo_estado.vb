Imports MySql.Data.MySqlClient

''' <summary>A vehicle check-in ("vuelta al auto"): km and, in its adicionales, the tyre data.</summary>
Public Class vehiculo_estado
    Inherits EntidadBase

    Public Property id As Integer
    Public Property vehiculo_id As Integer
    Public Property fechahora As Date = dbCOLUMNS.FechaVacia
    Public Property km_actual As Decimal
    Public Property km_promedio As Decimal
    Public Property adicionales As String = ""

    Public Property v_TelefonoDepurado As String = ""

    Private _Vehiculo As vehiculo
    Public Property Vehiculo As vehiculo
        Get
            If _Vehiculo Is Nothing Then _Vehiculo = PorId(Of vehiculo)(vehiculo_id)
            Return _Vehiculo
        End Get
        Set(value As vehiculo)
            _Vehiculo = value
        End Set
    End Property

    Private _lstVehiculoEstadoPresupuesto As List(Of vehiculo_estado_presupuesto)
    ''' <summary>The quotes linked to this check-in.</summary>
    Public Property lstVehiculoEstadoPresupuesto As List(Of vehiculo_estado_presupuesto)
        Get
            If _lstVehiculoEstadoPresupuesto Is Nothing Then
                Dim s = ClsVariablesSesion.Instancia
                _lstVehiculoEstadoPresupuesto = If(id = 0, New List(Of vehiculo_estado_presupuesto), FillList(Of vehiculo_estado_presupuesto)("SELECT * FROM vehiculo_estado_presupuesto WHERE vehiculo_estado_id = @p0", s.getConn, s.getTrn, id))
            End If
            Return _lstVehiculoEstadoPresupuesto
        End Get
        Set(value As List(Of vehiculo_estado_presupuesto))
            _lstVehiculoEstadoPresupuesto = value
        End Set
    End Property

    Public ReadOnly Property vDatosCargados As Boolean
        Get
            Return km_actual > 0 OrElse adicional.Leer(adicionales).Values.Any(Function(v) v <> "" AndAlso v <> "NO" AndAlso v <> "0")
        End Get
    End Property

    ''' <summary>The client the vehicle is linked to now (an empty one when none).</summary>
    Public ReadOnly Property vCliente As cliente
        Get
            Dim cv = Vehiculo.lstClienteVehiculo.Where(Function(x) Not x.vDadoDeBaja).OrderByDescending(Function(x) x.alta).FirstOrDefault
            Return If(cv Is Nothing, New cliente, cv.Cliente)
        End Get
    End Property

    ''' <summary>A next-service notice was already sent for this check-in.</summary>
    Public ReadOnly Property v_TieneAviso As Boolean
        Get
            Dim s = ClsVariablesSesion.Instancia
            Return CInt(Escalar("SELECT COUNT(*) FROM salutacion_linea WHERE vehiculo_estado_id = @p0", s.getConn, s.getTrn, id)) > 0
        End Get
    End Property

    ''' <summary>A check-in saved without a date is dated now.</summary>
    Public Overrides Function Insert(conn As MySqlConnection, trn As MySqlTransaction) As Integer
        If fechahora = dbCOLUMNS.FechaVacia Then fechahora = ClsMain.FechaHora
        Return MyBase.Insert(conn, trn)
    End Function

    ''' <summary>
    ''' The latest check-in of each active vehicle whose next service falls between the dates: the check-in date plus the
    ''' months the monthly km take to cover the km between services (parameter).
    ''' </summary>
    Public Shared Function FillListProximosServicios(desde As Date, hasta As Date) As List(Of vehiculo_estado)
        Dim s = ClsVariablesSesion.Instancia
        Dim km = Val(parametro.GetValor("KM ENTRE SERVICIOS", "10000", "Kilómetros entre dos servicios de un vehículo (aviso de próximo servicio)."))
        Return FillList(Of vehiculo_estado)("SELECT ve.* FROM vehiculo_estado ve JOIN vehiculo v ON v.id = ve.vehiculo_id AND v.activo = 1 " &
            "WHERE ve.km_promedio > 0 AND ve.fechahora = (SELECT MAX(x.fechahora) FROM vehiculo_estado x WHERE x.vehiculo_id = ve.vehiculo_id) " &
            "AND DATE(DATE_ADD(ve.fechahora, INTERVAL ROUND(@p2 / ve.km_promedio * 30) DAY)) BETWEEN @p0 AND @p1 ORDER BY ve.fechahora",
            s.getConn, s.getTrn, desde.Date, hasta.Date, km)
    End Function

End Class
