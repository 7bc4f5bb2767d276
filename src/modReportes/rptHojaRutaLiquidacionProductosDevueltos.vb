Imports modEntities

''' <summary>What came back on a route sheet: the products of its credit notes.</summary>
Public Class rptHojaRutaLiquidacionProductosDevueltos
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' The session whose connection and transaction the query runs on.
    ''' </summary>
    Private ReadOnly _sesion As ClsVariablesSesion

    Public Sub New(sesion As ClsVariablesSesion)
        _sesion = sesion
    End Sub

    Public Sub CargarDatos(hr As hoja_ruta)
        ' The inner join on nota_credito_id keeps only stops with a credit note; that note's own
        ' lines give the products, summed per code and description, with each note number listed
        ' once.
        DataSource = EntidadBase.LlenarTabla(
            "SELECT COALESCE(p.cod_bar, '') AS codigo, COALESCE(p.descripcion, fl.descripcion) AS producto, SUM(fl.cantidad) AS cantidad, " &
            "GROUP_CONCAT(DISTINCT nc.nro_factura SEPARATOR ', ') AS notas_credito " &
            "FROM hoja_ruta_comprobante hrc JOIN factura nc ON nc.id = hrc.nota_credito_id JOIN factura_linea fl ON fl.factura_id = nc.id " &
            "LEFT JOIN producto p ON p.id = fl.producto_id WHERE hrc.hoja_ruta_id = @p0 " &
            "GROUP BY COALESCE(p.cod_bar, ''), COALESCE(p.descripcion, fl.descripcion) ORDER BY producto", _sesion.getConn, _sesion.getTrn, hr.id)
    End Sub
End Class
