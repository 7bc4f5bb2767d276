''' <summary>
''' The loyalty points ("Delicoins") of the SimpleCommerce web shop (parameter "SIMPLECOMMERCE URL"): a sale gives the
''' client points for its total ("DELICOINS POR PESO"), and a credit note takes them back.
''' </summary>
Public Class wsDelicoinsHelper

    Public Shared Function Puntos(importe As Decimal) As Decimal
        Return Math.Round(importe * CDec(Val(parametro.GetValor("DELICOINS POR PESO", "0.01", "Puntos Delicoins que da cada peso vendido por la tienda web.", ClsEnumerados.Acceso.Sistema, "WEBSERVICES"))), 2)
    End Function

    ''' <summary>Moves the points of the document at the shop (a credit note subtracts); "" when done, else the shop's error.</summary>
    Public Shared Function ActualizarDelicoins(fac As factura) As String
        Dim pts = Puntos(fac.v_TotalFactura) * If(fac.tipo_factura.ToUpper.Contains("CREDITO"), -1, 1)
        Try
            Dim res = New SimpleCommerce.ServidorSimpleCommerce(Direccion("SIMPLECOMMERCE URL", "simplecommerce/puntos")).MoverPuntos(CStr(fac.entidad_id), fac.vNroComprobante, pts)
            Return If(res.StartsWith("OK"), "", res)
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class
