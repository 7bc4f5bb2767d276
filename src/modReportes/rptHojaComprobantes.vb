Imports modEntities

''' <summary>The documents of a route sheet, stop by stop: client, address, zone and amount.</summary>
Public Class rptHojaComprobantes
    Inherits Telerik.Reporting.Report

    Private ReadOnly _sesion As ClsVariablesSesion

    Public Sub New(sesion As ClsVariablesSesion)
        _sesion = sesion
    End Sub

    Public Sub CargarDatos(hr As hoja_ruta)
        DataSource = Filas(hr)
    End Sub

    ''' <summary>The stops as stored now (read again from the database).</summary>
    Friend Shared Function Filas(hr As hoja_ruta) As DataTable
        Dim dt As New DataTable
        For Each c In {"orden", "comprobante", "cliente", "direccion", "zona", "total", "estado"} : dt.Columns.Add(c) : Next
        For Each hrc In hoja_ruta_comprobante.FillListByHRIds(New List(Of Integer) From {hr.id}, ClsVariablesSesion.Instancia.getConn).OrderBy(Function(x) x.vOrdenAdic)
            dt.Rows.Add(hrc.vOrdenAdic, hrc.v_Comprobante, hrc.v_ClienteAyN, hrc.vDireccCliente, hrc.v_Zona, hrc.v_TotalComprobante.ToString("N2"), hrc.estado)
        Next
        Return dt
    End Function
End Class
