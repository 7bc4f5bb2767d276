' Loads, in a fixed series of batched queries on one shared connection, every record that a list
' of invoices needs for grid display, then wires them into each object's navigation properties in
' memory. Ids are gathered from the invoices, used to fetch entities, clients, branches, lines,
' taxes, prices, delivery-order lines, pickup lines, delivery notes and delivery orders, and each
' result set is indexed by a dictionary. Link loops run bottom-up, from delivery notes to pickup
' lines, order lines, invoice lines and finally invoices. Each link the code assigns gets either a
' found object or an empty placeholder, never Nothing.
Imports MySql.Data.MySqlClient
Imports modEntities.ClsConstantes
Imports modEntities
Imports modStock
Imports modCompras

Partial Public Class ClsLogistica
    Inherits ClsMain

    ''' <summary>
    ''' Fills the navigation properties of the given invoices in place and returns nothing; each
    ''' query below runs once per call instead of once per invoice, and later queries depend on ids
    ''' produced by earlier ones.
    ''' </summary>
    Private Sub PrecargarRelacionesParaGrid(lstFacturas As List(Of factura))

        ' With no invoices there are no ids to query, so the method leaves before opening any
        ' lookups.
        If lstFacturas Is Nothing OrElse lstFacturas.Count = 0 Then Exit Sub

        ' Obtenemos la conexión AQUÍ, una sola vez.
        Dim Conn As MySqlConnection = ClsVariablesSesion.Instancia.getConn

        ' --- 1. Obtener todos los IDs necesarios ---
        Dim lstIdsFacturas As List(Of Integer) = lstFacturas.Select(Function(f) f.id).Distinct().ToList()
        ' Zero or negative ids mean "not set" and are excluded, so no query asks for them;
        ' invoices with such ids get placeholders in the final loop.
        Dim lstIdsEntidades As List(Of Integer) = lstFacturas.Where(Function(f) f.entidad_id > 0).Select(Function(f) f.entidad_id).Distinct().ToList()
        Dim lstIdsSucursales As List(Of Integer) = lstFacturas.Where(Function(f) f.cliente_sucursal_id > 0).Select(Function(f) f.cliente_sucursal_id).Distinct().ToList()

        ' --- 2. Ejecutar TODAS las consultas ---
        Dim lstEntidades As List(Of entidad) = If(lstIdsEntidades.Count > 0, entidad.FillListByEntidadIds(lstIdsEntidades, Conn), New List(Of entidad))
        ' Clients are fetched with the entity ids, not with client ids, and are indexed by
        ' entidad_id further down so an invoice can find its client through its own entidad_id.
        Dim lstClientes As List(Of cliente) = If(lstIdsEntidades.Count > 0, cliente.FillListByClienteIds(lstIdsEntidades, Conn), New List(Of cliente))
        Dim lstSucursales As List(Of cliente_sucursal) = If(lstIdsSucursales.Count > 0, cliente_sucursal.FillListByIds(lstIdsSucursales, Conn), New List(Of cliente_sucursal))

        ' No empty check is needed here because the guard at the top guarantees at least one
        ' invoice id.
        Dim lstLineas As List(Of factura_linea) = Modentities.factura_linea.FillListByFacturaIDS(lstIdsFacturas, Conn)
        Dim lstIdsLineas As List(Of Integer) = lstLineas.Select(Function(fl) fl.id).Distinct().ToList()

        Dim lstImpuestos As List(Of factura_impuesto) = If(lstIdsFacturas.Count > 0, factura_impuesto.FillListByFacturaIDS(lstIdsFacturas, Conn), New List(Of factura_impuesto))
        Dim lstPrecios As List(Of factura_linea_precio) = If(lstIdsLineas.Count > 0, factura_linea_precio.FillListByFacturaLineaIDS(lstIdsLineas, Conn), New List(Of factura_linea_precio))

        ' Taxes are grouped per invoice and prices per invoice line so the link loops can attach a
        ' whole list with one dictionary lookup.
        Dim diccImpuestos As Dictionary(Of Integer, List(Of factura_impuesto)) = lstImpuestos.GroupBy(Function(x) x.factura_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())
        Dim diccPrecios As Dictionary(Of Integer, List(Of factura_linea_precio)) = lstPrecios.GroupBy(Function(x) x.factura_linea_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())

        ' Delivery-order lines are fetched per invoice line; their ids then drive the pickup-line
        ' query, so this must run before it.
        Dim lstOEL As List(Of orden_entrega_linea) = If(lstIdsLineas.Count > 0, orden_entrega_linea.FillListByFacturaLineaIds(lstIdsLineas, Conn), New List(Of orden_entrega_linea))
        Dim lstIdsOEL As List(Of Integer) = lstOEL.Select(Function(oel) oel.id).Distinct().ToList()

        Dim lstOERL As List(Of orden_entrega_retiro_linea) = If(lstIdsOEL.Count > 0, orden_entrega_retiro_linea.FillListByOrdenEntregaLineaIds(lstIdsOEL, Conn), New List(Of orden_entrega_retiro_linea))

        Dim lstRemitoLinea As List(Of remito_linea) = If(lstIdsLineas.Count > 0, remito_linea.FillListByFacturaLineaIds(lstIdsLineas, Conn), New List(Of remito_linea))
        ' Pickup lines may point to delivery-note lines that are not tied to any of these invoice
        ' lines; their ids are collected here.
        Dim LstIdsRL_Relacionados As List(Of Integer) = lstOERL _
            .Where(Function(oerl) oerl.remito_linea_id > 0) _
            .Select(Function(oerl) oerl.remito_linea_id) _
            .Distinct().ToList()
        Dim lstIdsFaltantes As List(Of Integer) = LstIdsRL_Relacionados.Except(lstRemitoLinea.Select(Function(rl) rl.id)).ToList()
        Dim lstRemitosLineaAdicionales As List(Of remito_linea) = If(lstIdsFaltantes.Count > 0 _
            , remito_linea.FillListByIds(lstIdsFaltantes, Conn) _
            , New List(Of remito_linea))
        ' The merged list holds both sets of note lines so every pickup line can be resolved and
        ' every note header can be loaded.
        Dim lstRemitosLineas As New List(Of remito_linea)(lstRemitoLinea)
        lstRemitosLineas.AddRange(lstRemitosLineaAdicionales)
        Dim lstIDsRemito As List(Of Integer) = lstRemitosLineas _
            .Where(Function(rl) rl.remito_id > 0) _
            .Select(Function(rl) rl.remito_id) _
            .Distinct() _
            .ToList()
        Dim lstRemitos As List(Of remito) = If(lstIDsRemito.Count > 0, remito.FillListByIds(lstIDsRemito, Conn), New List(Of remito))

        ' Delivery orders are loaded only for order lines that are not annulled, matching the
        ' filter used when the per-invoice sets are built below.
        Dim lstIdsOE As List(Of Integer) = lstOEL.Where(Function(oel) Not oel.vEstaAnulada) _
                                              .Select(Function(oel) oel.orden_entrega_id) _
                                              .Distinct() _
                                              .ToList()
        Dim lstOrdenEntrega As List(Of orden_entrega) = If(lstIdsOE.Count > 0, orden_entrega.FillListByIds(lstIdsOE, Conn, False), New List(Of orden_entrega))

        ' --- 3. Crear Diccionarios VACÍOS CON TIPO EXPLÍCITO ---
        Dim diccEntidades As Dictionary(Of Integer, entidad)
        Dim diccClientes As Dictionary(Of Integer, cliente)
        Dim diccSucursales As Dictionary(Of Integer, cliente_sucursal)
        Dim diccRemitosLineas As Dictionary(Of Integer, remito_linea)
        Dim diccRemitos As Dictionary(Of Integer, remito)
        Dim diccOrdenesEntrega As Dictionary(Of Integer, orden_entrega)
        Dim diccLineasPorFacturaId As Dictionary(Of Integer, List(Of factura_linea))
        Dim diccOELsPorLineaId As Dictionary(Of Integer, List(Of orden_entrega_linea))
        Dim diccOERLsPorOELLineaId As Dictionary(Of Integer, List(Of orden_entrega_retiro_linea))
        Dim diccRLsPorLineaId As Dictionary(Of Integer, List(Of remito_linea))
        Dim diccFacturaIdPorLineaId As Dictionary(Of Integer, Integer)

        ' --- 4. Rellenar los diccionarios ---


        ' Entidades, Clientes, Sucursales
        diccEntidades = lstEntidades.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())
        ' Keyed by entidad_id, so if several clients share an entity only the first one returned
        ' is kept.
        diccClientes = lstClientes.GroupBy(Function(x) x.entidad_id).ToDictionary(Function(g) g.Key, Function(g) g.First())
        diccSucursales = lstSucursales.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())
        ' First() after grouping by id drops duplicate ids that the two note-line queries could
        ' both return, which ToDictionary alone would reject.
        diccRemitosLineas = lstRemitosLineas.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())
        diccRemitos = lstRemitos.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())
        diccOrdenesEntrega = lstOrdenEntrega.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())


        diccLineasPorFacturaId = lstLineas.GroupBy(Function(x) x.factura_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())
        diccOELsPorLineaId = lstOEL.GroupBy(Function(x) x.factura_linea_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())
        diccOERLsPorOELLineaId = lstOERL.GroupBy(Function(x) x.orden_entrega_linea_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())
        ' Built from the directly fetched note lines only; the additional ones reached through
        ' pickup lines are not attached to invoice lines.
        diccRLsPorLineaId = lstRemitoLinea.GroupBy(Function(x) x.factura_linea_id).ToDictionary(Function(g) g.Key, Function(g) g.ToList())
        ' Reverse index from invoice line id to its invoice id, used to map each delivery-order
        ' line back to its invoice.
        diccFacturaIdPorLineaId = lstLineas.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First().factura_id)

        ' --- 5. Crear relaciones para cada factura y línea ---

        'Relación de cada remito con sus hojasDeRutaComprobante
        For Each oRemito As remito In lstRemitos

            ' Route-sheet links are not loaded here; each delivery note only gets an empty list so
            ' consumers can iterate without a null check.
            oRemito.ListaHojaRutaComprobante = New List(Of hoja_ruta_comprobante)

        Next

        'Relación de cada remito_linea y su relación con el remito

        For Each oRL As remito_linea In lstRemitosLineas

            ' A missing or unset header becomes an empty remito object rather than Nothing.
            If oRL.remito_id > 0 Then
                If diccRemitos.ContainsKey(oRL.remito_id) Then
                    oRL.Remito = diccRemitos(oRL.remito_id)
                Else
                    oRL.Remito = New remito
                End If
            Else
                oRL.Remito = New remito
            End If

        Next

        'Relación de cada retiroEnSucursal_linea con su remito_linea
        For Each oERL As orden_entrega_retiro_linea In lstOERL

            ' Same placeholder rule for pickup lines whose note line is unset or was not returned
            ' by either query.
            If oERL.remito_linea_id > 0 Then
                If diccRemitosLineas.ContainsKey(oERL.remito_linea_id) Then
                    oERL.Remito_linea = diccRemitosLineas(oERL.remito_linea_id)
                Else
                    oERL.Remito_linea = New remito_linea
                End If
            Else
                oERL.Remito_linea = New remito_linea
            End If

        Next

        'Relación de cada orden_entrega_linea con su(s) orden_entrega_retiro_linea
        For Each oOEL As orden_entrega_linea In lstOEL

            Dim lstOERLs As List(Of orden_entrega_retiro_linea) = Nothing
            ' The grouped list itself is assigned, so a delivery-order line and the dictionary
            ' share one list instance.
            If diccOERLsPorOELLineaId.TryGetValue(oOEL.id, lstOERLs) Then
                oOEL.lstOrdenEntregaRetiroLinea = lstOERLs
            Else
                oOEL.lstOrdenEntregaRetiroLinea = New List(Of orden_entrega_retiro_linea)
            End If

        Next

        'Relación de cada factura_linea con su(s) orden_entrega_linea, lineas de remito y factura_linea_precio
        For Each oFL As factura_linea In lstLineas

            Dim lstOELs As List(Of orden_entrega_linea) = Nothing
            ' Each invoice line receives its order lines, its directly linked note lines and its
            ' prices, each defaulting to an empty list.
            If diccOELsPorLineaId.TryGetValue(oFL.id, lstOELs) Then
                oFL.lst_OrdenEntregaLinea = lstOELs
            Else
                oFL.lst_OrdenEntregaLinea = New List(Of orden_entrega_linea)
            End If

            Dim lstRLs As List(Of remito_linea) = Nothing
            If diccRLsPorLineaId.TryGetValue(oFL.id, lstRLs) Then
                oFL.lst_Remito_Linea = lstRLs
            Else
                oFL.lst_Remito_Linea = New List(Of remito_linea)
            End If

            Dim lstPreciosFL As List(Of factura_linea_precio) = Nothing
            If diccPrecios.TryGetValue(oFL.id, lstPreciosFL) Then
                oFL.lst_Factura_Linea_Precio = lstPreciosFL
            Else
                oFL.lst_Factura_Linea_Precio = New List(Of factura_linea_precio)
            End If

        Next

        ' --- Esto es para cargar la propiedad lstOrdenEntrega de factura
        ' reconstruimos la logica de relacion factura-linea-oe en memoria para despues cargar la propiedad lstOrdenEntrega
        Dim diccOEsUnicas As New Dictionary(Of Integer, HashSet(Of Integer))

        ' Builds, per invoice id, the set of distinct delivery-order ids reached through its
        ' non-annulled order lines.
        For Each oOEL As orden_entrega_linea In lstOEL

            'Obtenemos la logica la OE que no esta anulada y tien su factura
            If oOEL.vEstaAnulada = False _
            AndAlso diccFacturaIdPorLineaId.TryGetValue(oOEL.factura_linea_id, Nothing) Then

                Dim factura_id_actual As Integer = diccFacturaIdPorLineaId(oOEL.factura_linea_id)
                'La agregamos a la collection de oes
                Dim hOrdenesEntrega As New HashSet(Of Integer)
                ' TryGetValue overwrites the set created above; when the invoice has no set yet a
                ' new one is stored so later lines add to the same set.
                If Not diccOEsUnicas.TryGetValue(factura_id_actual, hOrdenesEntrega) Then
                    hOrdenesEntrega = New HashSet(Of Integer)
                    diccOEsUnicas(factura_id_actual) = hOrdenesEntrega
                End If

                ' The HashSet removes repeats, e.g. order lines of invoice 10 pointing to orders
                ' 3, 3 and 4 leave the set {3, 4}.
                hOrdenesEntrega.Add(oOEL.orden_entrega_id)

            End If
        Next

        ' Bucle Final para rellenar las facturas 
        For Each oFactura As factura In lstFacturas


            ' Relación de cada factura con su entidad
            Dim oEntidad As entidad = Nothing
            ' Entity, client and branch each fall back to a new empty object when the id is unset
            ' or no row was found.
            If oFactura.entidad_id > 0 AndAlso diccEntidades.TryGetValue(oFactura.entidad_id, oEntidad) Then
                oFactura.Entidad = oEntidad
            Else
                oFactura.Entidad = New entidad
            End If

            'Relación de cada factura con su Cliente
            Dim oCliente As cliente = Nothing
            If oFactura.entidad_id > 0 AndAlso diccClientes.TryGetValue(oFactura.entidad_id, oCliente) Then
                oFactura.Cliente = oCliente
            Else
                oFactura.Cliente = New cliente
            End If


            'Relación de cada factura con su Sucursal
            Dim oSucursal As cliente_sucursal = Nothing
            If oFactura.cliente_sucursal_id > 0 AndAlso diccSucursales.TryGetValue(oFactura.cliente_sucursal_id, oSucursal) Then
                oFactura.ClienteSucursal = oSucursal
            Else
                oFactura.ClienteSucursal = New cliente_sucursal
            End If


            ' Relación Factura -> Líneas (usando el diccionario) *** CLAVE ***
            Dim lstFLs As List(Of factura_linea) = Nothing
            ' Invoice lines come from the grouping by factura_id, which keeps the order in which
            ' the query returned them.
            If diccLineasPorFacturaId.TryGetValue(oFactura.id, lstFLs) Then
                oFactura.lst_FacturaLinea = lstFLs
            Else
                oFactura.lst_FacturaLinea = New List(Of factura_linea)
            End If

            ' Taxes follow the same pattern, defaulting to an empty list.
            Dim lstImps As List(Of factura_impuesto) = Nothing
            If diccImpuestos.TryGetValue(oFactura.id, lstImps) Then
                oFactura.lst_FacturaImpuesto = lstImps
            Else
                oFactura.lst_FacturaImpuesto = New List(Of factura_impuesto)
            End If

            'Relacion la OE de la factura
            Dim lstOesDeFactura As HashSet(Of Integer) = Nothing
            ' Ids whose delivery order was not returned by the query are skipped; the list order
            ' follows the set's enumeration, not a sort.
            If diccOEsUnicas.TryGetValue(oFactura.id, lstOesDeFactura) Then
                'Las pasamos a la propiedad _vLstOrdenEntrega
                Dim lstOEs As New List(Of orden_entrega)
                For Each oe_id_en_hashSet As Integer In lstOesDeFactura
                    Dim oe As orden_entrega = Nothing
                    If diccOrdenesEntrega.TryGetValue(oe_id_en_hashSet, oe) Then
                        lstOEs.Add(oe)
                    End If
                Next

                oFactura.setVLstOrdenEntrega = lstOEs
            Else
                ' Invoices without any non-annulled delivery-order line get an empty list, not
                ' Nothing.
                oFactura.setVLstOrdenEntrega = New List(Of orden_entrega) 'La iniciamos vacía si no tiene OEs
            End If

        Next
    End Sub


End Class
