' Loads the whole graph of rows that a batch of hoja_ruta records needs, then links the objects in
' memory so later code can walk the relations without further queries. Each level is fetched with
' one FillListBy call over the distinct ids gathered from the level above, always through the
' session connection from ClsVariablesSesion.Instancia.getConn. The number of queries therefore
' depends on the number of entity kinds, not on the number of routes. The results are indexed into
' dictionaries keyed by id or by foreign key, and ObtenerLista and ObtenerUno read those
' dictionaries to fill navigation properties. Query order matters because each id list is built
' from the previous result, and the wiring loops run only after the dictionaries they read exist.
Imports modEntities

Partial Public Class ClsHojaRuta
    Inherits ClsMain

    ''' <summary>
    ''' Changes the passed hoja_ruta objects and every loaded entity in place and returns nothing,
    ''' so callers read the results through the properties set here.
    ''' </summary>
    Public Shared Sub PrecargarRelaciones(ByVal lstHojaRuta As List(Of hoja_ruta))

        ' Nothing and an empty list both skip all work: no query is sent and the routes keep
        ' whatever properties they already had.
        If lstHojaRuta IsNot Nothing AndAlso lstHojaRuta.Count <> 0 Then

            Dim lstHojaRutaComprobante As New List(Of modEntities.hoja_ruta_comprobante)

            ' Root query: all comprobantes of the given routes. Distinct keeps the id list short
            ' when the same route appears twice, and every later id list derives from this result.
            lstHojaRutaComprobante = modEntities.hoja_ruta_comprobante.FillListByHRIds(lstHojaRuta.Select(Function(hr) hr.id).Distinct.ToList(), ClsVariablesSesion.Instancia.getConn)

            Dim lstClienteSucursal As New List(Of cliente_sucursal)
            Dim lstCliente As New List(Of cliente)
            ' Two chained queries: branch ids from the comprobantes give the branches, and their
            ' cliente_id values give the clients, so the second call needs the first one's result.
            lstClienteSucursal = cliente_sucursal.FillListByClienteSucursalIds(lstHojaRutaComprobante.Select(Function(hrc) hrc.cliente_sucursal_id).Distinct.ToList(), ClsVariablesSesion.Instancia.getConn)
            lstCliente = cliente.FillListByClienteIds(lstClienteSucursal.Select(Function(cs) cs.cliente_id).Distinct.ToList(), ClsVariablesSesion.Instancia.getConn)

            Dim lstFactura As New List(Of factura)

            ' Credit notes are fetched as factura rows in the same query, so dicFactura can later
            ' resolve nota_credito_id too. Only credit-note ids above zero are added. Example:
            ' comprobantes (factura 10, nota 0) and (factura 11, nota 50) give ids 10, 11, 50.
            Dim lstFacturaIds As List(Of Integer) = lstHojaRutaComprobante.Select(Function(hrc) hrc.factura_id).Concat(lstHojaRutaComprobante.Where(Function(hrc) hrc.nota_credito_id > 0).Select(Function(hrc) hrc.nota_credito_id)).Distinct.ToList()

            lstFactura = factura.FillListByIds(lstFacturaIds, ClsVariablesSesion.Instancia.getConn)

            Dim lstFacturaLinea As New List(Of factura_linea)
            ' Lines and taxes use the ids of the facturas actually returned rather than
            ' lstFacturaIds, so an id with no row adds nothing here.
            lstFacturaLinea = modEntities.factura_linea.FillListByFacturaIDS(lstFactura.Select(Function(f) f.id).Distinct.ToList(), ClsVariablesSesion.Instancia.getConn)
            Dim lstFacturaImpuesto As New List(Of factura_impuesto)
            lstFacturaImpuesto = factura_impuesto.FillListByFacturaIDS(lstFactura.Select(Function(f) f.id).Distinct.ToList(), ClsVariablesSesion.Instancia.getConn)

            Dim lstFacturaLineaPrecio As New List(Of factura_linea_precio)
            ' Prices are keyed by line id, so this call must follow the line query.
            lstFacturaLineaPrecio = factura_linea_precio.FillListByFacturaLineaIDS(lstFacturaLinea.Select(Function(fl) fl.id).Distinct.ToList(), ClsVariablesSesion.Instancia.getConn)

            Dim lstReciboLinea As New List(Of modEntities.recibo_linea)
            Dim lstRecibo As New List(Of modEntities.recibo)
            ' Receipt lines are searched by every factura and credit-note id. Their receipts form
            ' lstRecibo, a receipt set kept apart from the receipts reached through
            ' comprobante.recibo_id further down.
            lstReciboLinea = modEntities.recibo_linea.FillListByFacturaIds(lstFacturaIds, ClsVariablesSesion.Instancia.getConn)
            lstRecibo = recibo.FillListByIds(lstReciboLinea.Select(Function(rl) rl.recibo_id).Distinct.ToList(), ClsVariablesSesion.Instancia.getConn)

            Dim lstOrdenEntrega As New List(Of modEntities.orden_entrega)
            Dim lstOrdenEntregaLinea As New List(Of modEntities.orden_entrega_linea)

            ' Delivery orders of the loaded facturas, then all their lines. Annulled lines are
            ' included here and filtered out only when the per-factura order lists are built.
            lstOrdenEntrega = modEntities.orden_entrega.FillListByFacturaIds(lstFactura.Select(Function(f) f.id).Distinct.ToList(), ClsVariablesSesion.Instancia.getConn)
            lstOrdenEntregaLinea = modEntities.orden_entrega_linea.FillListByOrdenEntregaIds(lstOrdenEntrega.Select(Function(o) o.id).Distinct.ToList(), ClsVariablesSesion.Instancia.getConn)

            Dim lstEntidad As New List(Of modEntities.entidad), lstClientes As New List(Of modEntities.cliente), lstClienteSucursals As New List(Of modEntities.cliente_sucursal), lstRemito As New List(Of modEntities.remito), lstRemitoLinea As New List(Of modEntities.remito_linea), lstEntidadCD As New List(Of modEntities.entidad), lstHojaRutaComprobanteCD As New List(Of modEntities.hoja_ruta_comprobante)

            ' Entities, clients and branches referenced by the facturas themselves. These are kept
            ' apart from the branch and client lists loaded from the comprobantes.
            lstEntidad = modEntities.entidad.FillListByEntidadIds(lstFactura.Select(Function(f) f.entidad_id).Distinct.ToList(), ClsVariablesSesion.Instancia.getConn)

            lstClientes = modEntities.cliente.FillListByClienteIds(lstEntidad.Select(Function(e) e.id).Distinct.ToList(), ClsVariablesSesion.Instancia.getConn)

            lstClienteSucursals = modEntities.cliente_sucursal.FillListByClienteSucursalIds(lstFactura.Select(Function(f) f.cliente_sucursal_id).Distinct.ToList(), ClsVariablesSesion.Instancia.getConn)

            ' Remitos named by the comprobantes, then their lines, their destination entities and
            ' every comprobante pointing at them. That last query is by remito id, so it can
            ' return comprobantes of routes outside lstHojaRuta.
            lstRemito = modEntities.remito.FillListByIds(lstHojaRutaComprobante.Select(Function(hrc) hrc.remito_id).Distinct().ToList(), ClsVariablesSesion.Instancia.getConn)

            lstRemitoLinea = modEntities.remito_linea.FillListByRemitoIds(lstRemito.Select(Function(r) r.id).Distinct().ToList, ClsVariablesSesion.Instancia.getConn)
            lstEntidadCD = modEntities.entidad.FillListByEntidadIds(lstRemito.Select(Function(r) r.entidad_destino_id).Distinct.ToList(), ClsVariablesSesion.Instancia.getConn)
            lstHojaRutaComprobanteCD = modEntities.hoja_ruta_comprobante.FillListByRemitoIds(lstRemito.Select(Function(r) r.id).Distinct.ToList(), ClsVariablesSesion.Instancia.getConn)

            Dim lstRecibos As New List(Of modEntities.recibo)
            Dim lstReciboLineas As New List(Of modEntities.recibo_linea)
            Dim lstClientesReciboLinea As New List(Of modEntities.cliente)
            Dim lstEntidadReciboLinea As New List(Of modEntities.entidad)

            ' Receipt chain reached through comprobante.recibo_id: receipts, their lines, their
            ' clients and those clients' entities, each query built from the previous result.
            lstRecibos = modEntities.recibo.FillListByIds(lstHojaRutaComprobante.Select(Function(hrc) hrc.recibo_id).Distinct.ToList, ClsVariablesSesion.Instancia.getConn)
            lstReciboLineas = modEntities.recibo_linea.FillListByRecibosIds(lstRecibos.Select(Function(r) r.id).Distinct.ToList, ClsVariablesSesion.Instancia.getConn)
            lstClientesReciboLinea = modEntities.cliente.FillListByClienteIds(lstRecibos.Select(Function(r) r.cliente_id).Distinct.ToList, ClsVariablesSesion.Instancia.getConn)
            lstEntidadReciboLinea = modEntities.entidad.FillListByEntidadIds(lstClientesReciboLinea.Select(Function(c) c.entidad_id).Distinct.ToList, ClsVariablesSesion.Instancia.getConn)

            ' GroupBy followed by First keeps the first row per key, so duplicate ids in a list do
            ' not make ToDictionary throw ArgumentException. Every one-to-one dictionary below
            ' uses the same pattern.
            Dim dicClienteSucursal As Dictionary(Of Integer, modEntities.cliente_sucursal) = lstClienteSucursal.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())

            ' Keyed by entidad_id, not by client id; lookups into this dictionary must pass an
            ' entity id.
            Dim dicCliente As Dictionary(Of Integer, modEntities.cliente) = lstCliente.GroupBy(Function(x) x.entidad_id).ToDictionary(Function(g) g.Key, Function(g) g.First())

            Dim dicFactura As Dictionary(Of Integer, modEntities.factura) = lstFactura.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())

            Dim dicEntidad As Dictionary(Of Integer, modEntities.entidad) = lstEntidad.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())

            Dim dicClientes As Dictionary(Of Integer, modEntities.cliente) = lstClientes.GroupBy(Function(x) x.entidad_id).ToDictionary(Function(g) g.Key, Function(g) g.First())

            Dim dicClienteSucursals As Dictionary(Of Integer, modEntities.cliente_sucursal) = lstClienteSucursals.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())

            Dim dicRemito As Dictionary(Of Integer, modEntities.remito) = lstRemito.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())

            Dim dicEntidadCD As Dictionary(Of Integer, modEntities.entidad) = lstEntidadCD.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())

            Dim dicRecibo As Dictionary(Of Integer, modEntities.recibo) = lstRecibos.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())

            Dim dicClienteReciboLinea As Dictionary(Of Integer, modEntities.cliente) = lstClientesReciboLinea.GroupBy(Function(x) x.entidad_id).ToDictionary(Function(g) g.Key, Function(g) g.First())

            Dim dicEntidadReciboLinea As Dictionary(Of Integer, modEntities.entidad) = lstEntidadReciboLinea.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())

            Dim dicOrdenEntrega As Dictionary(Of Integer, modEntities.orden_entrega) = lstOrdenEntrega.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())

            Dim dicFacturaLinea As Dictionary(Of Integer, modEntities.factura_linea) = lstFacturaLinea.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())

            ' One-to-many dictionaries keep every row for a key as a List. Keying by hoja_ruta_id
            ' lets each route take all its comprobantes with a single lookup.
            Dim dicHojaRutaComprobante As Dictionary(Of Integer, List(Of modEntities.hoja_ruta_comprobante)) = lstHojaRutaComprobante.GroupBy(Function(x) x.hoja_ruta_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())

            Dim dicFacturaLineaPorFactura As Dictionary(Of Integer, List(Of modEntities.factura_linea)) = lstFacturaLinea.GroupBy(Function(x) x.factura_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())

            ' Keyed by factura_linea_id; it feeds both the per-factura order lists and the order
            ' lines attached to each factura line.
            Dim dicOrdenEntregaLinea As Dictionary(Of Integer, List(Of modEntities.orden_entrega_linea)) = lstOrdenEntregaLinea.GroupBy(Function(x) x.factura_linea_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())

            Dim dicRemitoLinea As Dictionary(Of Integer, List(Of modEntities.remito_linea)) = lstRemitoLinea.GroupBy(Function(x) x.remito_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())

            ' Keyed by remito_id, giving every comprobante that shares a remito, whichever route
            ' it belongs to.
            Dim dicHojaRutaComprobanteCD As Dictionary(Of Integer, List(Of modEntities.hoja_ruta_comprobante)) = lstHojaRutaComprobanteCD.GroupBy(Function(x) x.remito_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())

            Dim dicReciboLinea As Dictionary(Of Integer, List(Of modEntities.recibo_linea)) = lstReciboLineas.GroupBy(Function(x) x.recibo_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())

            Dim dicFacturaImpuesto As Dictionary(Of Integer, List(Of modEntities.factura_impuesto)) = lstFacturaImpuesto.GroupBy(Function(x) x.factura_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())

            Dim dicFacturaLineaPrecio As Dictionary(Of Integer, List(Of modEntities.factura_linea_precio)) = lstFacturaLineaPrecio.GroupBy(Function(x) x.factura_linea_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())

            'PRECARGAR LA LISTA DE PROVEEDOR DE LAS ENTIDADES EN UN SOLO ACCESO A BBDD Y EN UN SOLO ARRAY ASOCIATIVO (integer, list(of proveedor)).

            Dim lstEntidadFull As New List(Of modEntities.entidad)
            ' The three entity lists are merged so that providers for all of them come from a
            ' single query.
            lstEntidadFull.AddRange(lstEntidad)
            lstEntidadFull.AddRange(lstEntidadCD)
            lstEntidadFull.AddRange(lstEntidadReciboLinea)

            ' Drops Nothing entries and ids of zero or less, then removes repeats. Example:
            ' entities 3, 3, 0, 8 become ids 3, 8.
            Dim lstEntidad_id As List(Of Integer) = lstEntidadFull.Where(Function(e) e IsNot Nothing AndAlso e.id > 0).Select(Function(e) e.id).Distinct().ToList()

            Dim dicLstProveedor As Dictionary(Of Integer, List(Of proveedor))
            ' With no valid entity id, the provider query and the assignment are both skipped, and
            ' lst_Proveedor stays as it was on every entity.
            If lstEntidad_id.Count > 0 Then
                Dim lstProveedorFull As List(Of proveedor) = proveedor.FillListByEntidadIDS(lstEntidad_id, ClsVariablesSesion.Instancia.getConn)
                dicLstProveedor = lstProveedorFull.GroupBy(Function(x) x.entidad_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())

                ' Walks the merged entity list rather than the id list. Each entity object
                ' therefore gets its providers, including separate instances with the same id that
                ' came from different queries.
                For Each ent As modEntities.entidad In lstEntidadFull
                    If ent IsNot Nothing Then ent.lst_Proveedor = ObtenerLista(dicLstProveedor, ent.id)
                Next
            End If


            ' First pass over the facturas attaches taxes and lines. The comprobante loop later
            ' sets the lines again from the same dictionary.
            For Each fac As modEntities.factura In lstFactura
                'Facturación.
                fac.lst_FacturaImpuesto = ObtenerLista(dicFacturaImpuesto, fac.id)
                fac.lst_FacturaLinea = ObtenerLista(dicFacturaLineaPorFactura, fac.id)
            Next

            'Pago
            Dim lstPago As List(Of modEntities.pago)

            ' Payments need only factura ids, so they are loaded here and then attached in the
            ' same pass that sets each factura's entity, client and branch.
            lstPago = modEntities.pago.FillListByFacturaIds(lstFactura.Select(Function(f) f.id).Distinct().ToList(), ClsVariablesSesion.Instancia.getConn)

            Dim dicPago As Dictionary(Of Integer, List(Of modEntities.pago)) = lstPago.GroupBy(Function(x) x.factura_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())

            For Each fac As modEntities.factura In lstFactura
                'Facturación.
                fac.lst_Pago = ObtenerLista(dicPago, fac.id)

                fac.Entidad = ObtenerUno(dicEntidad, fac.entidad_id)
                ' dicClientes is keyed by entidad_id, so the factura's entidad_id is the lookup
                ' key for its client.
                fac.Cliente = ObtenerUno(dicClientes, fac.entidad_id)
                fac.ClienteSucursal = ObtenerUno(dicClienteSucursals, fac.cliente_sucursal_id)
            Next

            Dim lstCredDeb As List(Of modEntities.cred_deb)
            Dim dicCreddebPorFacturaLineaId As Dictionary(Of Integer, List(Of modEntities.cred_deb))

            ' Attaches price rows to each loaded line; lines with no prices get whatever
            ' ObtenerLista returns for a missing key.
            For Each flin As modEntities.factura_linea In lstFacturaLinea
                flin.lst_Factura_Linea_Precio = ObtenerLista(dicFacturaLineaPrecio, flin.id)
            Next

            ' cred_deb rows whose factura_linea_id is one of the loaded lines, grouped into a list
            ' per line.
            lstCredDeb = modEntities.cred_deb.FillListByFacturaLineaIDS((From x In lstFacturaLinea Select x.id Distinct).ToList(), ClsVariablesSesion.Instancia.getConn)
            dicCreddebPorFacturaLineaId = lstCredDeb.GroupBy(Function(x) x.factura_linea_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())

            For Each flin As modEntities.factura_linea In lstFacturaLinea

                flin.lst_CredDeb = ObtenerLista(dicCreddebPorFacturaLineaId, flin.id)

            Next


            Dim lstCredDebLinea As List(Of modEntities.cred_deb)

            ' A second cred_deb query matches the same line ids against cred_deb_linea_id. Because
            ' the dictionary uses First, at most one record per line is kept.
            lstCredDebLinea = modEntities.cred_deb.FillListByCredDebLineaIDS((From x In lstFacturaLinea Select x.id Distinct).ToList(), ClsVariablesSesion.Instancia.getConn)

            Dim dicCredDebLinea As Dictionary(Of Integer, modEntities.cred_deb) = lstCredDebLinea.GroupBy(Function(x) x.cred_deb_linea_id).ToDictionary(Function(g) g.Key, Function(g) g.First())


            Dim cd As modEntities.cred_deb
            For Each flin As modEntities.factura_linea In lstFacturaLinea

                cd = Nothing

                ' When no record matches, the line gets a new empty cred_deb, so after this loop
                ' CredDeb is never Nothing on any loaded line.
                If Not dicCredDebLinea.TryGetValue(flin.id, cd) Then

                    cd = New modEntities.cred_deb()

                End If

                flin.CredDeb = cd


            Next

            ' Both cred_deb lists are walked, so a record returned by both queries is wired twice
            ' with identical results. Each side resolves only to lines loaded in this call.
            For Each cred_deb As modEntities.cred_deb In lstCredDeb.Concat(lstCredDebLinea)

                cred_deb.Factura_linea = ObtenerUno(dicFacturaLinea, cred_deb.factura_linea_id)

                cred_deb.Cred_Deb_Linea = ObtenerUno(dicFacturaLinea, cred_deb.cred_deb_linea_id)

            Next

            ' Gives each line its parent factura, completing the two-way link with
            ' lst_FacturaLinea set earlier.
            For Each factura_linea As modEntities.factura_linea In lstFacturaLinea

                factura_linea.Factura = ObtenerUno(dicFactura, factura_linea.factura_id)

            Next

            'PRECARGAR PRODUCTOS DE FACTURA_LINEA
            Dim lstProducto_ids As List(Of Integer) = lstFacturaLinea.Where(Function(fl) fl.producto_id > 0).Select(Function(fl) fl.producto_id).Distinct().ToList()

            ' Products are loaded only for lines with producto_id above zero. With none, both
            ' product queries are skipped and no line's Producto changes.
            Dim dicProducto As Dictionary(Of Integer, modEntities.producto)
            If lstProducto_ids.Count > 0 Then
                Dim lstProducto_Full As List(Of modEntities.producto) = modEntities.producto.FillListByIds(lstProducto_ids, ClsVariablesSesion.Instancia.getConn)
                dicProducto = lstProducto_Full.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())

                'Creamos el diccionario de Calculo Producto.
                Dim lstProductoCalculo As List(Of modEntities.producto_calculo) = modEntities.producto_calculo.FillListByProductoIds(lstProducto_ids, ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.Empresa.id)
                ' The calculation rows are limited to the session company id, then grouped per
                ' product.
                Dim dicProductoCalculo As Dictionary(Of Integer, List(Of modEntities.producto_calculo)) = lstProductoCalculo.GroupBy(Function(x) x.producto_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())

                'Pisamos los productos calculados (1to1)
                For Each p As modEntities.producto In lstProducto_Full
                    ' Calculations are attached to the shared product objects, so every line that
                    ' points at a product sees them.
                    p.lstProductoCalculo = ObtenerLista(dicProductoCalculo, p.id)
                Next

                For Each fl As modEntities.factura_linea In lstFacturaLinea
                    If fl.producto_id > 0 Then
                        Dim aux_producto As modEntities.producto = ObtenerUno(dicProducto, fl.producto_id)
                        ' Producto is replaced only when the id resolves, so a line whose product
                        ' was not returned keeps its previous value.
                        If aux_producto IsNot Nothing Then fl.Producto = aux_producto
                    End If
                Next

            End If


            ' Built from lstRecibo, the receipts found through factura ids, not from the
            ' comprobante receipts in dicRecibo.
            Dim dicReciboFromRecibServ As Dictionary(Of Integer, modEntities.recibo) = lstRecibo.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())

            For Each recibo_linea As modEntities.recibo_linea In lstReciboLinea

                recibo_linea.Recibo = ObtenerUno(dicReciboFromRecibServ, recibo_linea.recibo_id)

            Next

            ' Covers both receipt-line sets. Factura is set only when the id matches a loaded
            ' factura or credit note; otherwise the line is left unchanged.
            For Each recibo_linea As modEntities.recibo_linea In lstReciboLineas.Concat(lstReciboLinea)
                Dim auxFac As modEntities.factura = ObtenerUno(dicFactura, recibo_linea.factura_id)
                If auxFac IsNot Nothing Then recibo_linea.Factura = auxFac
            Next

            ' Deferred query, enumerated once when GroupBy runs. Lines with factura_id of zero or
            ' less stay out of the per-factura index.
            Dim lstFacturaReciboLinea As IEnumerable(Of modEntities.recibo_linea) = lstReciboLinea.Where(Function(x) x.factura_id > 0)

            Dim dicReciboLineaPorFactura As Dictionary(Of Integer, List(Of modEntities.recibo_linea)) = lstFacturaReciboLinea.GroupBy(Function(x) x.factura_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())

            ' Every route gets the same dictionary instance, which covers the receipt lines of the
            ' facturas of all routes in the batch, not only its own.
            For Each hr As hoja_ruta In lstHojaRuta
                hr.setReciboLineaPorFactura = dicReciboLineaPorFactura
            Next


            ' Collects, per factura_id, the distinct delivery orders reached through its
            ' non-annulled order lines.
            Dim dic_vLstOrdenEntrega As New Dictionary(Of Integer, List(Of modEntities.orden_entrega))

            Dim aux_vLstOrdenEntrega As List(Of modEntities.orden_entrega)

            For Each flin As modEntities.factura_linea In lstFacturaLinea

                For Each orenLin As modEntities.orden_entrega_linea In ObtenerLista(dicOrdenEntregaLinea, flin.id)

                    If Not orenLin.vEstaAnulada Then

                        Dim auxren As modEntities.orden_entrega = ObtenerUno(dicOrdenEntrega, orenLin.orden_entrega_id)

                        If auxren IsNot Nothing Then
                            aux_vLstOrdenEntrega = Nothing

                            ' Creates and stores the list the first time a factura reaches an
                            ' order, so later lines of the same factura append to it.
                            If Not dic_vLstOrdenEntrega.TryGetValue(flin.factura_id, aux_vLstOrdenEntrega) Then
                                aux_vLstOrdenEntrega = New List(Of modEntities.orden_entrega)
                                dic_vLstOrdenEntrega(flin.factura_id) = aux_vLstOrdenEntrega
                            End If
                            If Not aux_vLstOrdenEntrega.Contains(auxren) Then aux_vLstOrdenEntrega.Add(auxren)

                        End If
                    End If

                Next

            Next

            ' Every loaded factura receives a list, empty when none of its lines reached an active
            ' order, so readers need not check for Nothing.
            For Each fac As modEntities.factura In lstFactura
                Dim aux_lst As List(Of modEntities.orden_entrega) = Nothing
                If dic_vLstOrdenEntrega.TryGetValue(fac.id, aux_lst) Then
                    fac.setVLstOrdenEntrega = aux_lst
                Else
                    fac.setVLstOrdenEntrega = New List(Of modEntities.orden_entrega)
                End If
            Next


            For Each remLin As modEntities.remito_linea In lstRemitoLinea

                ' A remito line is linked only when it names a factura line and that line was
                ' loaded here; otherwise Factura_Linea is left as it was.
                If remLin.factura_linea_id > 0 Then

                    Dim auxflin As modEntities.factura_linea = ObtenerUno(dicFacturaLinea, remLin.factura_linea_id)

                    If auxflin IsNot Nothing Then

                        remLin.Factura_Linea = auxflin

                    End If


                End If

            Next

            ' Final pass wires each route's comprobantes. All dictionaries above must already be
            ' built, since every property here comes from them.
            For Each hojaRut As hoja_ruta In lstHojaRuta

                hojaRut.lstHojaRutaComprobante = ObtenerLista(dicHojaRutaComprobante, hojaRut.id)

                For Each hoja_ruta_comprobante As modEntities.hoja_ruta_comprobante In hojaRut.lstHojaRutaComprobante

                    hoja_ruta_comprobante.Hoja_ruta = hojaRut
                    ' The lines that follow read Cliente_sucursal, Factura, Remito, Recibo and
                    ' Recibo.Cliente directly. If any of these lookups yields Nothing, a
                    ' NullReferenceException stops the preload and leaves the remaining routes
                    ' partly wired.
                    hoja_ruta_comprobante.Cliente_sucursal = ObtenerUno(dicClienteSucursal, hoja_ruta_comprobante.cliente_sucursal_id)
                    hoja_ruta_comprobante.Cliente_sucursal.Cliente = ObtenerUno(dicCliente, hoja_ruta_comprobante.Cliente_sucursal.cliente_id)
                    hoja_ruta_comprobante.Factura = ObtenerUno(dicFactura, hoja_ruta_comprobante.factura_id)
                    ' Sets the lines again from the per-factura dictionary, so the loop below
                    ' walks exactly the lines loaded for this factura.
                    hoja_ruta_comprobante.Factura.lst_FacturaLinea = ObtenerLista(dicFacturaLineaPorFactura, hoja_ruta_comprobante.factura_id)

                    hoja_ruta_comprobante.Factura.Entidad = ObtenerUno(dicEntidad, hoja_ruta_comprobante.Factura.entidad_id)

                    hoja_ruta_comprobante.Factura.Cliente = ObtenerUno(dicClientes, hoja_ruta_comprobante.Factura.entidad_id)

                    hoja_ruta_comprobante.Factura.ClienteSucursal = ObtenerUno(dicClienteSucursals, hoja_ruta_comprobante.Factura.cliente_sucursal_id)

                    If hoja_ruta_comprobante.nota_credito_id > 0 Then

                        ' Resolves through dicFactura because credit notes were loaded together
                        ' with the facturas.
                        hoja_ruta_comprobante.Nota_Credito = ObtenerUno(dicFactura, hoja_ruta_comprobante.nota_credito_id)

                    End If

                    For Each factura_linea As modEntities.factura_linea In hoja_ruta_comprobante.Factura.lst_FacturaLinea
                        ' Unlike the per-factura order lists, this keeps annulled order lines as
                        ' well, each linked to its order.
                        factura_linea.lst_OrdenEntregaLinea = ObtenerLista(dicOrdenEntregaLinea, factura_linea.id)

                        For Each orden_entrega_linea As modEntities.orden_entrega_linea In factura_linea.lst_OrdenEntregaLinea
                            orden_entrega_linea.Orden_entrega = ObtenerUno(dicOrdenEntrega, orden_entrega_linea.orden_entrega_id)
                        Next
                    Next

                    hoja_ruta_comprobante.Remito = ObtenerUno(dicRemito, hoja_ruta_comprobante.remito_id)

                    hoja_ruta_comprobante.Remito.lst_RemitoLinea = ObtenerLista(dicRemitoLinea, hoja_ruta_comprobante.remito_id)

                    For Each rem_lin As modEntities.remito_linea In hoja_ruta_comprobante.Remito.lst_RemitoLinea
                        ' Every line points back at the comprobante's remito object, so all lines
                        ' share one instance and any list set on it applies to all of them.
                        rem_lin.Remito = hoja_ruta_comprobante.Remito
                        rem_lin.Remito.ListaHojaRutaComprobante = ObtenerLista(dicHojaRutaComprobanteCD, hoja_ruta_comprobante.remito_id)
                    Next

                    hoja_ruta_comprobante.Remito.EntidadDestino = ObtenerUno(dicEntidadCD, hoja_ruta_comprobante.Remito.entidad_destino_id)

                    ' All comprobantes that share this remito, taken from the remito-id query, so
                    ' it can include comprobantes from routes outside the batch.
                    hoja_ruta_comprobante.Remito.ListaHojaRutaComprobante = ObtenerLista(dicHojaRutaComprobanteCD, hoja_ruta_comprobante.remito_id)

                    hoja_ruta_comprobante.Recibo = ObtenerUno(dicRecibo, hoja_ruta_comprobante.recibo_id)

                    ' Receipt lines come from the receipts reached through comprobantes, not from
                    ' lstReciboLinea found by factura ids.
                    hoja_ruta_comprobante.Recibo.lst_ReciboLinea = ObtenerLista(dicReciboLinea, hoja_ruta_comprobante.recibo_id)

                    hoja_ruta_comprobante.Recibo.Cliente = ObtenerUno(dicClienteReciboLinea, hoja_ruta_comprobante.Recibo.cliente_id)

                    ' The entity of the receipt's client completes the chain loaded through the
                    ' comprobante's recibo_id.
                    hoja_ruta_comprobante.Recibo.Cliente.Entidad = ObtenerUno(dicEntidadReciboLinea, hoja_ruta_comprobante.Recibo.Cliente.entidad_id)

                Next

            Next

        End If

    End Sub


End Class
