Imports modEntities

''' <summary>Settlement of a route sheet: per stop, the amount, what came back, what was collected and its state.</summary>
Public Class rptHojaRutaLiquidar
    Inherits Telerik.Reporting.Report

    Private ReadOnly _sesion As ClsVariablesSesion

    Public Sub New(sesion As ClsVariablesSesion)
        _sesion = sesion
    End Sub

    Public Sub CargarDatos(hr As hoja_ruta)
        Dim dt As New DataTable
        For Each c In {"orden", "comprobante", "cliente", "total", "devuelto", "cobrado", "estado"} : dt.Columns.Add(c) : Next
        ' The stops are read again from the database, in the order given by vOrdenAdic.
        For Each hrc In hoja_ruta_comprobante.FillListByHRIds(New List(Of Integer) From {hr.id}, _sesion.getConn).OrderBy(Function(x) x.vOrdenAdic)
            ' The amount collected is the sum of the receipt's lines when the stop has a receipt
            ' (recibo_id > 0), otherwise 0.
            Dim cobrado = If(hrc.recibo_id > 0, hrc.Recibo.lst_ReciboLinea.Sum(Function(l) l.importe), 0D)
            dt.Rows.Add(hrc.vOrdenAdic, hrc.v_Comprobante, hrc.v_ClienteAyN, hrc.v_TotalComprobante.ToString("N2"), hrc.vDevImporte.ToString("N2"), cobrado.ToString("N2"), hrc.estado)
        Next
        DataSource = dt
    End Sub
End Class
