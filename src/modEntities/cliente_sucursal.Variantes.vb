''' <summary>The name of the branch's client, as the route planner labels its stops.</summary>
Partial Public Class cliente_sucursal
    Public ReadOnly Property vClienteApeyNom As String
        Get
            Return vClienteAyN
        End Get
    End Property
    Public ReadOnly Property vClienteProveedorApeyNom As String
        Get
            Return vClienteAyN
        End Get
    End Property
End Class
