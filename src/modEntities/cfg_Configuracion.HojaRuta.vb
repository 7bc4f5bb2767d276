''' <summary>Parameters of the route-sheet screens.</summary>
Partial Public Class cfg_Configuracion

    ''' <summary>"NRO FACTURA" or "FECHA ENTREGA": how the invoices of a new route sheet are ordered.</summary>
    Public Shared ReadOnly Property Param_ORDEN_DEFECTO_COMPROBANTES_EN_HOJA_RUTA As String
        Get
            Return parametro.GetValor("ORDEN DEFECTO COMPROBANTES EN HOJA RUTA", "NRO FACTURA", "Orden de los comprobantes al armar una hoja de ruta: NRO FACTURA o FECHA ENTREGA")
        End Get
    End Property

    Public Shared ReadOnly Property Param_USA_REMITO_VNL As Boolean
        Get
            Return parametro.GetValor("USA REMITO VNL", "0", "=1 Arma hojas de ruta con remitos VNL") = "1"
        End Get
    End Property

    ''' <summary>The states a route sheet goes through, of NUEVA, DESPACHADA, DESCARGADA and LIQUIDADA.</summary>
    Public Shared ReadOnly Property Param_ESTADOS_HOJA_RUTA As List(Of String)
        Get
            Return parametro.GetValor("ESTADOS HOJA RUTA", "NUEVA,DESPACHADA,DESCARGADA,LIQUIDADA", "Estados que recorre una hoja de ruta, separados por coma") _
                            .Split(","c).Select(Function(x) x.Trim.ToUpper).ToList
        End Get
    End Property

End Class
