Namespace Alrero

    ''' <summary>The ALRERO web service (parameter "ALRERO URL"), which receives the route sheets: vehicle, driver and stops.</summary>
    Public Class ClsAlrero

        ''' <summary>The sheet as ALRERO takes it: one stop (parada) per document, in delivery order, with the client's place.</summary>
        Public Shared Function ArmarXml(hr As hoja_ruta) As String
            Return New XElement("hoja_ruta", New XAttribute("nro", hr.nro), New XAttribute("fecha", hr.fechahora.ToString("yyyy-MM-ddTHH:mm")),
                New XAttribute("empresa_cuit", ClsVariablesSesion.Instancia.Empresa.cuit), New XAttribute("vehiculo", hr.Vehiculo.chapa),
                New XAttribute("chofer", hr.vChoferNombre), hr.v_ComprobantesHojaRuta.Select(AddressOf Parada)).ToString
        End Function

        Private Shared Function Parada(c As hoja_ruta_comprobante) As XElement
            Dim ic = Globalization.CultureInfo.InvariantCulture
            Dim cs = If(c.cliente_sucursal_id = 0 AndAlso c.factura_id > 0, c.Factura.ClienteSucursal, c.Cliente_sucursal)
            Return New XElement("parada", New XAttribute("orden", c.vOrdenAdic), New XAttribute("cliente", c.v_ClienteAyN), New XAttribute("direccion", c.vDireccCliente),
                New XAttribute("latitud", cs.latitud.ToString(ic)), New XAttribute("longitud", cs.longitud.ToString(ic)),
                New XElement("comprobante", New XAttribute("nro", c.v_Comprobante), New XAttribute("importe", c.v_TotalComprobante.ToString("0.00", ic))))
        End Function

        ''' <summary>Uploads the sheet and tells the receipt ALRERO gave it; a refusal throws with ALRERO's reason.</summary>
        Public Shared Sub SubirHojaRutaAlrero(hr As hoja_ruta)
            Dim res = New AlreroWS.ServidorAlrero(Direccion("ALRERO URL", "alrero/hojaruta")).SubirHojaRuta(ArmarXml(hr))
            If Not res.StartsWith("OK") Then Throw New Exception("ALRERO no aceptó la hoja de ruta " & hr.nro & ": " & res)
            MessageBox.Show("La hoja de ruta " & hr.nro & " se subió al ALRERO. Comprobante: " & res.Substring(2).Trim, "ALRERO", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

    End Class

End Namespace
