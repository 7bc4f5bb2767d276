Imports System.Web.Script.Serialization

''' <summary>The weekly visit schedule kept as JSON in zona.json and cliente_sucursal.json.</summary>
Namespace npJsonFrecuenciaVisita

    ''' <summary>One kind of visit ("Preventista", "Repartidor"): the weekdays and the user who makes it.</summary>
    Public Class FrecuenciaVisitas
        Public Property tipo As String = ""
        Public Property lunes As Boolean
        Public Property martes As Boolean
        Public Property miercoles As Boolean
        Public Property jueves As Boolean
        Public Property viernes As Boolean
        Public Property sabado As Boolean
        Public Property usuario_id As Integer
    End Class

    ''' <summary>The schedule read once from a JSON text (blank gives an empty list).</summary>
    Public Class ListaFrecuenciaVisitas
        Public Property lstFrecuenciaVisitas As New List(Of FrecuenciaVisitas)

        Public Sub New(json As String)
            If Not String.IsNullOrWhiteSpace(json) Then
                lstFrecuenciaVisitas = New JavaScriptSerializer().Deserialize(Of List(Of FrecuenciaVisitas))(json)
            End If
        End Sub

        Public Function getJson() As String
            Return New JavaScriptSerializer().Serialize(lstFrecuenciaVisitas)
        End Function
    End Class

End Namespace
