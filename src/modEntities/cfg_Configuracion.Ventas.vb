''' <summary>Parameters of sales.</summary>
Partial Public Class cfg_Configuracion

    Public Shared ReadOnly Property Param_DEPOSITO_RECEPCION_PRODUCTOS As String
        Get
            ' Read per branch: the session branch's id is passed, and the empty default means no
            ' deposit is set for that branch.
            Return parametro.GetValor("DEPOSITO RECEPCION PRODUCTOS", "", "Depósito para ingreso de productos.", ClsVariablesSesion.Instancia.Sucursal.id)
        End Get
    End Property

    Public Shared ReadOnly Property Param_USA_VENTA_WEB_SIMPLECOMMERCE As Boolean
        Get
            ' Only "1" enables it.
            Return parametro.GetValor("USA VENTA WEB SIMPLECOMMERCE", "0", "1=Las ventas suman puntos en la tienda web.") = "1"
        End Get
    End Property

    Public Shared ReadOnly Property Param_IVA_VENTA_POR_DEFECTO As Decimal
        Get
            ' Val reads the leading number without regard to culture: "10.5" gives 10.5, "10,5"
            ' gives 10, and text without a leading digit gives 0.
            Return CDec(Val(parametro.GetValor("IVA VENTA POR DEFECTO", "21", "Porcentaje de IVA de las ventas por defecto.")))
        End Get
    End Property

    Public Shared ReadOnly Property Param_USA_COSTOS_TRABAJOS As Boolean
        Get
            Return parametro.GetValor("USA COSTOS TRABAJOS", "0", "1=El costo de un trabajo facturado es su costo; 0=su precio de venta.") = "1"
        End Get
    End Property

End Class
