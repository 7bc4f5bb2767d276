''' <summary>Parameters of the work orders.</summary>
Partial Public Class cfg_Configuracion

    Public Shared ReadOnly Property Param_USA_HORA_EN_FECHA_COMPROMISO_OT As Boolean
        Get
            ' Only the exact text "SI" turns it on; "si" or "S" read as off.
            Return parametro.GetValor("USA HORA EN FECHA COMPROMISO OT", "NO", "SI: la fecha de compromiso de las órdenes de trabajo lleva hora.") = "SI"
        End Get
    End Property

    ''' <summary>"SI" when product quantities take decimals.</summary>
    Public Shared ReadOnly Property Param_PRODUCTO_CANTIDAD_CON_DECIMALES As String
        Get
            ' Returns the raw value, so callers compare it to "SI" themselves; the default is
            ' "NO".
            Return parametro.GetValor("PRODUCTO CANTIDAD CON DECIMALES", "NO", "SI: las cantidades de los productos por cantidad admiten decimales.")
        End Get
    End Property

    Public Shared ReadOnly Property Param_USA_WEBSERVICE_FOTOS As Boolean
        Get
            ' True only when the stored value is "1"; any other value, the default included, gives
            ' False.
            Return parametro.GetValor("USA WEBSERVICE FOTOS", 0, "Indica si guarda los comprobantes OT/PRESUPUESTO/RECIBO en el webService") = "1"
        End Get
    End Property

End Class
