Imports modEntities

''' <summary>Load sheet of a route sheet: what goes on the truck, product by product, with its bags.</summary>
Public Class rptHojaRutaCargaDalvoRo
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' The session whose connection and transaction the query runs on.
    ''' </summary>
    Private ReadOnly _sesion As ClsVariablesSesion

    Public Sub New(sesion As ClsVariablesSesion)
        _sesion = sesion
    End Sub

    Public Sub CargarDatos(hr As hoja_ruta)
        ' One row per product over all invoices of the sheet's stops, with quantities summed and
        ' stops counted. Bags are first grouped per invoice line in the subquery, so joining
        ' remito_linea cannot repeat lines and inflate the SUM, and NULLIF drops empty bag labels.
        DataSource = EntidadBase.LlenarTabla(
            "SELECT COALESCE(p.cod_bar, '') AS codigo, COALESCE(p.descripcion, fl.descripcion) AS producto, SUM(fl.cantidad) AS cantidad, " &
            "COUNT(DISTINCT hrc.id) AS comprobantes, GROUP_CONCAT(DISTINCT rl.bolsas ORDER BY rl.bolsas SEPARATOR ', ') AS bolsas " &
            "FROM hoja_ruta_comprobante hrc JOIN factura_linea fl ON fl.factura_id = hrc.factura_id LEFT JOIN producto p ON p.id = fl.producto_id " &
            "LEFT JOIN (SELECT factura_linea_id, GROUP_CONCAT(DISTINCT NULLIF(bolsa, '') ORDER BY bolsa SEPARATOR ', ') AS bolsas FROM remito_linea GROUP BY factura_linea_id) rl " &
            "ON rl.factura_linea_id = fl.id WHERE hrc.hoja_ruta_id = @p0 " &
            "GROUP BY COALESCE(p.cod_bar, ''), COALESCE(p.descripcion, fl.descripcion) ORDER BY producto", _sesion.getConn, _sesion.getTrn, hr.id)
    End Sub
End Class
