''' <summary>Members of factura that the orders screen reads.</summary>
Partial Public Class factura

    ''' <summary>A credit note credits some line of the invoice.</summary>
    Public ReadOnly Property v_isHaveNotaCredito As Boolean
        Get
            If id = 0 Then Return False
            Return CInt(Escalar("SELECT COUNT(*) FROM cred_deb cd JOIN factura_linea fl ON fl.id = cd.factura_linea_id WHERE fl.factura_id = @p0", Conn, Trn, id)) > 0
        End Get
    End Property

End Class
