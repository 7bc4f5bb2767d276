Imports MySql.Data.MySqlClient

''' <summary>The bank-account details of a payment (transfers).</summary>
Public Class pago_cuenta
    Inherits EntidadBase

    Public Property id As Integer
    Public Property pago_id As Integer
    Public Property banco_sucursal_cuenta_id As Integer
    Public Property fechahora As DateTime

    Private _Banco_sucursal_cuenta As banco_sucursal_cuenta
    Public Property Banco_sucursal_cuenta As banco_sucursal_cuenta
        Get
            ' Reads the account through Uno only when Recargar asks for it. The setter leaves
            ' banco_sucursal_cuenta_id unchanged, so keep the two in step when assigning.
            If Recargar(_Banco_sucursal_cuenta, banco_sucursal_cuenta_id) Then _Banco_sucursal_cuenta = Uno(Of banco_sucursal_cuenta)(banco_sucursal_cuenta_id)
            Return _Banco_sucursal_cuenta
        End Get
        Set(value As banco_sucursal_cuenta)
            _Banco_sucursal_cuenta = value
        End Set
    End Property

End Class
