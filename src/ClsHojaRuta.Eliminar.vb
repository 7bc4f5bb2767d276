Imports modEntities

Partial Public Class ClsHojaRuta
    Inherits modEntities.ClsMain

    ''' <summary>
    ''' Deletes hojaDeRuta and its stops in the open transaction, leaving a log of what it carried. The freed
    ''' invoices and delivery notes lose the visit order the planner gave them.
    ''' </summary>
    Public Sub EliminarHojaDeRuta()
        With hojaDeRuta
            Dim detalle = "ELIMINACION HR " & .nro & ". Fecha: " & .fechahora & ". Comprobantes: " & String.Join(" - ", .lstHojaRutaComprobante.Select(Function(x) x.v_Comprobante))
            For Each hrc In .lstHojaRutaComprobante
                hrc.Delete(getConn, gettrn)
                If hrc.factura_id > 0 Then hrc.Factura.vAdicOrdenVisita = 0 : hrc.Factura.Update(getConn, gettrn)
                If hrc.remito_id > 0 Then hrc.Remito.vAdicOrdenVisita = 0 : hrc.Remito.Update(getConn, gettrn)
            Next
            Call New log("ELIMINACION HR", "hoja_ruta", .id, detalle).Insert(getConn, gettrn)
            .Delete(getConn, gettrn)
        End With
    End Sub

End Class
