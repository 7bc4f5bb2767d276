''' <summary>The lists a payment of many receipts offers (set to Nothing to read them again).</summary>
Partial Public Class ClsEnumerados
    ''' <summary>
    ''' Each field stays Nothing until its getter first runs; each getter loads only its own table.
    ''' </summary>
    Private _lstBancoSucursalCuentaActivas As List(Of banco_sucursal_cuenta), _lstRetencion As List(Of retencion)
    Private _lstConvenios As List(Of convenio), _lst_cuenta_digital As List(Of cuenta_digital)

    Public Property lstBancoSucursalCuentaActivas As List(Of banco_sucursal_cuenta)
        Get
            ' Only accounts with activa = 1 are kept. After an account is switched on or off, the
            ' list needs resetting to Nothing to show the change.
            If _lstBancoSucursalCuentaActivas Is Nothing Then _lstBancoSucursalCuentaActivas = Tabla(Of banco_sucursal_cuenta)("SELECT * FROM banco_sucursal_cuenta WHERE activa = 1 ORDER BY nombre")
            Return _lstBancoSucursalCuentaActivas
        End Get
        Set(value As List(Of banco_sucursal_cuenta))
            _lstBancoSucursalCuentaActivas = value
        End Set
    End Property
    Public Property lstRetencion As List(Of retencion)
        Get
            ' Tabla, in the vehicles part of this class, runs the query through the session's
            ' connection and transaction.
            If _lstRetencion Is Nothing Then _lstRetencion = Tabla(Of retencion)("SELECT * FROM retencion ORDER BY nombre")
            Return _lstRetencion
        End Get
        Set(value As List(Of retencion))
            ' A list assigned here is returned as given until it is set to Nothing.
            _lstRetencion = value
        End Set
    End Property
    Public Property lstConvenios As List(Of convenio)
        Get
            ' Ordered by nombre, like the other lists in this part.
            If _lstConvenios Is Nothing Then _lstConvenios = Tabla(Of convenio)("SELECT * FROM convenio ORDER BY nombre")
            Return _lstConvenios
        End Get
        Set(value As List(Of convenio))
            _lstConvenios = value
        End Set
    End Property
    Public Property lst_cuenta_digital As List(Of cuenta_digital)
        Get
            ' Same lazy load, ordered by nombre.
            If _lst_cuenta_digital Is Nothing Then _lst_cuenta_digital = Tabla(Of cuenta_digital)("SELECT * FROM cuenta_digital ORDER BY nombre")
            Return _lst_cuenta_digital
        End Get
        Set(value As List(Of cuenta_digital))
            _lst_cuenta_digital = value
        End Set
    End Property
End Class
