Partial Public Class proveedor
    ''' <summary>The name of the supplier's entity.</summary>
    Public ReadOnly Property vNombre As String
        Get
            Return Uno(Of entidad)(entidad_id).ApeyNom
        End Get
    End Property
End Class
