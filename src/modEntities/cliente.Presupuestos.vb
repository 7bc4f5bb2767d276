''' <summary>What a quote reads of its client: price list, payment types, required data, phones and branches.</summary>
Partial Public Class cliente

    ''' <summary>The client may pay on current account ("CTA CTE").</summary>
    Public Property opera_cta_cte As Boolean

    Public ReadOnly Property v_Baja As Boolean
        Get
            Return baja_cliente > #1/1/1900#
        End Get
    End Property

    ''' <summary>The client may use payment methods of the type (current account only when enabled for it).</summary>
    Public Function OperaCon(tipoFormaPago As String) As Boolean
        If String.Equals(If(tipoFormaPago, "").Trim, "CTA CTE", StringComparison.OrdinalIgnoreCase) Then Return id > 0 AndAlso opera_cta_cte
        Return True
    End Function

    ''' <summary>The client has the data a document needs (name and document number); msg tells what is missing.</summary>
    Public Shared Function TieneDatosObligatorios(c As cliente, ByRef msg As String) As Boolean
        Dim faltan As New List(Of String)
        If String.IsNullOrWhiteSpace(c.ApeyNom) Then faltan.Add("apellido y nombre")
        If String.IsNullOrWhiteSpace(c.nro_documento) Then faltan.Add("número de documento")
        msg = If(faltan.Count = 0, "", "Faltan datos del cliente: " & String.Join(", ", faltan))
        Return faltan.Count = 0
    End Function

    ''' <summary>The client's default phones (all of them when none is marked), as text.</summary>
    Public ReadOnly Property v_lstTelefonoPredeterminado As String
        Get
            Dim lst = lst_Telefono.Where(Function(t) t.mensajes_default).ToList
            If lst.Count = 0 Then lst = lst_Telefono
            Return String.Join(" / ", lst.Select(Function(t) (t.cod_area & " " & t.numero).Trim))
        End Get
    End Property

End Class
