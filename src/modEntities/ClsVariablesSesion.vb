Imports MySql.Data.MySqlClient

''' <summary>The session: its connection and transaction, and the user, branch and company it runs for.</summary>
Public Class ClsVariablesSesion

    Public Shared Property Instancia As ClsVariablesSesion

    Private ReadOnly _cadena As String
    Private _conn As MySqlConnection
    Private _trn As MySqlTransaction

    Public Property Usuario As usuario
    Public Property Sucursal As sucursal
    Public Property Empresa As empresa
    Public Property cfg As New cfg_Configuracion

    Public Sub New(cadenaConexion As String)
        _cadena = cadenaConexion
    End Sub

    ''' <summary>Opens the session for the user and branch given and makes it the current one.</summary>
    Public Shared Function Iniciar(cadenaConexion As String, usuarioId As Integer, sucursalId As Integer) As ClsVariablesSesion
        Dim s As New ClsVariablesSesion(cadenaConexion)
        Instancia = s
        s.Usuario = usuario.FillById(usuarioId, s.getConn)
        If s.Usuario Is Nothing Then Throw New ApplicationException("No existe el usuario " & usuarioId)
        s.Sucursal = sucursal.FillById(sucursalId, s.getConn)
        If s.Sucursal Is Nothing Then Throw New ApplicationException("No existe la sucursal " & sucursalId)
        s.Empresa = empresa.FillById(s.Sucursal.empresa_id, s.getConn)
        Return s
    End Function

    Public ReadOnly Property getConn As MySqlConnection
        Get
            If _conn Is Nothing Then _conn = New MySqlConnection(_cadena)
            If _conn.State <> ConnectionState.Open Then _conn.Open()
            Return _conn
        End Get
    End Property

    ''' <summary>MySqlTransaction keeps its connection after Commit/Rollback; only its private flag tells it is over.</summary>
    Private Shared ReadOnly Abierta As Reflection.FieldInfo = GetType(MySqlTransaction).GetField("open", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

    ''' <summary>The open transaction, or Nothing once it was committed or rolled back.</summary>
    Public ReadOnly Property getTrn As MySqlTransaction
        Get
            If _trn IsNot Nothing AndAlso (_trn.Connection Is Nothing OrElse Not CBool(Abierta.GetValue(_trn))) Then _trn = Nothing
            Return _trn
        End Get
    End Property

    Public Sub IniciarTrn()
        If getTrn IsNot Nothing Then _trn.Rollback()
        _trn = getConn.BeginTransaction()
    End Sub

    Public ReadOnly Property FechaHora As DateTime
        Get
            Return DateTime.Now
        End Get
    End Property

    Public ReadOnly Property FechaHoy As Date
        Get
            Return DateTime.Today
        End Get
    End Property

    Public Function get_FirstDay(fecha As Date) As Date
        Return New Date(fecha.Year, fecha.Month, 1)
    End Function

    ''' <summary>The last moment of the month of the date.</summary>
    Public Function get_LastDay(fecha As Date) As Date
        Return get_FirstDay(fecha).AddMonths(1).AddSeconds(-1)
    End Function

End Class
