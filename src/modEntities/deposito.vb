Imports MySql.Data.MySqlClient

''' <summary>A stock deposit of a branch.</summary>
Public Class deposito
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property sucursal_id As Integer
    Public Property sector_id As Integer

    Private _Sector As sector
    Public Property Sector As sector
        Get
            ' The sector is read lazily with Recargar and Uno, like the other relations;
            ' deposito.vSectorTipo reads its tipo from here.
            If Recargar(_Sector, sector_id) Then _Sector = Uno(Of sector)(sector_id)
            Return _Sector
        End Get
        Set(value As sector)
            _Sector = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' The name is what lists and bound controls show by default.
        Return nombre
    End Function

End Class
