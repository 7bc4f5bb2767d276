Imports modEntities

''' <summary>The documents of a route sheet for picking: each stop with its delivery note and its bags.</summary>
Public Class rptComprobanteHojaDeRuta
    Inherits Telerik.Reporting.Report

    Public Sub CargarDatos(hr As hoja_ruta)
        Dim dt = rptHojaComprobantes.Filas(hr)
        dt.Columns.Add("remito") : dt.Columns.Add("bultos")
        Dim lst = hoja_ruta_comprobante.FillListByHRIds(New List(Of Integer) From {hr.id}, ClsVariablesSesion.Instancia.getConn).OrderBy(Function(x) x.vOrdenAdic).ToList
        For i = 0 To lst.Count - 1
            dt.Rows(i)("remito") = lst(i).vNroRemito
            dt.Rows(i)("bultos") = lst(i).vCantBultos
        Next
        DataSource = dt
    End Sub
End Class
