''' <summary>The currencies, cached for the session (set to Nothing to read them again).</summary>
Partial Public Class ClsEnumerados

    Private _lst_Moneda As List(Of moneda)
    Public Property lst_Moneda As List(Of moneda)
        Get
            If _lst_Moneda Is Nothing Then _lst_Moneda = EntidadBase.FillList(Of moneda)("SELECT * FROM moneda ORDER BY id", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
            Return _lst_Moneda
        End Get
        Set(value As List(Of moneda))
            _lst_Moneda = value
        End Set
    End Property

End Class
