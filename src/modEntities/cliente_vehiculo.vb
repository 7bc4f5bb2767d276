Imports MySql.Data.MySqlClient

''' <summary>A client's link to a vehicle, from alta until baja (1900-01-01 while it is in force).</summary>
Public Class cliente_vehiculo
    Inherits EntidadBase

    Public Property id As Integer
    Public Property cliente_id As Integer
    Public Property vehiculo_id As Integer
    Public Property alta As Date = dbCOLUMNS.FechaVacia
    ''' <summary>
    ''' Any value other than dbCOLUMNS.FechaVacia makes vDadoDeBaja True.
    ''' </summary>
    Public Property baja As Date = dbCOLUMNS.FechaVacia

    Private _Cliente As cliente
    Public Property Cliente As cliente
        Get
            ' The client is fetched with PorId once; changing cliente_id afterwards does not
            ' refresh it unless the property is first set to Nothing.
            If _Cliente Is Nothing Then _Cliente = PorId(Of cliente)(cliente_id)
            Return _Cliente
        End Get
        Set(value As cliente)
            _Cliente = value
        End Set
    End Property

    Private _Vehiculo As vehiculo
    Public Property Vehiculo As vehiculo
        Get
            ' Same one-time fetch as Cliente, by vehiculo_id.
            If _Vehiculo Is Nothing Then _Vehiculo = PorId(Of vehiculo)(vehiculo_id)
            Return _Vehiculo
        End Get
        Set(value As vehiculo)
            _Vehiculo = value
        End Set
    End Property

    Public ReadOnly Property vDadoDeBaja As Boolean
        Get
            Return baja <> dbCOLUMNS.FechaVacia
        End Get
    End Property

    ''' <summary>A link inserted without a start date starts now.</summary>
    Public Overrides Function Insert(conn As MySqlConnection, trn As MySqlTransaction) As Integer
        ' Fills alta with ClsMain.FechaHora only when it is still empty, before MyBase.Insert
        ' writes the row; an alta that is already set is kept.
        If alta = dbCOLUMNS.FechaVacia Then alta = ClsMain.FechaHora
        Return MyBase.Insert(conn, trn)
    End Function

    Public Shared Function FillListByCliente(cliente_id As Integer, conn As MySqlConnection) As List(Of cliente_vehiculo)
        ' No filter on baja, so ended links come back too; the query runs in the session
        ' transaction from getTrn.
        Return FillList(Of cliente_vehiculo)("SELECT * FROM cliente_vehiculo WHERE cliente_id = @p0", conn, ClsVariablesSesion.Instancia.getTrn, cliente_id)
    End Function

End Class
