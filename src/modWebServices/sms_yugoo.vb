''' <summary>The SMS account of the route sheets: the "purchase on the way" notice to the clients of a dispatched sheet.</summary>
Public Class sms_yugoo

    ''' <summary>
    ''' One message to each client of the sheet's documents, to the client's text-message phone, naming its documents and
    ''' the sheet. Clients without that phone, or whose message the gateway refused, are named in the exception thrown at the end.
    ''' </summary>
    Public Sub EnviarSMSHojaRuta(hr As hoja_ruta)
        Dim ws As New ClsMensajes
        Dim fallidos As New List(Of String)
        For Each grupo In hr.v_ComprobantesHojaRuta.Where(Function(x) x.factura_id > 0).GroupBy(Function(x) x.Factura.entidad_id)
            Dim tel = grupo.First.Factura.Cliente.lst_Telefono.FirstOrDefault(Function(x) x.v_es_mensajes_default)
            Dim texto = $"{ClsMensajes.Remitente}: su compra ({String.Join(", ", grupo.Select(Function(x) x.Factura.vNroComprobante))}) esta en camino. Hoja de ruta {hr.nro} del {hr.fechahora:dd/MM/yyyy}."
            If tel Is Nothing OrElse ws.EnviarMensaje(tel.cod_area & tel.numero, texto, "HR " & hr.nro) <> "OK" Then fallidos.Add(grupo.First.Factura.Entidad.ApeyNom)
        Next
        If fallidos.Any Then Throw New Exception("No se pudo enviar el SMS a: " & String.Join(", ", fallidos))
    End Sub

End Class
