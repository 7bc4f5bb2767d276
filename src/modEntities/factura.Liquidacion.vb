''' <summary>Members of factura that the settlement of a route sheet uses.</summary>
Partial Public Class factura

    ''' <summary>True when some line has a credit pending from the route sheet.</summary>
    Public ReadOnly Property v_isHaveNotaCreditoDeHojaRuta As Boolean
        Get
            Return lst_FacturaLinea.Exists(Function(l) l.lst_CredDeb.Exists(Function(c) c.cred_deb_linea_id = 0 AndAlso c.factura_linea_id > 0 AndAlso c.EstadoFila <> "D"))
        End Get
    End Property
    ''' <summary>The client branch the document was made for (extra value "cliente_sucursal_id").</summary>
    Public Property vIdClienteSucAdic As Integer
        Get
            Return CInt(Val(getAdicional("cliente_sucursal_id")))
        End Get
        Set(value As Integer)
            setAdicional("cliente_sucursal_id", value)
        End Set
    End Property
    ''' <summary>Who answers for an invoice left on account (extra value "responsable").</summary>
    Public Property vResponsable As String
        Get
            Return getAdicional("responsable")
        End Get
        Set(value As String)
            setAdicional("responsable", value)
        End Set
    End Property

End Class
