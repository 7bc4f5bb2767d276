Imports MySql.Data.MySqlClient

''' <summary>A client's link to an item of equipment, from alta until baja (1900-01-01 while it is in force).</summary>
Public Class cliente_equipo
    Inherits EntidadBase

    Public Property id As Integer
    Public Property cliente_id As Integer
    Public Property equipo_id As Integer
    Public Property alta As Date = dbCOLUMNS.FechaVacia
    ''' <summary>
    ''' vDadoDeBaja compares against this default, so any other date, even an earlier one, counts as
    ''' ended.
    ''' </summary>
    Public Property baja As Date = dbCOLUMNS.FechaVacia

    Private _Cliente As cliente
    Public Property Cliente As cliente
        Get
            ' PorId runs only while the field is Nothing, so a later change of cliente_id keeps
            ' the old client until the property is set to Nothing.
            If _Cliente Is Nothing Then _Cliente = PorId(Of cliente)(cliente_id)
            Return _Cliente
        End Get
        Set(value As cliente)
            _Cliente = value
        End Set
    End Property

    Private _Equipo As equipo
    Public Property Equipo As equipo
        Get
            ' Same caching as Cliente, keyed on equipo_id.
            If _Equipo Is Nothing Then _Equipo = PorId(Of equipo)(equipo_id)
            Return _Equipo
        End Get
        Set(value As equipo)
            _Equipo = value
        End Set
    End Property

    Public ReadOnly Property vDadoDeBaja As Boolean
        Get
            Return baja <> dbCOLUMNS.FechaVacia
        End Get
    End Property

    ''' <summary>A link inserted without a start date starts now.</summary>
    Public Overrides Function Insert(conn As MySqlConnection, trn As MySqlTransaction) As Integer
        ' The date is set before the base insert so the stored row carries it; an alta that is
        ' already set is kept.
        If alta = dbCOLUMNS.FechaVacia Then alta = ClsMain.FechaHora
        Return MyBase.Insert(conn, trn)
    End Function

    Public Shared Function FillListByCliente(cliente_id As Integer, conn As MySqlConnection) As List(Of cliente_equipo)
        ' Reads inside the session's current transaction rather than one passed in, and does not
        ' filter on baja, so ended links are returned too.
        Return FillList(Of cliente_equipo)("SELECT * FROM cliente_equipo WHERE cliente_id = @p0", conn, ClsVariablesSesion.Instancia.getTrn, cliente_id)
    End Function

End Class
