Imports MySql.Data.MySqlClient

''' <summary>A line of a receipt: what part of which document (or installment) it pays.</summary>
Public Class recibo_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property recibo_id As Integer
    ''' <summary>
    ''' factura_id is the key FillListByFacturaIds searches on, and the Factura property loads by
    ''' it.
    ''' </summary>
    Public Property factura_id As Integer
    Public Property fv_id As Integer
    Public Property comprobante As String = ""
    Public Property descripcion As String = ""
    Public Property importe As Decimal
    Public Property cuota As Integer
    Public Property cuenta_id As Integer
    Public Property vencimiento As Date

    Private _Factura As factura
    Public Property Factura As factura
        Get
            ' Loaded by factura_id when Recargar asks for it; the setter caches the given invoice
            ' and leaves factura_id unchanged.
            If Recargar(_Factura, factura_id) Then _Factura = Uno(Of factura)(factura_id)
            Return _Factura
        End Get
        Set(value As factura)
            _Factura = value
        End Set
    End Property

End Class
