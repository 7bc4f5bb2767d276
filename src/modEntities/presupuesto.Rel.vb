Partial Public Class presupuesto

    Private _ClienteSucursal As cliente_sucursal
    Public Property ClienteSucursal As cliente_sucursal
        Get
            ' The branch is reloaded whenever the cached one's id differs from
            ' cliente_sucursal_id, so a changed id takes effect on the next read. Uno gives an
            ' empty object for id 0 or a missing row, so this never returns Nothing.
            If _ClienteSucursal Is Nothing OrElse _ClienteSucursal.id <> cliente_sucursal_id Then _ClienteSucursal = Uno(Of cliente_sucursal)("cliente_sucursal", cliente_sucursal_id)
            Return _ClienteSucursal
        End Get
        Set(value As cliente_sucursal)
            _ClienteSucursal = value
        End Set
    End Property

    Private _Forma_pago As forma_pago
    Public Property Forma_pago As forma_pago
        Get
            If _Forma_pago Is Nothing OrElse _Forma_pago.id <> forma_pago_id Then _Forma_pago = Uno(Of forma_pago)("forma_pago", forma_pago_id)
            Return _Forma_pago
        End Get
        Set(value As forma_pago)
            _Forma_pago = value
        End Set
    End Property

    Public ReadOnly Property vClienteSucursal As String
        Get
            ' Id 0 returns "" without touching ClienteSucursal, so no query runs. A null nombre
            ' also yields "".
            Return If(cliente_sucursal_id = 0, "", If(ClienteSucursal.nombre, ""))
        End Get
    End Property

    Public ReadOnly Property vFormaPago As String
        Get
            Return If(forma_pago_id = 0, "", Forma_pago.nombre)
        End Get
    End Property

    ''' <summary>The numbers of the work orders made from the quote's lines.</summary>
    Public ReadOnly Property vOrdenesTrabajoNro As String
        Get
            ' Only active lines whose order has an id above 0 count. Distinct lists an order that
            ' took several lines only once: lines in orders 12, 12 and 15 give "12, 15".
            Return String.Join(", ", Activas.Where(Function(x) x.vOrden.id > 0).Select(Function(x) CStr(x.vOrden.nro_orden)).Distinct)
        End Get
    End Property

    ''' <summary>No line of the quote went into a work order.</summary>
    Public ReadOnly Property vPendiente As Boolean
        Get
            ' All is True on an empty list, so a quote with no active lines counts as pending.
            Return Activas.All(Function(x) x.vPendiente)
        End Get
    End Property

    Public ReadOnly Property vPendienteTotal As Boolean
        Get
            Return vPendiente AndAlso Not vVencido
        End Get
    End Property

    Public ReadOnly Property vAsignadoParcial As Boolean
        Get
            ' Needs at least one pending and one non-pending active line, so an empty quote is
            ' never partial.
            Return Activas.Exists(Function(x) x.vPendiente) AndAlso Activas.Exists(Function(x) Not x.vPendiente)
        End Get
    End Property

    Public ReadOnly Property vAsignado As Boolean
        Get
            ' The Count guard stops an empty quote from counting as assigned, since All alone
            ' would be True.
            Return Activas.Count > 0 AndAlso Activas.All(Function(x) Not x.vPendiente)
        End Get
    End Property

    ''' <summary>A pending quote whose expiry date (adicional "vencimiento", dd/MM/yyyy) is past.</summary>
    Public ReadOnly Property vVencido As Boolean
        Get
            Dim f As Date
            ' An empty or badly formatted expiry never counts as expired. An expiry equal to the
            ' session's FechaHoy is not yet past.
            If Not Date.TryParseExact(vVencimientoAdic, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, f) Then Return False
            Return vPendiente AndAlso f < ClsVariablesSesion.Instancia.FechaHoy
        End Get
    End Property

End Class
