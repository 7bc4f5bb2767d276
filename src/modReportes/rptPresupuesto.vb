Imports modEntities

''' <summary>The printed quote: a row for each line (code, description, quantity, unit price, discount, subtotal) under the quote's header data.</summary>
Public Class rptPresupuesto
    Inherits Telerik.Reporting.Report

    Private ReadOnly sesion As ClsVariablesSesion

    Public Sub New(sesion As ClsVariablesSesion)
        Me.sesion = sesion
    End Sub

    ''' <summary>
    ''' Reads the quote's lines. tipoReporte "IVA INCLUIDO" prints prices with VAT, any other type without it;
    ''' without importes the amounts are left out.
    ''' </summary>
    Public Sub CargarDatos(p As presupuesto, tipoReporte As String, moneda As String, Optional mostrarImportes As Boolean = True)
        Dim t As New DataTable("Presupuesto")
        For Each c In {"Presupuesto", "Fecha", "Cliente", "Vehiculo/Equipo", "Codigo", "Descripcion"}
            t.Columns.Add(c, GetType(String))
        Next
        t.Columns.Add("Cantidad", GetType(Decimal))
        If mostrarImportes Then
            For Each c In {"Precio", "Descuento", "Subtotal"}
                t.Columns.Add(c, GetType(Decimal))
            Next
        End If
        Dim conIva = String.Equals(tipoReporte, "IVA INCLUIDO", StringComparison.OrdinalIgnoreCase)
        Dim objeto = If(p.vehiculo_id > 0 OrElse p.Vehiculo.chapa <> "", p.vVehiculo, p.vEquipo)
        For Each l In p.lstPresupuestoLinea.Where(Function(x) x.EstadoFila <> "D").OrderBy(Function(x) x.vOrdenAdic)
            Dim fila = t.NewRow
            fila("Presupuesto") = p.nro_presupuesto
            fila("Fecha") = p.fechahora.ToShortDateString
            fila("Cliente") = p.vCliente
            fila("Vehiculo/Equipo") = objeto
            fila("Codigo") = l.v_Codigo
            fila("Descripcion") = l.descripcion
            fila("Cantidad") = l.cantidad
            If mostrarImportes Then
                Dim k = If(conIva OrElse l.precio = 0, 1D, l.vPrecioSinIva / l.precio)
                fila("Precio") = Math.Round(l.precio * k, 2)
                fila("Descuento") = Math.Round(l.descuento * k, 2)
                fila("Subtotal") = Math.Round(l.vTotalLinea * k, 2)
            End If
            t.Rows.Add(fila)
        Next
        DataSource = t
    End Sub

End Class
