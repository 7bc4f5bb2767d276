''' <summary>Where a payment method may be used: its branches, whether it is current, and its extra data (adicionales).</summary>
Partial Public Class forma_pago

    Public Property vigente As Boolean = True
    Public Property adicionales As String = ""

    ''' <summary>The extra data under the key lists the value (a comma-separated list, e.g. comprobante "PRESUPUESTO,FACTURA").</summary>
    Public Function hasAdicional(clave As String, valor As String) As Boolean
        Return getAdicional(clave).Split(","c).Any(Function(x) String.Equals(x.Trim, valor, StringComparison.OrdinalIgnoreCase))
    End Function

    Private _lst_forma_pago_sucursal As List(Of forma_pago_sucursal)
    ''' <summary>The branches where the method may be used.</summary>
    Public Property lst_forma_pago_sucursal As List(Of forma_pago_sucursal)
        Get
            If _lst_forma_pago_sucursal Is Nothing Then _lst_forma_pago_sucursal = Hijos(Of forma_pago_sucursal)("forma_pago_id", id)
            Return _lst_forma_pago_sucursal
        End Get
        Set(value As List(Of forma_pago_sucursal))
            _lst_forma_pago_sucursal = value
        End Set
    End Property

End Class
