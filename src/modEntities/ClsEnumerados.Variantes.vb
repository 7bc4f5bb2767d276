''' <summary>The branches of the session's company (set to Nothing to read them again).</summary>
Partial Public Class ClsEnumerados

    Private _lst_Sucursal As List(Of sucursal)
    Public Property lst_Sucursal As List(Of sucursal)
        Get
            If _lst_Sucursal Is Nothing Then _lst_Sucursal = get_lst_SucursalesSesionTodas(False, False)
            Return _lst_Sucursal
        End Get
        Set(value As List(Of sucursal))
            _lst_Sucursal = value
        End Set
    End Property

End Class
