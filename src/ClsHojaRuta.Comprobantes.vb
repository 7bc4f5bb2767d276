' Loads and links related data for route sheets (hoja_ruta) and their comprobantes, and builds
' summaries from their remitos. PrecargarZonaDeComprobantes goes from invoice lines to order
' lines, then orders, then client branches, with one batched query per level. It then wires the
' loaded objects together through id-keyed dictionaries. RefrescarComprobantes runs it for a
' single sheet after PrecargarRelaciones. The grid preload resolves vehicles, users and drivers
' from the session's cached lists, falling back to entidad rows fetched in one batch or to new
' empty objects. ActualizarHojaRuta puts returning a sheet behind a permission check, while
' ArmarHRC and AgregarRemitos group and total remito lines.
Imports modEntities

Partial Public Class ClsHojaRuta
    Inherits modEntities.ClsMain

    ''' <summary>
    ''' Does nothing for Nothing or for a sheet with id 0. PrecargarRelaciones is called before the
    ''' sheet's comprobante list is read.
    ''' </summary>
    Public Shared Sub RefrescarComprobantes(hr As hoja_ruta)
        If hr IsNot Nothing AndAlso hr.id <> 0 Then
            PrecargarRelaciones(New List(Of hoja_ruta) From {hr})
            PrecargarZonaDeComprobantes(hr.lstHojaRutaComprobante)
        End If
    End Sub

    ''' <summary>
    ''' Comprobantes with factura_id 0 or no loaded Factura are skipped. At most three queries run,
    ''' and a level with no ids skips its query and uses an empty list.
    ''' </summary>
    Public Shared Sub PrecargarZonaDeComprobantes(lstHRC As List(Of hoja_ruta_comprobante))
        If lstHRC Is Nothing OrElse lstHRC.Count = 0 Then Return
        Dim conn = ClsVariablesSesion.Instancia.getConn()

        Dim lstFactLineas As New List(Of factura_linea)
        For Each HRC In lstHRC
            If HRC.factura_id > 0 AndAlso HRC.Factura IsNot Nothing Then
                lstFactLineas.AddRange(HRC.Factura.lst_FacturaLinea)
            End If
        Next

        ' Ids are made distinct for the query, but lstFactLineas keeps every instance. A line
        ' reached through two comprobantes is therefore still linked in the final loop.
        Dim lstFactLineaIds = lstFactLineas.Select(Function(fl) fl.id).Distinct().ToList()
        ' With no invoice lines there is nothing to link, so no query runs.
        If lstFactLineaIds.Count = 0 Then Return

        Dim lstPedidoLineas As List(Of pedido_linea) = pedido_linea.FillListByFacturaLineaIds(lstFactLineaIds, conn)

        Dim lstPedidoIds = lstPedidoLineas.Where(Function(pl) pl.pedido_id > 0).Select(Function(pl) pl.pedido_id).Distinct().ToList()
        Dim lstPedidos As List(Of pedido) = If(lstPedidoIds.Count > 0, pedido.FillListByPedidoIdsIds(lstPedidoIds, conn), New List(Of pedido))

        Dim lstClsSucIds = lstPedidos.Where(Function(p) p.cliente_sucursal_id > 0).Select(Function(p) p.cliente_sucursal_id).Distinct().ToList()
        Dim lstClientesSucursales As List(Of cliente_sucursal) = If(lstClsSucIds.Count > 0, cliente_sucursal.FillListByIds(lstClsSucIds, conn), New List(Of cliente_sucursal))

        ' Only the first order line per factura_linea_id is kept, so a second order line on the
        ' same invoice line is never attached. The order and branch dictionaries below follow the
        ' same first-wins rule.
        Dim dictPLporFL = lstPedidoLineas.GroupBy(Function(x) x.factura_linea_id).ToDictionary(Function(g) g.Key, Function(g) g.First())

        Dim dictPorId = lstPedidos.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())

        Dim dictClsSuc = lstClientesSucursales.GroupBy(Function(x) x.id).ToDictionary(Function(g) g.Key, Function(g) g.First())

        ' An order whose branch id was not among the loaded branches gets ClienteSucursal =
        ' Nothing from ObtenerUno.
        For Each pedido In lstPedidos
            If pedido.cliente_sucursal_id > 0 Then
                pedido.ClienteSucursal = ObtenerUno(dictClsSuc, pedido.cliente_sucursal_id)
            End If
        Next

        For Each pl In lstPedidoLineas
            If pl.pedido_id > 0 Then
                pl.Pedido = ObtenerUno(dictPorId, pl.pedido_id)
            End If
        Next

        For Each fl In lstFactLineas
            Dim plVinc As pedido_linea = Nothing
            If dictPLporFL.TryGetValue(fl.id, plVinc) Then
                fl.Pedido_linea = plVinc
            Else
                fl.Pedido_linea = New pedido_linea()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns Nothing both for a missing key and for a Nothing map, so callers cannot tell the two
    ''' cases apart.
    ''' </summary>
    Private Shared Function ObtenerUno(Of T As Class)(mapa As Dictionary(Of Integer, T), clave As Integer) As T
        Dim resultado As T = Nothing
        If mapa IsNot Nothing AndAlso mapa.TryGetValue(clave, resultado) Then
            Return resultado
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Unlike ObtenerUno, a miss gives a new empty list each time, so adding to the result of a
    ''' miss does not change the map.
    ''' </summary>
    Private Shared Function ObtenerLista(Of T)(mapa As Dictionary(Of Integer, List(Of T)), clave As Integer) As List(Of T)
        Dim resultado As List(Of T) = Nothing
        If mapa IsNot Nothing AndAlso mapa.TryGetValue(clave, resultado) Then
            Return resultado
        End If
        Return New List(Of T)()
    End Function

    ''' <summary>
    ''' Fills Vehiculo, Usuario, ChoferUsuario, UsuarioResponsable and Chofer on each sheet.
    ''' Vehicles, users and personnel come from ClsEnumerados lists, and only entidad rows are read
    ''' from the database, in one call.
    ''' </summary>
    Private Sub PrecargarUsuariosYVehiculosParaGrid(lstHR As List(Of hoja_ruta))
        If lstHR Is Nothing OrElse lstHR.Count = 0 Then Return

        Dim lstUsuarios As List(Of usuario) = ClsEnumerados.Instancia.lst_Usuario
        Dim lstVehiculos As List(Of vehiculo) = ClsEnumerados.Instancia.lstVehiculo

        Dim ChoferUsersIds = lstHR.Where(Function(hr) hr.chofer_id > 0).Select(Function(hr) hr.chofer_id).Distinct().ToList()

        Dim RespUsersIds = lstHR.Where(Function(hr) hr.usuario_responsable_id > 0).Select(Function(hr) hr.usuario_responsable_id).Distinct().ToList()
        Dim Personales As List(Of personal) = ClsEnumerados.Instancia.lstPersonal

        Dim UsersChoferesHuerfanosIds = lstHR.Where(Function(hr) hr.chofer_id > 0).Select(Function(hr) hr.chofer_id).Distinct().ToList()

        ' Concat then Distinct keeps each person once. For example, chofer 4 with responsables 4
        ' and 9 gives ids {4, 9}.
        Dim todosIds As List(Of Integer) = ChoferUsersIds.Concat(RespUsersIds).Concat(UsersChoferesHuerfanosIds).Distinct().ToList()
        Dim lstEntHuerfanas = If(todosIds.Count > 0, entidad.FillListByEntidadIds(todosIds, ClsVariablesSesion.Instancia.getConn), New List(Of entidad)())

        ' Shared across all sheets in this call, so each driver id builds its personal once and
        ' sheets with the same driver share that instance.
        Dim cachePersonal As New Dictionary(Of Integer, personal)()

        For Each objeto In lstHR
            ' An id of 0 and an id missing from the cached list both give a new empty vehiculo.
            ' Usuario below follows the same rule.
            If objeto.vehiculo_id > 0 Then
                Dim vehiculo = lstVehiculos.Find(Function(v) v.id = objeto.vehiculo_id)
                objeto.Vehiculo = If(vehiculo, New vehiculo())
            Else
                objeto.Vehiculo = New vehiculo()
            End If

            If objeto.usuario_id > 0 Then
                Dim usuario = lstUsuarios.Find(Function(u) u.id = objeto.usuario_id)
                objeto.Usuario = If(usuario, New usuario())
            Else
                objeto.Usuario = New usuario()
            End If

            ' The driver is resolved twice from chofer_id: once as a usuario and once as a
            ' personal.
            objeto.ChoferUsuario = ResolverUsuarioOEntidad(objeto.chofer_id, lstUsuarios, lstEntHuerfanas)
            objeto.UsuarioResponsable = ResolverUsuarioOEntidad(objeto.usuario_responsable_id, lstUsuarios, lstEntHuerfanas)
            objeto.Chofer = ResolverPersonalOEntidad(objeto.chofer_id, Personales, lstEntHuerfanas, cachePersonal)
        Next
    End Sub

    ''' <summary>
    ''' Builds the personal in layers. It starts empty and copies matching entidad columns when that
    ''' entidad row was loaded. Then it applies dbTABLAS.Clone from the listed personal with the
    ''' same id, which runs last. The result is cached by id.
    ''' </summary>
    Private Function ResolverPersonalOEntidad(ByVal entidadId As Integer, ByVal lstPers As List(Of personal), ByVal lstEntHuerfanas As List(Of entidad),
                                               ByVal cache As Dictionary(Of Integer, personal)) As personal

        ' Ids of 0 or below get a fresh empty personal that is not cached.
        If entidadId <= 0 Then Return New personal()

        Dim cached As personal = Nothing
        If cache IsNot Nothing AndAlso cache.TryGetValue(entidadId, cached) Then
            Return cached
        End If

        Dim p As New personal()

        Dim ent = lstEntHuerfanas.Find(Function(e) e.id = entidadId)
        If ent IsNot Nothing Then
            CopiarCamposEntidadAPersonal(ent, p)
            p.Entidad = ent
            p.id = ent.id
        End If

        Dim existente = lstPers.Find(Function(u) u.id = entidadId)
        If existente IsNot Nothing Then
            dbTABLAS.Clone(existente, "personal", p)
        End If

        If cache IsNot Nothing Then cache(entidadId) = p
        Return p
    End Function

    ''' <summary>
    ''' Copies by reflection each entidad column from dbTABLAS.lstColumnas that is readable on the
    ''' source and writable, under the same name, on the target. Columns missing on either side are
    ''' skipped. EstadoFila is copied separately.
    ''' </summary>
    Private Shared Sub CopiarCamposEntidadAPersonal(ByVal origen As entidad, ByVal destino As personal)
        Dim colsEntidad = dbTABLAS.lstColumnas("entidad")

        For Each col In colsEntidad
            Dim propOrigen = origen.GetType().GetProperty(col.COLUMN_NAME)
            Dim propDestino = destino.GetType().GetProperty(col.COLUMN_NAME)

            If propOrigen IsNot Nothing AndAlso propOrigen.CanRead AndAlso
               propDestino IsNot Nothing AndAlso propDestino.CanWrite Then
                propDestino.SetValue(destino, propOrigen.GetValue(origen, Nothing), Nothing)
            End If
        Next

        destino.EstadoFila = origen.EstadoFila
    End Sub

    ''' <summary>
    ''' A known user is returned as the same instance held in the cached list. Otherwise it returns
    ''' a new usuario carrying the entidad and its id, or an empty one when no entidad row matched.
    ''' </summary>
    Private Function ResolverUsuarioOEntidad(ByVal entidadId As Integer, ByVal lstUsu As List(Of usuario), ByVal lstEntHuerfanas As List(Of entidad)) As usuario
        If entidadId <= 0 Then Return New usuario()

        Dim existente = lstUsu.Find(Function(u) u.id = entidadId)
        If existente IsNot Nothing Then Return existente

        Dim usuarioHuerfano As New usuario()
        Dim ent = lstEntHuerfanas.Find(Function(e) e.id = entidadId)

        If ent IsNot Nothing Then
            usuarioHuerfano.Entidad = ent
            usuarioHuerfano.id = ent.id
        End If

        Return usuarioHuerfano
    End Function

    ''' <summary>
    ''' Returning a sheet (despachar False) needs the "RETORNAR HOJA DE RUTA" permission; if that is
    ''' denied, nothing is updated and False is returned. Dispatching has no check and returns True,
    ''' and with enviarTrn the update uses the session transaction from getTrn.
    ''' </summary>
    Public Function ActualizarHojaRuta(HojaRuta As hoja_ruta, despachar As Boolean, Optional enviarTrn As Boolean = False) As Boolean
        Dim continuar As Boolean = True
        If despachar = False Then
            If (modPermisos.ClsPermisos.EstaAutorizadoPara(modEntities.ClsVariablesSesion.Instancia.Usuario, "RETORNAR HOJA DE RUTA", True, "", "Autorización para cambiar el estado de la hoja de ruta a despachada")) Then
                HojaRuta.UpdateDespachada(despachar)
            Else
                continuar = False
            End If
        Else
            If enviarTrn Then
                HojaRuta.UpdateDespachada(despachar, modEntities.ClsVariablesSesion.Instancia.getTrn)
            Else
                HojaRuta.UpdateDespachada(despachar)
            End If
        End If

        Return continuar
    End Function

    ''' <summary>
    ''' Has no declared return type, so callers get Object. That is a list of anonymous grouped rows
    ''' when any remito lines exist, otherwise the empty List(Of remito_linea).
    ''' </summary>
    Public Function ArmarHRC(listHRC As List(Of hoja_ruta_comprobante))
        Dim lstRemitosLinea As New List(Of remito_linea)
        For Each hrc In listHRC
            If hrc.remito_id > 0 Then
                lstRemitosLinea.AddRange((From rl In hrc.Remito.lst_RemitoLinea Select rl).ToList)
            End If
        Next
        ' vCargada is True only when every line in the group is loaded. Number, destination and
        ' zone are read from the group's first line, so its Remito, EntidadDestino and
        ' ClienteSucursal.Zona must be loaded.
        If lstRemitosLinea.Count > 0 Then
            ' One row per remito and bag. For example, three lines of remito 5 with bag 12 give
            ' vNroBolsa = 3 and RemProds = "RP12".
            Return (From clave In lstRemitosLinea
                    Group By clave.remito_id, clave.vNroCodBolsa Into grupo = Group
                    Select remito_id, vNroCodBolsa, vCargada = grupo.All(Function(l) l.vCargada), vNroBolsa = grupo.Count, RemProds = "RP" & vNroCodBolsa,
                        vRemitoNro = grupo.First.Remito.num_remito, vRemitoEntidadDestinoNombre = grupo.First.Remito.EntidadDestino.ApeyNom, vRemitoDireccionDestino = grupo.First.Remito.EntidadDestino.direccion, vRemitoZona = grupo.First.Remito.ClienteSucursal.Zona.nombre).ToList()
        End If
        Return lstRemitosLinea
    End Function

    ''' <summary>
    ''' Totals every line of every remito in lstRemitos per product into lstResumenProductos. For
    ''' example, remito 1 with 3 units of product 7 and remito 2 with 2 units give one summary with
    ''' totalSeleccionado 5 and remito ids {1, 2}. A remito with two lines of the same product adds
    ''' its id twice.
    ''' </summary>
    Public Sub AgregarRemitos()
        For Each _Rem As remito In lstRemitos
            For Each rLin As remito_linea In _Rem.lst_RemitoLinea
                Dim productoRes As resumen_producto = lstResumenProductos.Find(Function(pr) pr.id = rLin.producto_id)
                If productoRes Is Nothing Then
                    productoRes = New resumen_producto
                    productoRes.id = rLin.producto_id
                    productoRes.descripcion = rLin.Producto.descripcion
                    productoRes.totalSeleccionado = rLin.cantidad
                    productoRes.lstRemitosIdsAfectados.Add(_Rem.id)

                    ' Stock is fetched for the session's branch only the first time a product is
                    ' seen. The rows are appended to lstProductos, and the sums add every row in
                    ' that list for the product, including rows already there.
                    lstProductos.AddRange(producto_cantidad.getProductoCantidad(ClsVariablesSesion.Instancia.getConn, rLin.producto_id, ClsVariablesSesion.Instancia.Sucursal.id))
                    productoRes.cantidadEnStock = 0
                    productoRes.cantidadComprometida = 0
                    For Each _p In lstProductos
                        If _p.producto_id = productoRes.id Then
                            productoRes.cantidadEnStock += _p.v_CantidadEnStock
                            productoRes.cantidadComprometida += _p.v_CantidadComprometida
                        End If
                    Next

                    lstResumenProductos.Add(productoRes)
                Else
                    productoRes.totalSeleccionado += rLin.cantidad
                    productoRes.lstRemitosIdsAfectados.Add(_Rem.id)
                End If
            Next
        Next
    End Sub

End Class
