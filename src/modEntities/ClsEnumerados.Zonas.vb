''' <summary>The cached lists of zones, users and vehicles, and the weekdays; a list set to Nothing is read again on next use.</summary>
Partial Public Class ClsEnumerados

    ''' <summary>
    ''' Cache for lstZona, kept apart from lstZonaTodas: clearing one does not clear the other.
    ''' </summary>
    Private _lstZona As List(Of zona)
    ''' <summary>The active zones (no baja).</summary>
    Public Property lstZona As List(Of zona)
        Get
            ' Passes False so FillListZonas leaves out deactivated zones.
            If _lstZona Is Nothing Then _lstZona = zona.FillListZonas(ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, False)
            Return _lstZona
        End Get
        Set(value As List(Of zona))
            _lstZona = value
        End Set
    End Property

    Private _lstZonaTodas As List(Of zona)
    ''' <summary>Every zone, deactivated ones too.</summary>
    Public Property lstZonaTodas As List(Of zona)
        Get
            ' Passes True to FillListZonas. Lookups that must still resolve a deactivated zone,
            ' such as agenda_ruta_linea.Zona, use this list.
            If _lstZonaTodas Is Nothing Then _lstZonaTodas = zona.FillListZonas(ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, True)
            Return _lstZonaTodas
        End Get
        Set(value As List(Of zona))
            _lstZonaTodas = value
        End Set
    End Property

    Private _lst_Usuario As List(Of usuario)
    Public Property lst_Usuario As List(Of usuario)
        Get
            ' Every user, active or not, ordered by apellido and then nombre.
            If _lst_Usuario Is Nothing Then _lst_Usuario = EntidadBase.FillList(Of usuario)("SELECT * FROM usuario ORDER BY apellido, nombre", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
            Return _lst_Usuario
        End Get
        Set(value As List(Of usuario))
            _lst_Usuario = value
        End Set
    End Property

    Public ReadOnly Property lst_UsuariosActivos As List(Of usuario)
        Get
            ' FindAll builds a new list on every read from the cached lst_Usuario. Adding to or
            ' removing from the returned list does not change the cache, and clearing lst_Usuario
            ' also refreshes this view.
            Return lst_Usuario.FindAll(Function(u) u.activo)
        End Get
    End Property

    Private _lstVehiculo As List(Of vehiculo)
    Public Property lstVehiculo As List(Of vehiculo)
        Get
            ' Every vehicle ordered by chapa. agenda_ruta.vVehiculo looks vehicles up in this
            ' list.
            If _lstVehiculo Is Nothing Then _lstVehiculo = EntidadBase.FillList(Of vehiculo)("SELECT * FROM vehiculo ORDER BY chapa", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
            Return _lstVehiculo
        End Get
        Set(value As List(Of vehiculo))
            _lstVehiculo = value
        End Set
    End Property

    Public ReadOnly Property lstVehiculoPerteneceCliente As List(Of vehiculo)
        Get
            ' Exact, case-sensitive match on "CLIENTE". A vehicle whose pertenece holds any other
            ' text appears in neither this list nor lstVehiculoPertenecePropio.
            Return lstVehiculo.FindAll(Function(v) v.pertenece = "CLIENTE")
        End Get
    End Property

    Public ReadOnly Property lstVehiculoPertenecePropio As List(Of vehiculo)
        Get
            ' Exact, case-sensitive match on "PROPIO"; it is a new filtered list on each read.
            Return lstVehiculo.FindAll(Function(v) v.pertenece = "PROPIO")
        End Get
    End Property

    Public ReadOnly Property lstDiasSemana As String()
        Get
            ' A new array on each call, Monday first, with accented names. These are the names
            ' agenda_ruta.dias joins with commas, so matching a day against them needs the same
            ' spelling.
            Return {"LUNES", "MARTES", "MIÉRCOLES", "JUEVES", "VIERNES", "SÁBADO", "DOMINGO"}
        End Get
    End Property

End Class
