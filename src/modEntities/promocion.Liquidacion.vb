Partial Public Class promocion
    ''' <summary>Where the promotion applies (e.g. "FACTURA CLIENTE").</summary>
    Public Property aplicable As String = ""
    Private _lstPromocionLinea As List(Of promocion_linea)
    Public ReadOnly Property lstPromocionLinea As List(Of promocion_linea)
        Get
            ' Read by promocion_id on first access and cached; with no setter, the list stays as
            ' first loaded for the object's life.
            If _lstPromocionLinea Is Nothing Then _lstPromocionLinea = Hijos(Of promocion_linea)("promocion_id", id)
            Return _lstPromocionLinea
        End Get
    End Property
    Public Shared Function BuscarPromocionPorDescripcionYAplicable(descripcion As String, aplicable As String) As List(Of promocion)
        Dim s = ClsVariablesSesion.Instancia
        ' descripcion must match exactly while aplicable is a substring match, so "FACTURA" also
        ' finds a stored "FACTURA CLIENTE".
        Return FillList(Of promocion)("SELECT * FROM promocion WHERE descripcion = @p0 AND aplicable LIKE @p1", s.getConn, s.getTrn, descripcion, "%" & aplicable & "%")
    End Function
End Class
