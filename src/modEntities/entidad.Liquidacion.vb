Partial Public Class entidad
    Public ReadOnly Property AyN As String
        Get
            ' An alias of ApeyNom; because ApeyNom is Overridable, a subclass's override shows
            ' here too.
            Return ApeyNom
        End Get
    End Property
End Class
