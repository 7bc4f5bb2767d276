Imports MySql.Data.MySqlClient

''' <summary>The price list entry of a work.</summary>
Public Class trabajo_precio
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nro_trabajo As String = ""
    Public Property descripcion As String = ""
    Public Property costo As Decimal
    Public Property precio_vta As Decimal
    ''' <summary>Flags of the job, e.g. "DESCRIPCION MODIFICABLE", "PRECIO MODIFICABLE".</summary>
    Public Property marca As String = ""
    Public Property caracteristica_id As Integer

    ''' <summary>The characteristic that marks the job on the orders list (an empty one when it has none).</summary>
    Public ReadOnly Property vCaracteristica As caracteristica
        Get
            Return Uno(Of caracteristica)(caracteristica_id)
        End Get
    End Property

End Class
