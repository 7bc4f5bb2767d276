''' <summary>
''' Electronic invoicing: a document of an electronic point of sale (pto_vta.fe_web_service) is authorized
''' by the tax authority's web service (parameter "FE URL"), which gives its CAE; the CAE and its due date
''' are kept in the document's adicionales (CAE, CAE_VENCIMIENTO).
''' </summary>
Public Class ClsFacturaElectronica

    ''' <summary>The authority's code of the document type: invoices A 1, B 6, C 11; debit notes 2, 7, 12; credit notes 3, 8, 13.</summary>
    Public Shared Function TipoComprobante(fac As factura) As Integer
        Dim baseLetra = Array.IndexOf({"A", "B", "C"}, fac.tipo.Trim.ToUpper) * 5 + 1
        If baseLetra < 1 Then Throw New Exception("La letra " & fac.tipo & " no se autoriza electrónicamente.")
        If fac.tipo_factura.ToUpper.Contains("CREDITO") Then Return baseLetra + 2
        If fac.tipo_factura.ToUpper.Contains("DEBITO") Then Return baseLetra + 1
        Return baseLetra
    End Function

    Private Shared Function Digitos(s As String) As String
        Return New String(If(s, "").Where(AddressOf Char.IsDigit).ToArray)
    End Function

    ''' <summary>
    ''' Asks the CAE of the document with its totals (prices include IVA: each line's IVA is subtotal * iva / (100 + iva);
    ''' lines without IVA are exempt) and keeps it in the document. Documents of other points of sale, or already
    ''' authorized, are left as they are. A rejection throws with the authority's reason.
    ''' </summary>
    Public Shared Function Autorizar(fac As factura) As String
        If Not fac.Pto_vta.v_FEWebService OrElse fac.getAdicional("CAE") <> "" Then Return fac.getAdicional("CAE")
        Dim s = ClsVariablesSesion.Instancia
        Dim lineas = fac.lst_FacturaLinea.Where(Function(x) x.EstadoFila <> "D").ToList
        Dim iva = Math.Round(lineas.Sum(Function(x) x.v_Subtotal * x.iva / (100D + x.iva)), 2)
        Dim exento = Math.Round(lineas.Where(Function(x) x.iva = 0).Sum(Function(x) x.v_Subtotal), 2)
        Dim total = Math.Round(lineas.Sum(Function(x) x.v_Subtotal), 2)
        Dim docNro = Digitos(fac.Entidad.cuit)
        Dim ws As New FacturaElectronica.ServidorFacturaElectronica(parametro.GetValor("FE URL", "http://127.0.0.1/fe/wsfe", "Dirección del servicio de factura electrónica.", ClsEnumerados.Acceso.Sistema, "WEBSERVICES"))
        Dim r = ws.SolicitarCAE(Digitos(s.Empresa.cuit), fac.Pto_vta.nro, TipoComprobante(fac), CInt(Val(fac.nro_factura.Split("-"c).Last)), fac.fecha,
                                If(docNro.Length = 11, 80, 99), If(docNro.Length = 11, docNro, "0"), total - iva - exento, iva, exento, total)
        If r.Resultado <> "A" Then Throw New Exception("El comprobante " & fac.vNroComprobante & " no fue autorizado: " & r.Observaciones)
        fac.setAdicional("CAE", r.CAE)
        fac.setAdicional("CAE_VENCIMIENTO", r.Vencimiento.ToString("yyyy-MM-dd"))
        fac.Update(s.getConn, s.getTrn)
        Return r.CAE
    End Function

End Class
