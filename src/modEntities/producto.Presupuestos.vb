''' <summary>The sale price of a product on a client's price list, and its flags.</summary>
Partial Public Class producto

    ''' <summary>Flags of the product, e.g. "PRECIO MODIFICABLE".</summary>
    Public Property marca As String = ""

    ''' <summary>The flags (column marca) under the name the forms read.</summary>
    Public Property MarKa As String
        Get
            Return marca
        End Get
        Set(value As String)
            marca = value
        End Set
    End Property

    ''' <summary>The price list the sale price is read for (set before reading vPrecioVta; 0: the product's own price).</summary>
    Public Property listaPrecioId As Integer

    Public ReadOnly Property vPrecioVta As Decimal
        Get
            Return precio
        End Get
    End Property

End Class
