''' <summary>An agreement with an entity that takes vouchers (vales) as payment; tipo_comprobante "UNICO" keeps one voucher number for every installment.</summary>
Public Class convenio
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property entidad_id As Integer
    Public Property tipo_comprobante As String = ""
    Public Property baja_convenio As Date = dbCOLUMNS.FechaVacia
End Class
