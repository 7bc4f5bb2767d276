Imports modEntities

''' <summary>An invoice with its delivery note: the invoice's lines and how much of each the note carries.</summary>
Public Class rptFacturaRemito
    Inherits Telerik.Reporting.Report

    ''' <summary>incluirTodo: every line of the invoice; otherwise only those on the note.</summary>
    Public Sub CargarDatos(factura As factura, remito As remito, conPrecios As Boolean, incluirTodo As Boolean, otro As Object)
        Dim dt As New DataTable
        For Each c In {"factura", "remito", "cliente", "producto", "cantidad", "entregado", "precio", "subtotal"} : dt.Columns.Add(c) : Next
        Dim lineasRemito = If(remito Is Nothing, New List(Of remito_linea), remito_linea.FillListByRemitoIds(New List(Of Integer) From {remito.id}, ClsVariablesSesion.Instancia.getConn))
        For Each fl In factura_linea.FillListByFacturaIDS(New List(Of Integer) From {factura.id}, ClsVariablesSesion.Instancia.getConn)
            Dim enRemito = lineasRemito.Where(Function(r) r.factura_linea_id = fl.id).Sum(Function(r) r.cantidad)
            If remito IsNot Nothing AndAlso Not incluirTodo AndAlso enRemito = 0 Then Continue For
            dt.Rows.Add(factura.vNroComprobante, If(remito Is Nothing, "", remito.num_remito), factura.Entidad.ApeyNom, fl.descripcion, fl.cantidad.ToString("N2"), enRemito.ToString("N2"),
                        If(conPrecios, fl.precio.ToString("N2"), ""), If(conPrecios, fl.v_Subtotal.ToString("N2"), ""))
        Next
        DataSource = dt
    End Sub
End Class
