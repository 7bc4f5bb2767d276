''' <summary>A digital wallet account payments are collected into.</summary>
Public Class cuenta_digital
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property cuenta_id As Integer
    Public ReadOnly Property v_Descripcion As String
        Get
            Return nombre
        End Get
    End Property
End Class
