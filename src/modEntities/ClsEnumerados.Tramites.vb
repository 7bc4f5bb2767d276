''' <summary>Lists the procedure screens read; each reloads on the next read after it is set to Nothing.</summary>
Partial Public Class ClsEnumerados

    ''' <summary>
    ''' Only the descriptions are kept, not the tipo_tramite rows.
    ''' </summary>
    Private _lst_TipoTramite As List(Of String)
    Public Property lst_TipoTramite As List(Of String)
        Get
            If _lst_TipoTramite Is Nothing Then
                Dim s = ClsVariablesSesion.Instancia
                ' The rows are loaded ordered by descripcion and reduced to that text, which keeps
                ' the order.
                _lst_TipoTramite = EntidadBase.FillList(Of tipo_tramite)("SELECT * FROM tipo_tramite ORDER BY descripcion", s.getConn, s.getTrn).Select(Function(x) x.descripcion).ToList
            End If
            Return _lst_TipoTramite
        End Get
        Set(value As List(Of String))
            ' Nothing clears the cache, and the next read queries again.
            _lst_TipoTramite = value
        End Set
    End Property

    Private _lstPromocionLinea As List(Of promocion_linea)
    Public Property lstPromocionLinea As List(Of promocion_linea)
        Get
            If _lstPromocionLinea Is Nothing Then
                Dim s = ClsVariablesSesion.Instancia
                ' The promotion lines are kept as whole objects, ordered by id.
                _lstPromocionLinea = EntidadBase.FillList(Of promocion_linea)("SELECT * FROM promocion_linea ORDER BY id", s.getConn, s.getTrn)
            End If
            Return _lstPromocionLinea
        End Get
        Set(value As List(Of promocion_linea))
            _lstPromocionLinea = value
        End Set
    End Property

End Class
