Imports modEntities

''' <summary>The route-sheet variants: visited sheets (visit point against the client's point) and a sheet built from pending
''' home-delivery orders, with the delivery notes of this and other branches.</summary>
Partial Public Class ClsHojaRuta

    ''' <summary>The sheets of the range in any state; their stops load when a sheet is picked.</summary>
    Public Sub CargarHojasRutaAlrero(ByVal desde As DateTime, ByVal hasta As DateTime)
        CargarHojas(desde, hasta, Nothing, False)
    End Sub

    ''' <summary>The client branch of HojaRutaComprobante takes the visit point, and the zone given when the point lies in one.</summary>
    Public Sub ActualizarUbicacionConPuntoVisita(ByVal zona As zona)
        Dim cs = HojaRutaComprobante.Cliente_sucursal
        cs.punto = New punto(HojaRutaComprobante.vVisitedLatAdic, HojaRutaComprobante.vVisitedLngAdic)
        If zona.id > 0 Then cs.zona_id = zona.id
        cs.Update(getConn, gettrn)
    End Sub

    ''' <summary>The delivery notes on hojaDeRuta.</summary>
    Public Sub CargarRemitos()
        lstRemitos = hojaDeRuta.lstHojaRutaComprobante.Where(Function(x) x.remito_id > 0 AndAlso x.EstadoFila <> "D").Select(Function(x) x.Remito).ToList
    End Sub

    ''' <summary>The summary row of a product, with the branch's stock and committed quantity, created on first use.</summary>
    Private Function ResumenDe(ByVal productoId As Integer, ByVal descripcion As String) As resumen_producto
        Dim r = lstResumenProductos.Find(Function(x) x.id = productoId)
        If r Is Nothing Then
            r = New resumen_producto With {.id = productoId, .descripcion = descripcion}
            For Each pc In producto_cantidad.getProductoCantidad(getConn, productoId, ClsVariablesSesion.Instancia.Sucursal.id)
                r.cantidadEnStock += pc.v_CantidadEnStock
                r.cantidadComprometida += pc.v_CantidadComprometida
            Next
            lstResumenProductos.Add(r)
        End If
        Return r
    End Function

    Private Sub QuitarSiVacio(ByVal r As resumen_producto)
        If r.totalSeleccionado <= 0 AndAlso r.lstOrdenesEntregaIdsAfectadas.Count = 0 AndAlso r.lstRemitosIdsAfectados.Count = 0 Then lstResumenProductos.Remove(r)
    End Sub

    ''' <summary>OrdenDeEntrega goes on the sheet with the quantities selected on its lines.</summary>
    Public Sub AgregarOrdenDeEntrega()
        If Not lstOrdenesDeEntregaAsignadas.Contains(OrdenDeEntrega) Then lstOrdenesDeEntregaAsignadas.Add(OrdenDeEntrega)
        For Each l In OrdenDeEntrega.lstOrdenEntregaLinea.Where(Function(x) x.CantidadSeleccionada > 0)
            Dim r = ResumenDe(l.producto_id, l.Producto.descripcion)
            r.totalSeleccionado += l.CantidadSeleccionada
            r.lstOrdenesEntregaIdsAfectadas.Add(OrdenDeEntrega.id)
        Next
    End Sub

    ''' <summary>OrdenDeEntrega leaves the sheet.</summary>
    Public Sub RestarOrdenDeEntrega()
        lstOrdenesDeEntregaAsignadas.Remove(OrdenDeEntrega)
        For Each l In OrdenDeEntrega.lstOrdenEntregaLinea.Where(Function(x) x.CantidadSeleccionada > 0)
            Dim r = lstResumenProductos.Find(Function(x) x.id = l.producto_id)
            If r Is Nothing Then Continue For
            r.totalSeleccionado -= l.CantidadSeleccionada
            r.lstOrdenesEntregaIdsAfectadas.Remove(OrdenDeEntrega.id)
            QuitarSiVacio(r)
        Next
    End Sub

    ''' <summary>The notes of other branches just added go into the summary.</summary>
    Public Sub AgregarRemitosExternos()
        For Each rem_ In lstRemitosExternos
            For Each l In rem_.lst_RemitoLinea
                Dim r = ResumenDe(l.producto_id, l.Producto.descripcion)
                r.totalSeleccionado += l.cantidad
                r.lstRemitosIdsAfectados.Add(rem_.id)
            Next
        Next
    End Sub

    ''' <summary>Remito leaves the summary.</summary>
    Public Sub RestarRemito()
        For Each l In Remito.lst_RemitoLinea
            Dim r = lstResumenProductos.Find(Function(x) x.id = l.producto_id)
            If r Is Nothing Then Continue For
            r.totalSeleccionado -= l.cantidad
            r.lstRemitosIdsAfectados.Remove(Remito.id)
            QuitarSiVacio(r)
        Next
    End Sub

    ''' <summary>The client branches of the pending orders and of the notes on the sheet.</summary>
    Public Sub CargarListaClienteSucursal()
        Dim lst = lstOrdenesDeEntregaPendientesParaDomicilio.Select(Function(oe) oe.ClienteSucursal).Concat(lstRemitos.Select(Function(r) r.ClienteSucursal))
        lst_ClienteSucursal = lst.Where(Function(cs) cs.id > 0).GroupBy(Function(cs) cs.id).Select(Function(g) g.First).ToList
    End Sub

    ''' <summary>Saves hojaDeRuta in the open transaction: one delivery note per ticked order with the quantities selected (picked up from
    ''' the order's lines), a stop for every note on the sheet, and drops the stops of notes excluded.</summary>
    Public Sub GuardarHojaDeRuta()
        Dim s = ClsVariablesSesion.Instancia
        With hojaDeRuta
            If Not ModificarHojaDeRuta Then
                .sucursal_id = s.Sucursal.id
                .usuario_id = s.Usuario.id
                .fechahora = fecha
                .nro = CerosAIzq(s.Sucursal.nro, 4, "0", True) & "-" & CerosAIzq(.ReturnLastNro, 8, "0", True)
            End If
            .vehiculo_id = vehiculo.id
            .chofer_id = chofer.id
            .InsertUpdate(getConn, gettrn)
        End With
        Dim remitos = lstRemitos.Concat(lstOrdenesDeEntregaAsignadas.Select(Function(oe) CrearRemito(oe))).ToList
        For Each r In remitos.Where(Function(x) Not hojaDeRuta.lstHojaRutaComprobante.Exists(Function(h) h.remito_id = x.id AndAlso h.EstadoFila <> "D"))
            Dim hrc As New hoja_ruta_comprobante With {.hoja_ruta_id = hojaDeRuta.id, .remito_id = r.id, .cliente_sucursal_id = r.cliente_sucursal_id, .estado = "PENDIENTE"}
            hrc.Insert(getConn, gettrn)
            hojaDeRuta.lstHojaRutaComprobante.Add(hrc)
        Next
        For Each hrc In hojaDeRuta.lstHojaRutaComprobante.Where(Function(x) x.EstadoFila = "D").ToList
            hrc.Delete(getConn, gettrn)
            hojaDeRuta.lstHojaRutaComprobante.Remove(hrc)
        Next
    End Sub

    Private Function CrearRemito(ByVal oe As orden_entrega) As remito
        Dim s = ClsVariablesSesion.Instancia
        Dim r As New remito With {.fecha = fecha, .tipo = "ENTREGA A DOMICILIO", .sucursal_id = s.Sucursal.id, .entidad_destino_id = oe.entidad_id,
                                  .cliente_sucursal_id = oe.ClienteSucursal.id, .observaciones = oe.observacion}
        r.num_remito = CerosAIzq(s.Sucursal.nro, 4, "0", True) & "-" & CerosAIzq(r.ReturnLastNro, 8, "0", True)
        r.Insert(getConn, gettrn)
        For Each l In oe.lstOrdenEntregaLinea.Where(Function(x) x.CantidadSeleccionada > 0)
            Dim rl As New remito_linea With {.remito_id = r.id, .factura_linea_id = l.factura_linea_id, .producto_id = l.producto_id, .descripcion = l.descripcion, .cantidad = l.CantidadSeleccionada}
            rl.Insert(getConn, gettrn)
            Call New orden_entrega_retiro_linea With {.orden_entrega_linea_id = l.id, .remito_linea_id = rl.id, .cantidad = l.CantidadSeleccionada, .fechahora = FechaHora}.Insert(getConn, gettrn)
        Next
        Return r
    End Function

    ''' <summary>Voids a note of this branch in the open transaction: its pickups go back to the orders and its stop leaves the sheet.</summary>
    Public Sub EliminarRemitoYComprobante(ByVal r As remito)
        r.anulado = True
        r.Update(getConn, gettrn)
        EntidadBase.Ejecutar("DELETE FROM orden_entrega_retiro_linea WHERE remito_linea_id IN (SELECT id FROM remito_linea WHERE remito_id = @p0)", getConn, gettrn, r.id)
        For Each hrc In hojaDeRuta.lstHojaRutaComprobante.Where(Function(x) x.remito_id = r.id).ToList
            hrc.Delete(getConn, gettrn)
            hojaDeRuta.lstHojaRutaComprobante.Remove(hrc)
        Next
    End Sub

    ''' <summary>Takes Remito (of another branch) off the sheet: its stop is dropped when the sheet is saved.</summary>
    Public Sub EliminarRemitoExterno()
        For Each hrc In hojaDeRuta.lstHojaRutaComprobante.Where(Function(x) x.remito_id = Remito.id)
            hrc.EstadoFila = "D"
        Next
    End Sub

End Class
