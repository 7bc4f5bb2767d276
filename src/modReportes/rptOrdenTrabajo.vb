Imports modEntities

''' <summary>The work order report (vehicle layout): a row per line of the order, or with soloVueltaAuto the rows of the vehicle check-in.</summary>
Public Class rptOrdenTrabajoNORTARIO
    Inherits Telerik.Reporting.Report

    Public Sub New(sesion As ClsVariablesSesion)
    End Sub

    ''' <summary>
    ''' With soloVueltaAuto the rows are the vehicle check-in's data instead of the order lines.
    ''' </summary>
    Public Sub CargarDatos(ord As orden, Optional soloVueltaAuto As Boolean = False)
        If soloVueltaAuto Then
            ' The check-in rows carry the check-in's own date and time, not the order's.
            DataSource = rptOrdenTrabajoFilas.Estado(ord, ord.vVehiculoEstado.fechahora, ord.vVehiculoEstado.adicionales)
        Else
            DataSource = rptOrdenTrabajoFilas.Lineas(ord)
        End If
    End Sub

End Class

''' <summary>The work order report (equipment layout): a row per line of the order, or with soloEstadoEquipo the rows of the equipment state.</summary>
Public Class rptOrdenTrabajoLanmeNia
    Inherits Telerik.Reporting.Report

    Public Sub New(sesion As ClsVariablesSesion)
    End Sub

    ''' <summary>
    ''' With soloEstadoEquipo the rows are the equipment state's data, dated with that state's
    ''' fechahora.
    ''' </summary>
    Public Sub CargarDatos(ord As orden, Optional soloEstadoEquipo As Boolean = False)
        If soloEstadoEquipo Then
            DataSource = rptOrdenTrabajoFilas.Estado(ord, ord.vEquipoEstado.fechahora, ord.vEquipoEstado.adicionales)
        Else
            DataSource = rptOrdenTrabajoFilas.Lineas(ord)
        End If
    End Sub

End Class

''' <summary>The rows both order layouts print.</summary>
Friend Class rptOrdenTrabajoFilas

    Friend Shared Function Lineas(ord As orden) As DataTable
        Dim t As New DataTable
        For Each c In {"nro_orden", "fecha", "compromiso", "cliente", "objeto", "cantidad", "codigo", "descripcion", "precio", "descuento", "total", "observaciones"}
            t.Columns.Add(c)
        Next
        ' The object column shows the vehicle when the order has one (vehiculo_id > 0), otherwise
        ' the equipment.
        Dim objeto = If(ord.vehiculo_id > 0, ord.vVehiculo, ord.vEquipo)
        ' Lines whose anulado date is at or before FechaVacia count as not voided; later ones are
        ' left out.
        For Each l In ord.getSourceLineasOrden().Where(Function(x) x.anulado <= dbCOLUMNS.FechaVacia)
            t.Rows.Add(ord.nro_orden, ord.fecha_hora.ToString("g"), ord.fecha_compromiso.ToString("g"), ord.v_ClienteAyN, objeto, l.cantidad, l.codigo, l.vDescripcionCompleta,
                       l.precio.ToString("0.00"), l.descuento.ToString("0.00"), l.vTotalLinea.ToString("0.00"), ord.observaciones)
        Next
        ' When no line remains, a single row with empty line fields and the order's total keeps
        ' the header data printed.
        If t.Rows.Count = 0 Then t.Rows.Add(ord.nro_orden, ord.fecha_hora.ToString("g"), ord.fecha_compromiso.ToString("g"), ord.v_ClienteAyN, objeto, "", "", "", "", "", ord.v_precioTotal.ToString("0.00"), ord.observaciones)
        Return t
    End Function

    Friend Shared Function Estado(ord As orden, fecha As Date, adicionales As String) As DataTable
        Dim t As New DataTable
        For Each c In {"nro_orden", "fecha", "dato", "valor"}
            t.Columns.Add(c)
        Next
        ' One row per key and value that adicional.Leer returns from the stored text, each with
        ' the order number and the given date.
        For Each kv In adicional.Leer(adicionales)
            t.Rows.Add(ord.nro_orden, fecha.ToString("g"), kv.Key, kv.Value)
        Next
        Return t
    End Function

End Class
