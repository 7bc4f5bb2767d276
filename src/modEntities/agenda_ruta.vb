Imports MySql.Data.MySqlClient

''' <summary>A route agenda: on which days, from which date and at what hour a vehicle's route is generated, and its zone lines.</summary>
Public Class agenda_ruta
    Inherits EntidadBase

    Public Property id As Integer
    ''' <summary>
    ''' The "" defaults make Insert write empty texts instead of NULL for a new agenda.
    ''' </summary>
    Public Property codigo As String = ""
    ''' <summary>Comma-joined day names, e.g. "LUNES,MIÉRCOLES".</summary>
    Public Property dias As String = ""
    Public Property inicio As Date = Date.Today
    ''' <summary>
    ''' Nothing writes NULL through ValorDb.
    ''' </summary>
    Public Property fin As Date?
    Public Property hora As Integer
    Public Property vehiculo_id As Integer

    Public ReadOnly Property vVehiculo As String
        Get
            ' Searches the session's cached vehicle list, so no query runs per agenda. A
            ' vehicle_id of 0 or an unknown id gives "".
            Dim v = ClsEnumerados.Instancia.lstVehiculo.Find(Function(x) x.id = vehiculo_id)
            Return If(v Is Nothing, "", v.v_Descripcion)
        End Get
    End Property

    Private _lst As List(Of agenda_ruta_linea)
    Public Property lstAgendaRutaLinea As List(Of agenda_ruta_linea)
        Get
            ' Loaded once per object. Assigning Nothing makes the next read query the table again.
            If _lst Is Nothing Then
                ' A new agenda (id 0) gets an empty list without a query. Saved lines are read
                ' ordered by horario.
                _lst = If(id = 0, New List(Of agenda_ruta_linea),
                    FillList(Of agenda_ruta_linea)("SELECT * FROM agenda_ruta_linea WHERE agenda_ruta_id = @p0 ORDER BY horario", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, id))
            End If
            Return _lst
        End Get
        Set(value As List(Of agenda_ruta_linea))
            _lst = value
        End Set
    End Property

    Public Shared Function FillListAgendas(conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of agenda_ruta)
        ' Ordered by codigo, and by id among agendas sharing a codigo.
        Return FillList(Of agenda_ruta)("SELECT * FROM agenda_ruta ORDER BY codigo, id", conn, trn)
    End Function

End Class
