''' <summary>Lookup lists of the route-sheet screens (set one to Nothing to reload it).</summary>
Partial Public Class ClsEnumerados

    ''' <summary>
    ''' Both fields stay Nothing until their first read and again after being set to Nothing.
    ''' </summary>
    Private _lstPersonal As List(Of personal), _Personal_Categorias As List(Of personal_categoria)

    Public Property lstPersonal As List(Of personal)
        Get
            ' Loaded on the first read through the session's connection and transaction, with no
            ' ORDER BY.
            If _lstPersonal Is Nothing Then _lstPersonal = EntidadBase.FillList(Of personal)("SELECT * FROM personal", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
            Return _lstPersonal
        End Get
        Set(value As List(Of personal))
            ' Setting Nothing makes the next read query again; any other list is returned as
            ' given.
            _lstPersonal = value
        End Set
    End Property

    Public Property Personal_Categorias As List(Of personal_categoria)
        Get
            ' This list, unlike lstPersonal, is ordered by nombre.
            If _Personal_Categorias Is Nothing Then _Personal_Categorias = EntidadBase.FillList(Of personal_categoria)("SELECT * FROM personal_categoria ORDER BY nombre", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
            Return _Personal_Categorias
        End Get
        Set(value As List(Of personal_categoria))
            _Personal_Categorias = value
        End Set
    End Property

End Class
