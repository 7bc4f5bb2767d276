''' <summary>The point where the driver's device recorded the visit (extra values visited_lat, visited_lng, visited_date) and the client's stored point.</summary>
Partial Public Class hoja_ruta_comprobante

    ''' <summary>
    ''' Val reads the stored text with a period as the decimal separator, and text that does not
    ''' start with a number gives 0.
    ''' </summary>
    Public ReadOnly Property vVisitedLatAdic As Double
        Get
            Return Val(getAdicional("visited_lat"))
        End Get
    End Property
    Public ReadOnly Property vVisitedLngAdic As Double
        Get
            Return Val(getAdicional("visited_lng"))
        End Get
    End Property
    ''' <summary>
    ''' Kept as the stored text, without parsing.
    ''' </summary>
    Public ReadOnly Property vVisitedDateAdic As String
        Get
            Return getAdicional("visited_date")
        End Get
    End Property
    ''' <summary>
    ''' Reads the stop's own branch (cliente_sucursal_id), not SucursalDestino.
    ''' </summary>
    Public ReadOnly Property vLatCliente As Double
        Get
            Return Cliente_sucursal.punto.latitud
        End Get
    End Property
    Public ReadOnly Property vLngCliente As Double
        Get
            Return Cliente_sucursal.punto.longitud
        End Get
    End Property
    ''' <summary>
    ''' Same text as v_Comprobante.
    ''' </summary>
    Public ReadOnly Property vNroFactura As String
        Get
            Return v_Comprobante
        End Get
    End Property

End Class
