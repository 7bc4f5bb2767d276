Imports MySql.Data.MySqlClient

''' <summary>A purchase invoice paid by a payment order.</summary>
Public Class orden_pago_linea
    Inherits EntidadBase

    ''' <summary>
    ''' Stored row fields; orden_pago_id and factura_id are the keys FillListByFactura and the
    ''' Orden_pago getter read by.
    ''' </summary>
    Public Property id As Integer
    Public Property orden_pago_id As Integer
    Public Property factura_id As Integer
    Public Property importe As Decimal

    Private _Orden_pago As orden_pago
    Public Property Orden_pago As orden_pago
        Get
            ' Reads the order through Uno only when Recargar asks for it. The setter does not
            ' touch orden_pago_id, so keep the two in step when assigning.
            If Recargar(_Orden_pago, orden_pago_id) Then _Orden_pago = Uno(Of orden_pago)(orden_pago_id)
            Return _Orden_pago
        End Get
        Set(value As orden_pago)
            _Orden_pago = value
        End Set
    End Property

    Public Shared Function FillListByFactura(facturaId As Integer, conn As MySqlConnection) As List(Of orden_pago_linea)
        Return FillList(Of orden_pago_linea)("SELECT * FROM orden_pago_linea WHERE factura_id = @p0", conn, ClsVariablesSesion.Instancia.getTrn, facturaId)
    End Function

End Class
