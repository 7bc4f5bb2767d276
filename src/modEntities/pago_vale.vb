''' <summary>A payment with vouchers of an agreement, in installments (its lines).</summary>
Public Class pago_vale
    Inherits EntidadBase

    Public Property id As Integer
    Public Property pago_id As Integer
    Public Property convenio_id As Integer
    Public Property entidad_id As Integer
    Public Property cuotas As Integer = 1
    Public Property Pago As pago

    Private _Convenio As convenio
    Public Property Convenio As convenio
        Get
            If Recargar(_Convenio, convenio_id) Then _Convenio = Uno(Of convenio)(convenio_id)
            Return _Convenio
        End Get
        Set(value As convenio)
            _Convenio = value
            ' Keeps convenio_id in step, and sets it to 0 for Nothing.
            convenio_id = If(value Is Nothing, 0, value.id)
        End Set
    End Property

    Private _lstPagoValeLinea As List(Of pago_vale_linea)
    Public ReadOnly Property lstPagoValeLinea As List(Of pago_vale_linea)
        Get
            ' The lines are read once by pago_vale_id and cached. The property is read-only, so
            ' the list is not reloaded after the first read, even if id changes.
            If _lstPagoValeLinea Is Nothing Then _lstPagoValeLinea = Hijos(Of pago_vale_linea)("pago_vale_id", id)
            Return _lstPagoValeLinea
        End Get
    End Property
End Class
