''' <summary>A state line of a work order (INGRESADA, EN CURSO, FINALIZADA, SUPERVISADA, ENTREGADA, EN ESPERA).</summary>
Public Class orden_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property orden_id As Integer
    Public Property estado As String = ""
    Public Property fechahora As DateTime = #1/1/1900#
    Public Property orden As Integer
    Public Property sucursal_id As Integer
    Public Property usuario_id As Integer
    Public Property observacion As String = ""

    Public ReadOnly Property Usuario As usuario
        Get
            Return PorId(Of usuario)(usuario_id)
        End Get
    End Property

End Class
