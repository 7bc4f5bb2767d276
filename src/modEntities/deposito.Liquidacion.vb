Partial Public Class deposito
    ''' <summary>The type of the deposit's sector (VENTA, RESERVADO, ...).</summary>
    Public ReadOnly Property vSectorTipo As String
        Get
            Return Sector.tipo
        End Get
    End Property
End Class
