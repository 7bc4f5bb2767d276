''' <summary>The withholding details of a payment.</summary>
Public Class pago_retencion
    Inherits EntidadBase

    Public Property id As Integer
    Public Property pago_id As Integer
    Public Property retencion_id As Integer
    Public Property nro_retencion As String = ""
    ''' <summary>
    ''' Starts on today's date.
    ''' </summary>
    Public Property fecha As Date = Date.Today

    Private _Retencion As retencion
    Public Property Retencion As retencion
        Get
            ' Reads the withholding through Uno only when Recargar asks for it; the setter does
            ' not change retencion_id.
            If Recargar(_Retencion, retencion_id) Then _Retencion = Uno(Of retencion)(retencion_id)
            Return _Retencion
        End Get
        Set(value As retencion)
            _Retencion = value
        End Set
    End Property

End Class
