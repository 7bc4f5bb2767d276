Imports MySql.Data.MySqlClient

''' <summary>The state of an item of equipment on a date: its next service and, in adicionales, what was checked.</summary>
Public Class equipo_estado
    Inherits EntidadBase

    Public Property id As Integer
    Public Property equipo_id As Integer
    Public Property fechahora As Date = dbCOLUMNS.FechaVacia
    Public Property proximo_servicio As Date = dbCOLUMNS.FechaVacia
    Public Property adicionales As String = ""

    Public Property v_TelefonoDepurado As String = ""

    Private _Equipo As equipo
    Public Property Equipo As equipo
        Get
            If _Equipo Is Nothing Then _Equipo = PorId(Of equipo)(equipo_id)
            Return _Equipo
        End Get
        Set(value As equipo)
            _Equipo = value
        End Set
    End Property

    Public ReadOnly Property vDatosCargados As Boolean
        Get
            Return proximo_servicio <> dbCOLUMNS.FechaVacia OrElse adicional.Leer(adicionales).Any(Function(kv) kv.Key <> "ultima_modificacion" AndAlso kv.Value <> "" AndAlso kv.Value <> "NO")
        End Get
    End Property

    ''' <summary>The client the item is linked to now (an empty one when none).</summary>
    Public ReadOnly Property vCliente As cliente
        Get
            Return Equipo.ClienteActivo
        End Get
    End Property

    ''' <summary>A next-service notice was already sent for this state.</summary>
    Public ReadOnly Property v_TieneAviso As Boolean
        Get
            Dim s = ClsVariablesSesion.Instancia
            Return CInt(Escalar("SELECT COUNT(*) FROM salutacion_linea WHERE equipo_estado_id = @p0", s.getConn, s.getTrn, id)) > 0
        End Get
    End Property

    ''' <summary>A state saved without a date is dated now.</summary>
    Public Overrides Function Insert(conn As MySqlConnection, trn As MySqlTransaction) As Integer
        If fechahora = dbCOLUMNS.FechaVacia Then fechahora = ClsMain.FechaHora
        Return MyBase.Insert(conn, trn)
    End Function

    Public Function FillByequipo_estado(id As Integer, conn As MySqlConnection) As Boolean
        _Equipo = Nothing
        Return Llenar("SELECT * FROM equipo_estado WHERE id = @p0", conn, ClsVariablesSesion.Instancia.getTrn, id)
    End Function

    ''' <summary>The latest state of each active item whose next service falls between the dates.</summary>
    Public Shared Function FillListProximosServicios(desde As Date, hasta As Date) As List(Of equipo_estado)
        Dim s = ClsVariablesSesion.Instancia
        Return FillList(Of equipo_estado)("SELECT ee.* FROM equipo_estado ee JOIN equipo e ON e.id = ee.equipo_id AND e.activo = 1 " &
            "WHERE ee.fechahora = (SELECT MAX(x.fechahora) FROM equipo_estado x WHERE x.equipo_id = ee.equipo_id) " &
            "AND DATE(ee.proximo_servicio) BETWEEN @p0 AND @p1 ORDER BY ee.proximo_servicio", s.getConn, s.getTrn, desde.Date, hasta.Date)
    End Function

    ''' <summary>The state in force at the date (the latest one up to that day), or an empty one.</summary>
    Public Shared Function getVigenteHasta(lst As List(Of equipo_estado), fecha As Date) As equipo_estado
        Return If(lst.Where(Function(x) x.fechahora.Date <= fecha.Date).OrderByDescending(Function(x) x.fechahora).FirstOrDefault, New equipo_estado)
    End Function

End Class
