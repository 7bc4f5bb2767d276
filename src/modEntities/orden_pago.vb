Imports MySql.Data.MySqlClient

''' <summary>A payment order to a supplier; its lines name the purchase invoices it pays.</summary>
Public Class orden_pago
    Inherits EntidadBase

    Public Property id As Integer
    Public Property proveedor_id As Integer
    Public Property fecha As Date = Date.Today

    Private _Proveedor As proveedor
    Public Property Proveedor As proveedor
        Get
            If Recargar(_Proveedor, proveedor_id) Then _Proveedor = Uno(Of proveedor)(proveedor_id)
            Return _Proveedor
        End Get
        Set(value As proveedor)
            _Proveedor = value
        End Set
    End Property

End Class
