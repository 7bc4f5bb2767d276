Imports MySql.Data.MySqlClient

''' <summary>An operation (sale, credit note, receipt, ...) the ledger rows and documents hang from.</summary>
Public Class proceso
    Inherits EntidadBase

    Public Property id As Integer
    Public Property tipo As String = ""
    Public Property nro As String = ""
    Public Property fecha_operacion As Date
    Public Property observacion As String = ""
    Public Property proceso_id As Integer
    Public Property usuario_id As Integer
    Public Property sucursal_id As Integer

    Private _lst_libro_diario As List(Of libro_diario)
    Public Property lst_libro_diario As List(Of libro_diario)
        Get
            ' Loaded once through Hijos using proceso_id equal to this id. A later change to id
            ' does not reload the list.
            If _lst_libro_diario Is Nothing Then _lst_libro_diario = Hijos(Of libro_diario)("proceso_id", id)
            Return _lst_libro_diario
        End Get
        Set(value As List(Of libro_diario))
            _lst_libro_diario = value
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fills user and branch from the current session, so a session user and branch must be set
    ''' before this constructor runs.
    ''' </summary>
    Public Sub New(tipo As String, nro As String, fecha As Date, obs As String)
        Me.tipo = tipo
        Me.nro = nro
        Me.fecha_operacion = fecha
        Me.observacion = obs
        ' The parameterless constructor leaves usuario_id and sucursal_id at 0. This one copies
        ' them from the session.
        Me.usuario_id = ClsVariablesSesion.Instancia.Usuario.id
        Me.sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
    End Sub

End Class
