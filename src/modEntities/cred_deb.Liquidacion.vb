''' <summary>The credit-note line of a link, as the settlement grid shows it.</summary>
Partial Public Class cred_deb

    Public Property observaciones As String = ""
    Public Property caracteristica_id As Integer

    ''' <summary>
    ''' Each v_NC property reads through Cred_Deb_Linea. The first one touched loads the credit-note
    ''' line, and the others reuse that cached object.
    ''' </summary>
    Public ReadOnly Property v_NCcantidad As Decimal
        Get
            Return Cred_Deb_Linea.cantidad
        End Get
    End Property
    Public ReadOnly Property v_NCdescripcion As String
        Get
            Return Cred_Deb_Linea.descripcion
        End Get
    End Property
    Public ReadOnly Property v_NCprecio As Decimal
        Get
            Return Cred_Deb_Linea.precio
        End Get
    End Property
    Public ReadOnly Property v_NCbonificacion As Decimal
        Get
            Return Cred_Deb_Linea.bonificacion
        End Get
    End Property
    Public ReadOnly Property v_NCiva As Decimal
        Get
            Return Cred_Deb_Linea.iva
        End Get
    End Property
    Public ReadOnly Property v_NCsubtotal As Decimal
        Get
            ' The grid's subtotal is the line's own v_SubtotalReal, not something worked out from
            ' the quantity, price and discount above.
            Return Cred_Deb_Linea.v_SubtotalReal
        End Get
    End Property

End Class
