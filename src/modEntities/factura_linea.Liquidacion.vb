''' <summary>Members of factura_linea that the settlement of a route sheet uses.</summary>
Partial Public Class factura_linea

    ''' <summary>A line the client exchanges (extra value "cambio" = 1): it is credited on settlement.</summary>
    Public ReadOnly Property vEsCambio As Boolean
        Get
            Return getAdicional("cambio") = "1"
        End Get
    End Property
    ''' <summary>The line's real amount: quantity times price less its discount.</summary>
    Public ReadOnly Property v_SubtotalReal As Decimal
        Get
            Return v_Subtotal
        End Get
    End Property
    ''' <summary>The unit price (per kilo for goods sold by weight).</summary>
    Public ReadOnly Property PrecioPeso As Decimal
        Get
            Return precio
        End Get
    End Property
    ''' <summary>The warehouse chosen for what comes back (extra value "deposito_devolucion").</summary>
    Public Property v_deposito_id As Integer
        Get
            Return CInt(Val(getAdicional("deposito_devolucion")))
        End Get
        Set(value As Integer)
            setAdicional("deposito_devolucion", value)
        End Set
    End Property
    Public ReadOnly Property vDepositoProd As String
        Get
            Return If(deposito_id > 0, Uno(Of deposito)(deposito_id).nombre, "")
        End Get
    End Property
    Private _Promocion_linea As promocion_linea
    Public Property Promocion_linea As promocion_linea
        Get
            If Recargar(_Promocion_linea, promocion_linea_id) Then _Promocion_linea = Uno(Of promocion_linea)(promocion_linea_id)
            Return _Promocion_linea
        End Get
        Set(value As promocion_linea)
            _Promocion_linea = value
        End Set
    End Property
    ''' <summary>The line of the invoice whose delivery this line stands for (extra value "factura_pendiente_id"); an empty line when none.</summary>
    Public ReadOnly Property FacturaPendiente As factura_linea
        Get
            Return Uno(Of factura_linea)(CInt(Val(getAdicional("factura_pendiente_id"))))
        End Get
    End Property
    ''' <summary>True when a saved credit note of the invoice already took this line back.</summary>
    Public Function vFueDevuelta(f As factura) As Boolean
        Return lst_CredDeb.Exists(Function(x) x.id > 0 AndAlso x.EstadoFila <> "D")
    End Function

End Class
