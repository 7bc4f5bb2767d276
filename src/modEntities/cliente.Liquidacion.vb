Partial Public Class cliente
    ''' <summary>
    ''' Returns ApeyNom unchanged; both names give the same text.
    ''' </summary>
    Public ReadOnly Property AyN As String
        Get
            Return ApeyNom
        End Get
    End Property
End Class
