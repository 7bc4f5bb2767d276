Imports modEntities

''' <summary>Quick sale by product and quantity: the number of the document being made.</summary>
Public Class ClsVentaAgilProdCant
    Public Property Factura As factura

    ''' <summary>The next number of the document's letter at the point of sale ("0001-00000012").</summary>
    Public Function GetPrefijoNroFactura(tipo As String, pto As pto_vta) As String
        Return pto.vNro & "-" & modFunciones.FuncUtiles.CerosAIzq(Factura.ReturnLastNro(Factura.sucursal_id, tipo, Factura.conciliado, pto.id), 8, "0", True)
    End Function
End Class
