Imports modEntities

''' <summary>Building a route sheet from the invoices not yet on one, and the sheets of a production order.</summary>
Partial Public Class ClsLogistica
    Inherits ClsMain

    Private _zonaFiltro As zona

    ''' <summary>The sheet's documents in stop order, and the unassigned invoices of the zone (id 0: all) ordered by delivery date or by number.</summary>
    Public Sub CargarBindings(bgsAsignado As BindingSource, bgsNoAsignado As BindingSource, zona As zona, porFechaEntrega As Boolean)
        _zonaFiltro = zona
        If bgsAsignado.Count > 0 Then bgsAsignado.Position = 0
        If bgsNoAsignado.Count > 0 Then bgsNoAsignado.Position = 0
        bgsAsignado.DataSource = New SortList(Of hoja_ruta_comprobante)(HojaDeRuta.v_ComprobantesHojaRuta)
        bgsNoAsignado.DataSource = New SortList(Of factura)(Ordenar(FacturasDeLaZona(), porFechaEntrega))
    End Sub

    Private Function FacturasDeLaZona() As List(Of factura)
        If _zonaFiltro Is Nothing OrElse _zonaFiltro.id = 0 Then Return lstFacturaNoAsignadas.ToList
        Return lstFacturaNoAsignadas.Where(Function(f) f.ClienteSucursal.zona_id = _zonaFiltro.id).ToList
    End Function

    Private Shared Function Ordenar(lst As List(Of factura), porFechaEntrega As Boolean) As List(Of factura)
        If porFechaEntrega Then Return lst.OrderBy(Function(f) f.vFechaEntrega).ThenBy(Function(f) f.nro_factura).ToList
        Return lst.OrderBy(Function(f) f.nro_factura).ToList
    End Function

    ''' <summary>Only the unassigned invoices of the zone whose delivery hour (or invoice hour) is in the range.</summary>
    Public Sub filtrarPorTurnos(horaDesde As Integer, horaHasta As Integer, bgs As BindingSource, porFechaEntrega As Boolean)
        Dim lst = FacturasDeLaZona().Where(Function(f)
                                               Dim h = If(porFechaEntrega, f.vFechaEntrega, f.fecha).Hour
                                               Return h >= horaDesde AndAlso h <= horaHasta
                                           End Function).ToList
        If bgs.Count > 0 Then bgs.Position = 0
        bgs.DataSource = New SortList(Of factura)(Ordenar(lst, porFechaEntrega))
    End Sub

    ''' <summary>An invoice or delivery note becomes the sheet's last stop (a removed stop of it comes back).</summary>
    Public Sub AgregarComprobanteEnHojaRuta(item As Object)
        Dim lst = HojaDeRuta.lstHojaRutaComprobante
        Dim nro = lst.Where(Function(x) x.EstadoFila <> "D").Select(Function(x) x.vOrdenAdic).DefaultIfEmpty(0).Max + 1
        Dim hrc As hoja_ruta_comprobante
        If TypeOf item Is factura Then
            Dim f = CType(item, factura)
            hrc = lst.Find(Function(x) x.factura_id = f.id)
            If hrc Is Nothing Then
                hrc = New hoja_ruta_comprobante With {.factura_id = f.id, .Factura = f, .cliente_sucursal_id = f.cliente_sucursal_id}
                ' An invoice already picked travels with its delivery note, whose bags are loaded on the truck.
                Dim rl = f.lst_FacturaLinea.SelectMany(Function(l) l.lst_Remito_Linea).FirstOrDefault
                If rl IsNot Nothing Then hrc.remito_id = rl.remito_id
                lst.Add(hrc)
            End If
            lstFacturaNoAsignadas.Remove(f)
        Else
            Dim r = CType(item, remito)
            hrc = lst.Find(Function(x) x.remito_id = r.id AndAlso x.factura_id = 0)
            If hrc Is Nothing Then
                hrc = New hoja_ruta_comprobante With {.remito_id = r.id, .Remito = r, .cliente_sucursal_id = r.cliente_sucursal_id}
                lst.Add(hrc)
            End If
            lstRemitos.Remove(r)
        End If
        hrc.hoja_ruta_id = HojaDeRuta.id
        hrc.EstadoFila = If(hrc.id = 0, "N", "U")
        hrc.setAdicional("nro_orden", nro)
    End Sub

    ''' <summary>The stop leaves the sheet (a saved one is marked "D") and its document goes back to the unassigned ones.</summary>
    Public Sub QuitarComprobanteDeHojaDeRuta(hrc As hoja_ruta_comprobante)
        If hrc.id > 0 Then
            hrc.EstadoFila = "D"
        Else
            HojaDeRuta.lstHojaRutaComprobante.Remove(hrc)
        End If
        If hrc.factura_id > 0 Then
            If Not lstFacturaNoAsignadas.Exists(Function(f) f.id = hrc.factura_id) Then lstFacturaNoAsignadas.Add(hrc.Factura)
        ElseIf hrc.remito_id > 0 Then
            If Not lstRemitos.Exists(Function(r) r.id = hrc.remito_id) Then lstRemitos.Add(hrc.Remito)
        End If
    End Sub

    ''' <summary>The stops that followed the removed one move up one place.</summary>
    Public Sub ReordenarGrilla(nroOrden As Integer)
        For Each x In HojaDeRuta.lstHojaRutaComprobante.Where(Function(h) h.EstadoFila <> "D" AndAlso h.vOrdenAdic > nroOrden)
            x.setAdicional("nro_orden", x.vOrdenAdic - 1)
        Next
    End Sub

    ''' <summary>What was already collected of a stop's document: the receipt lines of its invoice (or its receipt).</summary>
    Public Shared Function YaCobradoDelComprobante(hrc As hoja_ruta_comprobante) As Decimal
        If hrc Is Nothing Then Return 0
        If hrc.factura_id > 0 Then Return hrc.Hoja_ruta.vReciboLineasDeFactura(hrc.factura_id).Sum(Function(l) l.importe)
        If hrc.recibo_id > 0 Then Return hrc.Recibo.lst_ReciboLinea.Sum(Function(l) l.importe)
        Return 0
    End Function

    ''' <summary>The route sheets of the day, with their documents.</summary>
    Public Sub CargarHojasRuta(fecha As Date)
        Dim cls As New ClsHojaRuta
        cls.CargarHojas(fecha, fecha, Nothing)
        lstHojaRuta = cls.lstHojaRuta
    End Sub

    ''' <summary>The client branches to visit on the day's weekday (by their visit schedule) that no sheet of the day carries.</summary>
    Public Function ClientesSinHojaRuta(fecha As Date) As IList
        Dim dia = {"", "lunes", "martes", "miercoles", "jueves", "viernes", "sabado"}(If(fecha.DayOfWeek = DayOfWeek.Sunday, 0, CInt(fecha.DayOfWeek)))
        Dim enHoja = hoja_ruta.FillListByFecha(fecha, getConn).SelectMany(Function(h) h.lstHojaRutaComprobante).Select(Function(c) c.cliente_sucursal_id).ToList
        Dim visitaHoy = Function(f As npJsonFrecuenciaVisita.FrecuenciaVisitas) dia <> "" AndAlso CBool(f.GetType.GetProperty(dia).GetValue(f))
        lstClienteSucursal = EntidadBase.FillList(Of cliente_sucursal)("SELECT * FROM cliente_sucursal ORDER BY orden_reparto", getConn, gettrn) _
            .Where(Function(cs) Not enHoja.Contains(cs.id) AndAlso cs.vListaFrecuenciaVisita.lstFrecuenciaVisitas.Exists(Function(f) visitaHoy(f))).ToList
        Return lstClienteSucursal.Select(Function(cs) New With {
            .vCliente = cs.Cliente.Entidad.ApeyNom, .vDireccion = cs.direccion, .vZonas = cs.Zona.nombre, .horario = cs.horario,
            .vModalidad = String.Join(", ", cs.vListaFrecuenciaVisita.lstFrecuenciaVisitas.Where(Function(f) visitaHoy(f)).Select(Function(f) f.tipo).Distinct),
            .vServicios = cs.observaciones}).ToList
    End Function

    ''' <summary>For each visit of the sheets, a delivery note of what the branch's orders still owe; the orders are
    ''' discounted by it and the visit carries the note. One transaction for all.</summary>
    Public Sub GenerarHojasRuta(lst As List(Of hoja_ruta))
        IniciarTrn()
        Try
            Dim s = ClsVariablesSesion.Instancia
            For Each hr In lst
                For Each hrc In hr.lstHojaRutaComprobante.Where(Function(x) x.remito_id = 0 AndAlso x.cliente_sucursal_id > 0)
                    Dim cs = hrc.Cliente_sucursal
                    Dim pendientes = EntidadBase.FillList(Of pedido_linea)("SELECT pl.* FROM pedido_linea pl JOIN pedido p ON p.id = pl.pedido_id WHERE p.cliente_sucursal_id = @p0 AND pl.cantidad > pl.entregado",
                                                                           getConn, gettrn, cs.id)
                    Dim rem_ As New remito With {.fecha = hr.fechahora, .tipo = "ENTREGA A DOMICILIO", .sucursal_id = s.Sucursal.id, .cliente_sucursal_id = cs.id,
                                                 .entidad_destino_id = cs.Cliente.entidad_id, .observaciones = "Hoja de ruta " & hr.nro}
                    rem_.num_remito = modFunciones.FuncUtiles.CerosAIzq(s.Sucursal.nro, 4, "0", True) & "-" & modFunciones.FuncUtiles.CerosAIzq(rem_.ReturnLastNro, 8, "0", True)
                    rem_.Insert(getConn, gettrn)
                    For Each pl In pendientes
                        Dim rl As New remito_linea With {.remito_id = rem_.id, .producto_id = pl.producto_id, .cantidad = pl.cantidad - pl.entregado}
                        rl.descripcion = rl.Producto.descripcion
                        rl.Insert(getConn, gettrn)
                        pl.entregado = pl.cantidad
                        pl.Update(getConn, gettrn)
                    Next
                    hrc.remito_id = rem_.id
                    hrc.Remito = rem_
                    hrc.Update(getConn, gettrn)
                Next
            Next
            gettrn.Commit()
        Catch ex As Exception
            gettrn.Rollback()
            MessageBox.Show("No se pudieron generar los remitos. " & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
