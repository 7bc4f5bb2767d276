' Turns a list of receipts into display rows for choosing a form of payment, one row per non-null
' receipt, each starting unselected. ArmarFilas is the only code that fills the read-only display
' values through their backing fields: client name, distinct document numbers, rounded line total
' and distinct current payment-method names, leaving out lines and payments marked "D".
Imports System.Linq
Imports modEntities

Public Class ClsFilaFormaPagoRecibo

    Public Property Seleccionado As Boolean
    Public Property Recibo As recibo
    Public ReadOnly Property Datos As New Dictionary(Of String, Object)

    ''' <summary>
    ''' These have no setters, so they stay empty or zero unless the row comes from ArmarFilas.
    ''' </summary>
    Public ReadOnly Property vCliente As String = String.Empty
    Public ReadOnly Property vComprobantes As String = String.Empty
    Public ReadOnly Property vTotal As Decimal
    Public ReadOnly Property vFormaPagoActual As String = String.Empty

    Public Shared Function ArmarFilas(lstRecibos As List(Of recibo)) As List(Of ClsFilaFormaPagoRecibo)

        Dim lstFilas As New List(Of ClsFilaFormaPagoRecibo)
        ' A null list gives an empty result rather than an exception.
        If lstRecibos Is Nothing Then Return lstFilas

        For Each oRecibo As recibo In lstRecibos
            If oRecibo Is Nothing Then Continue For

            Dim oFila As New ClsFilaFormaPagoRecibo() With {
                .Seleccionado = False,
                .Recibo = oRecibo
            }

            If oRecibo.Cliente IsNot Nothing Then
                oFila._vCliente = CType(oRecibo.Cliente, entidad).AyN
            End If

            Dim lstLineas As New List(Of recibo_linea)
            If oRecibo.lst_ReciboLinea IsNot Nothing Then
                ' Lines marked "D" are excluded from both the document list and the total.
                lstLineas = oRecibo.lst_ReciboLinea.FindAll(
                    Function(l) As Boolean
                        Return l.EstadoFila <> "D"
                    End Function)
            End If

            Dim lstComp As New List(Of String)
            For Each l In lstLineas
                ' Trimming before the duplicate check makes " A1" and "A1" count once, in order of
                ' first appearance.
                If Not String.IsNullOrWhiteSpace(l.comprobante) AndAlso Not lstComp.Contains(l.comprobante.Trim()) Then
                    lstComp.Add(l.comprobante.Trim())
                End If
            Next
            oFila._vComprobantes = String.Join(", ", lstComp)

            ' Half rounds away from zero, so a sum of 10.005 shows as 10.01.
            oFila._vTotal = Math.Round(lstLineas.Sum(Function(l) l.importe), 2, MidpointRounding.AwayFromZero)

            Dim lstFormas As New List(Of String)
            If oRecibo.lst_Pago IsNot Nothing Then
                ' Only payments not marked "D" and with factura_id 0 count as the current form of
                ' payment.
                For Each oPago In oRecibo.lst_Pago.FindAll(Function(x) x.EstadoFila <> "D" AndAlso x.factura_id = 0)
                    If oPago.Forma_pago IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(oPago.Forma_pago.nombre) AndAlso
                            Not lstFormas.Contains(oPago.Forma_pago.nombre.Trim()) Then
                        lstFormas.Add(oPago.Forma_pago.nombre.Trim())
                    End If
                Next
            End If
            oFila._vFormaPagoActual = String.Join(" | ", lstFormas)

            lstFilas.Add(oFila)
        Next

        Return lstFilas

    End Function


End Class
