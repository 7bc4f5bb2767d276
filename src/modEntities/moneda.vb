Imports MySql.Data.MySqlClient

''' <summary>A currency.</summary>
Public Class moneda
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property simbolo As String = ""
    ''' <summary>
    ''' Defaults to 1 until a rate is set.
    ''' </summary>
    Public Property cotizacion As Decimal = 1

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds a currency that carries only its id; every other field keeps its default.
    ''' </summary>
    Public Sub New(id As Integer)
        Me.id = id
    End Sub

End Class
