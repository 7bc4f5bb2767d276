Imports System.Reflection
Imports modEntities
Imports modLogistica
Imports Xunit

''' <summary>
''' Tests in the "db" xUnit collection run one at a time, sharing the session connection and the
''' open forms.
''' </summary>
<Collection("db")>
Public Class VariantesTests

    Private ReadOnly conn As MySql.Data.MySqlClient.MySqlConnection = ClsVariablesSesion.Instancia.getConn

    Private Shared Function Cod() As String
        ' The first 8 hex digits of a new GUID, in lower case, used for names and numbers that
        ' must not match other rows.
        Return Guid.NewGuid.ToString("N").Substring(0, 8)
    End Function

    Private Function Campo(sql As String, ParamArray p() As Object) As Object
        ' Passes p straight through as the query parameters, bound in order as @p0, @p1 and so on.
        Return EntidadBase.Escalar(sql, conn, Nothing, p)
    End Function

    Private Shared Sub Invocar(frm As Object, metodo As String, ParamArray args() As Object)
        ' Calls a non-public instance handler by name, as the control's event would. GetMethod
        ' returns Nothing for an unknown name, and Invoke on it then throws.
        frm.GetType.GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, args)
    End Sub

    ''' <summary>Runs accion on the first modal form of type T that disparar opens (then closes it if still open).</summary>
    Private Shared Sub Conducir(Of T As Form)(disparar As Action, accion As Action(Of T))
        ' hecho makes accion run only once, even though the timer keeps ticking while disparar's
        ' dialog is open.
        Dim hecho = False
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' Only a visible modal T counts, so forms of that type already
                                ' open but not modal are skipped.
                                Dim f = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible AndAlso x.Modal)
                                If f Is Nothing OrElse hecho Then Return
                                hecho = True
                                accion(f)
                                ' After accion, a form that is still visible is closed, so
                                ' disparar can return and the test does not hang.
                                If f.Visible Then f.Close()
                            End Sub
        tm.Start()
        Try
            disparar()
        Finally
            tm.Stop() : tm.Dispose()
        End Try
        ' Fails when disparar returned without such a dialog ever appearing.
        Assert.True(hecho)
    End Sub

    Private Function NuevaSucursalCliente(lat As Double, lng As Double, Optional zonaId As Integer = 0) As cliente_sucursal
        ' Builds the chain entity → client → client branch. The branch's punto holds the lat/lng
        ' given, which the map and zone tests read.
        Dim e As New entidad With {.ApeyNom = "Cliente " & Cod(), .direccion = "Calle 1"}
        e.Insert(conn, Nothing)
        Dim c As New cliente With {.ApeyNom = e.ApeyNom, .entidad_id = e.id}
        c.Insert(conn, Nothing)
        Dim cs As New cliente_sucursal With {.cliente_id = c.id, .zona_id = zonaId, .nombre = "Casa", .direccion = "Calle " & e.ApeyNom, .punto = New punto(lat, lng)}
        cs.Insert(conn, Nothing)
        Return cs
    End Function

    ''' <summary>A zone whose polygon is a square of side 0.02 around the point.</summary>
    Private Function NuevaZona(lat As Double, lng As Double) As zona
        Dim z As New zona With {.codigo = "V" & Cod(), .nombre = "Zona " & Cod()}
        z.Insert(conn, Nothing)
        ' Each corner adds ±0.01 to lat and lng. Around (-30.5, -63.5) the square spans -30.51 to
        ' -30.49 in latitude and -63.51 to -63.49 in longitude.
        Dim esquinas = {{-1, -1}, {-1, 1}, {1, 1}, {1, -1}}
        For i = 0 To 3
            EntidadBase.Ejecutar("INSERT INTO zona_punto (id, zona_id, latitud, longitud) VALUES (@p0, @p1, @p2, @p3)", conn, Nothing, i + 1, z.id, lat + esquinas(i, 0) * 0.01, lng + esquinas(i, 1) * 0.01)
        Next
        Return z
    End Function

    ''' <summary>A pending home-delivery order of branch 1 for the client branch, due today: one line per quantity given, each of a new product.</summary>
    Private Function NuevaOrden(cs As cliente_sucursal, ParamArray qtys() As Decimal) As orden_entrega
        ' The order and the invoice are tied to the client's entity, looked up from the client
        ' row.
        Dim entidadId = CInt(Campo("SELECT entidad_id FROM cliente WHERE id = @p0", cs.cliente_id))
        ' The invoice gives each order line an invoice line to point to.
        Dim f As New factura With {.entidad_id = entidadId, .cliente_sucursal_id = cs.id, .sucursal_id = 1, .fecha = Date.Today}
        f.Insert(conn, Nothing)
        Dim oe As New orden_entrega With {.entidad_id = entidadId, .nro_orden = "0001-" & Cod(), .sucursal_id = 1, .usuario_id = 1, .fechahora = Now, .fecha_entrega = Date.Today}
        oe.Insert(conn, Nothing)
        ' Each quantity gets a new product, so each summary row, one per product, belongs to this
        ' order alone. For example, NuevaOrden(cs, 3, 4) yields two rows with totals 3 and 4.
        For Each qty In qtys
            Dim p As New producto With {.descripcion = "Baldosa " & Cod()}
            p.Insert(conn, Nothing)
            Dim fl As New factura_linea With {.factura_id = f.id, .producto_id = p.id, .cantidad = qty, .descripcion = p.descripcion}
            fl.Insert(conn, Nothing)
            Call New orden_entrega_linea With {.orden_entrega_id = oe.id, .factura_linea_id = fl.id, .producto_id = p.id, .cantidad = qty, .descripcion = p.descripcion,
                                               .tipo_entrega = "ENTREGA A DOMICILIO", .fecha_entrega = Date.Today}.Insert(conn, Nothing)
        Next
        Return oe
    End Function

    Private Function NuevoVehiculo() As vehiculo
        ' "AB" plus the first 5 of the 8 hex digits, 7 characters in all.
        Dim v As New vehiculo With {.chapa = "AB" & Cod().Substring(0, 5), .pertenece = "PROPIO"}
        v.Insert(conn, Nothing)
        Return v
    End Function

    Private Function NuevoChofer() As personal
        Dim e As New entidad With {.ApeyNom = "Chofer " & Cod()}
        e.Insert(conn, Nothing)
        ' The personnel row reuses the entity's id and takes its category from the CHOFER row,
        ' looked up by name.
        Dim p As New personal With {.id = e.id, .personal_categoria_id = CInt(Campo("SELECT id FROM personal_categoria WHERE nombre = 'CHOFER'"))}
        p.Insert(conn, Nothing)
        Return p
    End Function

    Private Function Pendiente(oe As orden_entrega) As Boolean
        ' True when the pending home-delivery lines of branch 1, due between a far past bound and
        ' today, include one of this order.
        Return orden_entrega_linea.FillListByPendientes(conn, #1/1/1900#, Date.Today, 1, "ENTREGA A DOMICILIO", Nothing).Exists(Function(l) l.orden_entrega_id = oe.id)
    End Function

    ''' <summary>Ticks the order's row as a click on its check cell does.</summary>
    Private Shared Sub Tildar(frm As FrmHojaRutaCeramica, oe As orden_entrega)
        Dim fila = frm.dgvOE.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, orden_entrega).id = oe.id)
        ' The check cell is made current first, then the click handler runs with that cell's
        ' column and row. A second call unticks the order again.
        frm.dgvOE.CurrentCell = fila.Cells(frm.checkCol.Index)
        Invocar(frm, "dgvOE_CellClick", frm.dgvOE, New DataGridViewCellEventArgs(frm.checkCol.Index, fila.Index))
    End Sub

    Private Shared Sub SeleccionarRemito(frm As FrmHojaRutaCeramica, r As remito)
        Dim fila = frm.dgvRemitos.Rows.Cast(Of DataGridViewRow).First(Function(x) CType(x.DataBoundItem, remito).id = r.id)
        frm.dgvRemitos.CurrentCell = fila.Cells(0)
        ' The handler is called directly, because setting CurrentCell alone is not relied on to
        ' raise SelectionChanged.
        Invocar(frm, "dgvRemitos_SelectionChanged", frm.dgvRemitos, EventArgs.Empty)
    End Sub

    ''' <summary>A saved sheet of today made in FrmHojaRutaCeramica from the order given.</summary>
    Private Function HojaCeramica(oe As orden_entrega, v As vehiculo, ch As personal) As hoja_ruta
        ' A new sheet: vehicle and driver are chosen, the order is ticked, and Save is answered
        ' OK.
        Using frm As New FrmHojaRutaCeramica(ClsVariablesSesion.Instancia)
            frm.Show()
            frm.cbxVehiculo.SelectedValue = v.id
            frm.cbxChofer.SelectedValue = ch.id
            Tildar(frm, oe)
            ' The texts Responder returns are searched for the success message, and the form must
            ' close with DialogResult.OK.
            Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() frm.btnGuardar.PerformClick())
            Assert.Contains(vistos, Function(x) x.Contains("se ha guardado con éxito"))
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        ' The sheet is found back through the chain order line → pickup line → delivery-note line
        ' → note → sheet document. This also proves that saving made a delivery note for the
        ' order.
        Dim hrId = CInt(Campo("SELECT h.hoja_ruta_id FROM hoja_ruta_comprobante h JOIN remito_linea rl ON rl.remito_id = h.remito_id JOIN orden_entrega_retiro_linea r ON r.remito_linea_id = rl.id " &
                              "JOIN orden_entrega_linea l ON l.id = r.orden_entrega_linea_id WHERE l.orden_entrega_id = @p0", oe.id))
        Return EntidadBase.FillOne(Of hoja_ruta)("SELECT * FROM hoja_ruta WHERE id = @p0", conn, Nothing, hrId)
    End Function

    <Fact>
    Public Sub Alrero_lista_las_hojas_del_rango_y_muestra_visita_y_cliente_en_el_mapa()
        ' A fixed day, with the search range set to that day alone.
        Dim dia = New Date(2033, 2, 7)
        Dim cs = NuevaSucursalCliente(-31.3, -64.2)
        Dim hr = HojaRutaTests.NuevaHoja(dia, "L"c)
        Dim hrc As New hoja_ruta_comprobante With {.hoja_ruta_id = hr.id, .cliente_sucursal_id = cs.id}
        ' The visit's coordinates are stored as the extras visited_lat and visited_lng of the
        ' sheet document.
        hrc.setAdicional("visited_lat", "-31.35") : hrc.setAdicional("visited_lng", "-64.25")
        hrc.Insert(conn, Nothing)
        Using frm As New FrmHojaRutaAlrero
            frm.Show()
            frm.dtpDesde.Value = dia : frm.dtpHasta.Value = dia
            frm.btnBuscar.PerformClick()
            Assert.Equal({hr.nro}, frm.dgvHojasRuta.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, hoja_ruta).nro).ToArray)
            Assert.Equal(1, frm.dgvComprobantesHoja.RowCount)
            ' The last overlay holds 2 markers: the client branch at (-31.3, -64.2) and the visit
            ' at (-31.35, -64.25).
            Assert.Equal(2, frm.myMap.Overlays.Last.Markers.Count)
            Assert.Contains(frm.myMap.Overlays.Last.Markers, Function(m) m.Position.Lat = -31.35 AndAlso m.Position.Lng = -64.25)
        End Using
    End Sub

    <Fact>
    Public Sub Alrero_muestra_la_chapa_del_vehiculo_de_la_hoja()
        Dim dia = New Date(2033, 2, 9), v = NuevoVehiculo()
        Dim hr = HojaRutaTests.NuevaHoja(dia)
        hr.vehiculo_id = v.id : hr.Update(conn, Nothing)
        ' The vehicle cache is cleared so the grid can show the new vehicle's plate.
        ClsEnumerados.Instancia.lstVehiculo = Nothing
        Using frm = CType(Inicio.Abrir("FrmHojaRutaAlrero"), FrmHojaRutaAlrero)
            frm.Show()
            frm.dtpDesde.Value = dia : frm.dtpHasta.Value = dia
            frm.btnBuscar.PerformClick()
            ' The cell's FormattedValue is the plate, not the vehicle id.
            Assert.Equal(v.chapa, CStr(frm.dgvHojasRuta.Rows(0).Cells(frm.clmVehiculo.Index).FormattedValue))
        End Using
    End Sub

    <Fact>
    Public Sub Alrero_establece_la_ubicacion_y_la_zona_del_cliente_desde_la_visita()
        Dim dia = New Date(2033, 2, 8)
        ' The zone spans -30.51 to -30.49 and -63.51 to -63.49. The branch, at (-31.3, -64.2),
        ' lies outside it; the visit, at (-30.501, -63.502), lies inside.
        Dim z = NuevaZona(-30.5, -63.5)
        Dim cs = NuevaSucursalCliente(-31.3, -64.2)
        Dim hr = HojaRutaTests.NuevaHoja(dia)
        Dim hrc As New hoja_ruta_comprobante With {.hoja_ruta_id = hr.id, .cliente_sucursal_id = cs.id}
        hrc.setAdicional("visited_lat", "-30.501") : hrc.setAdicional("visited_lng", "-63.502")
        hrc.Insert(conn, Nothing)
        Using frm As New FrmHojaRutaAlrero
            frm.Show()
            frm.dtpDesde.Value = dia : frm.dtpHasta.Value = dia
            frm.btnBuscar.PerformClick()
            ' Making the document current and selected is what enables the set-location button.
            frm.dgvComprobantesHoja.CurrentCell = frm.dgvComprobantesHoja.Rows(0).Cells(0)
            frm.dgvComprobantesHoja.Rows(0).Selected = True
            Assert.True(frm.btnEstablecerUbicacion.Enabled)
            ' Yes answers the question that names the zone the branch will move to.
            Dim vistos = Dialogos.Responder(DialogResult.Yes, Sub() frm.btnEstablecerUbicacion.PerformClick())
            Assert.Contains(vistos, Function(x) x.Contains("Se actualizará a la zona " & z.nombre))
        End Using
        ' The branch takes the visit's point and the zone containing it.
        Assert.Equal(-30.501, CDbl(Campo("SELECT latitud FROM cliente_sucursal WHERE id = @p0", cs.id)))
        Assert.Equal(-63.502, CDbl(Campo("SELECT longitud FROM cliente_sucursal WHERE id = @p0", cs.id)))
        Assert.Equal(z.id, CInt(Campo("SELECT zona_id FROM cliente_sucursal WHERE id = @p0", cs.id)))
    End Sub

    <Fact>
    Public Sub Ceramica_arma_y_guarda_la_hoja_con_las_ordenes_tildadas()
        Dim oe = NuevaOrden(NuevaSucursalCliente(-31.4, -64.1), 5)
        Dim v = NuevoVehiculo(), ch = NuevoChofer()
        Using frm As New FrmHojaRutaCeramica(ClsVariablesSesion.Instancia)
            frm.Show()
            Tildar(frm, oe)
            ' The summary row for the order's product totals the ticked quantity, 5.
            Dim res = frm.dgvResumen.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, resumen_producto)).Single(Function(r) r.lstOrdenesEntregaIdsAfectadas.Contains(oe.id))
            Assert.Equal(5D, res.totalSeleccionado)
            Tildar(frm, oe)
            ' Unticking removes that product's row from the summary.
            Assert.Empty(frm.dgvResumen.Rows.Cast(Of DataGridViewRow).Where(Function(r) CType(r.DataBoundItem, resumen_producto).id = res.id))
        End Using
        Dim hr = HojaCeramica(oe, v, ch)
        Assert.Equal(v.id, hr.vehiculo_id)
        Assert.Equal(ch.id, hr.chofer_id)
        Assert.Equal(Date.Today, hr.fechahora.Date)
        ' The sheet's delivery-note lines add up to the ordered 5, and the order is no longer
        ' pending.
        Assert.Equal(5D, CDec(Campo("SELECT SUM(rl.cantidad) FROM hoja_ruta_comprobante h JOIN remito_linea rl ON rl.remito_id = h.remito_id WHERE h.hoja_ruta_id = @p0", hr.id)))
        Assert.False(Pendiente(oe))
    End Sub

    ''' <summary>The totals that the summary grid shows for the order's products, smallest first.</summary>
    Private Shared Function Resumen(frm As FrmHojaRutaCeramica, oe As orden_entrega) As Decimal()
        ' Sorting ascending makes {3, 4} comparisons independent of grid order.
        Return frm.dgvResumen.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, resumen_producto)).
            Where(Function(r) r.lstOrdenesEntregaIdsAfectadas.Contains(oe.id)).Select(Function(r) r.totalSeleccionado).OrderBy(Function(x) x).ToArray
    End Function

    <Fact>
    Public Sub Ceramica_una_zona_tildada_saca_las_ordenes_del_resumen_y_destildar_devuelve_la_linea_quitada()
        Dim z = NuevaZona(-29.6, -62.6)
        ' The zone cache is cleared so the grid of zones holds the new zone.
        ClsEnumerados.Instancia.lstZona = Nothing
        ' One order in the zone, with two lines of 3 and 4.
        Dim oe = NuevaOrden(NuevaSucursalCliente(-29.6, -62.6, z.id), 3, 4)
        Using frm As New FrmHojaRutaCeramica(ClsVariablesSesion.Instancia)
            frm.Show()
            Tildar(frm, oe)
            Assert.Equal({3D, 4D}, Resumen(frm, oe))
            ' Find 9: a zone click reloads the zone's orders unticked and takes them out of the summary.
            Dim filaZona = frm.dgvZonas.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, zona).id = z.id)
            frm.dgvZonas.CurrentCell = filaZona.Cells(frm.checkZonaCol.Index)
            Invocar(frm, "dgvZonas_CellClick", frm.dgvZonas, New DataGridViewCellEventArgs(frm.checkZonaCol.Index, filaZona.Index))
            Assert.Equal({oe.id}, frm.dgvOE.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, orden_entrega).id).ToArray)
            Assert.False(CBool(frm.dgvOE.Rows(0).Cells(frm.checkCol.Index).Value))
            Assert.Empty(Resumen(frm, oe))
            Tildar(frm, oe)
            Assert.Equal({3D, 4D}, Resumen(frm, oe))
            ' Find 12: after an untick and a tick, a line set to 0 leaves the order, and the next untick brings it back.
            Tildar(frm, oe) : Tildar(frm, oe)
            ' The line of 4 is made current, and the context menu's Opening handler runs as it
            ' would before the menu item is used.
            frm.dgvDetalleOE.CurrentCell = frm.dgvDetalleOE.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, orden_entrega_linea).cantidad = 4D).Cells(0)
            Invocar(frm, "cmsDetalle_Opening", frm.cmsDetalle, New ComponentModel.CancelEventArgs)
            ' FrmIngresar is answered with 0, setting that line's quantity to zero.
            Conducir(Of modFunciones.FrmIngresar)(Sub() frm.btnSeleccionarCantDetalle.PerformClick(),
                                                  Sub(ing)
                                                      ing.txtValor.Text = "0"
                                                      ing.btnAceptar.PerformClick()
                                                  End Sub)
            ' The zeroed line leaves the detail grid and the summary, leaving {3}.
            Assert.Equal(1, frm.dgvDetalleOE.RowCount)
            Assert.Equal({3D}, Resumen(frm, oe))
            ' An untick and a tick bring the line back with its quantity 4.
            Tildar(frm, oe) : Tildar(frm, oe)
            Assert.Equal(2, frm.dgvDetalleOE.RowCount)
            Assert.Equal({3D, 4D}, Resumen(frm, oe))
        End Using
    End Sub

    <Fact>
    Public Sub Ceramica_modifica_una_hoja_y_anula_su_remito()
        Dim oe = NuevaOrden(NuevaSucursalCliente(-31.4, -64.1), 2)
        Dim v2 = NuevoVehiculo()
        ' A saved sheet with a single delivery note, reopened for editing below.
        Dim hr = HojaCeramica(oe, NuevoVehiculo(), NuevoChofer())
        Dim rem_ = hr.lstHojaRutaComprobante.Single.Remito
        Using frm As New FrmHojaRutaCeramica(ClsVariablesSesion.Instancia, hr)
            frm.Show()
            ' Editing an existing sheet disables the date and shows its number.
            Assert.False(frm.dtpFecha.Enabled)
            Assert.Equal(hr.nro, frm.tbxNroHojaRuta.Text)
            Assert.Equal(1, frm.dgvRemitos.RowCount)
            frm.cbxVehiculo.SelectedValue = v2.id
            SeleccionarRemito(frm, rem_)
            ' The first removal is answered Cancel: one dialog appears and nothing is removed.
            Assert.Single(Dialogos.Responder(DialogResult.Cancel, Sub() frm.btnEliminarRemito.PerformClick()))
            ' Answered OK, the note is annulled, leaves the grid, and the order is pending again.
            Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() frm.btnEliminarRemito.PerformClick())
            Assert.Contains(vistos, Function(x) x.Contains(rem_.num_remito & " se ha anulado con éxito"))
            Assert.Equal(0, frm.dgvRemitos.RowCount)
            Assert.True(Pendiente(oe))
            ' Saving keeps the vehicle change while the annulled note is no longer in the sheet.
            Dialogos.Responder(DialogResult.OK, Sub() frm.btnGuardar.PerformClick())
        End Using
        Assert.True(CBool(Campo("SELECT anulado FROM remito WHERE id = @p0", rem_.id)))
        Assert.Equal(0L, CLng(Campo("SELECT COUNT(*) FROM hoja_ruta_comprobante WHERE remito_id = @p0", rem_.id)))
        Assert.Equal(v2.id, CInt(Campo("SELECT vehiculo_id FROM hoja_ruta WHERE id = @p0", hr.id)))
    End Sub

    <Fact>
    Public Sub Ceramica_agrega_remitos_de_otra_sucursal_y_excluye_uno()
        ' A branch with number 7; the branch cache is cleared so the dialog lists it.
        Dim suc As New sucursal With {.empresa_id = 1, .nro = 7, .nombre = "Depósito " & Cod(), .direccion = "Ruta 9"}
        suc.Insert(conn, Nothing)
        ClsEnumerados.Instancia.lst_Sucursal = Nothing
        Dim cs = NuevaSucursalCliente(-31.45, -64.15)
        Dim p As New producto With {.descripcion = "Cerámico " & Cod()}
        p.Insert(conn, Nothing)
        ' Two notes of that branch with quantities 1 and 2, both for the same product, giving 3 in
        ' the summary.
        Dim externos = Enumerable.Range(1, 2).Select(Function(i)
                                                         Dim r As New remito With {.num_remito = "0007-" & Cod(), .fecha = Date.Today, .tipo = "ENTREGA A DOMICILIO", .sucursal_id = suc.id,
                                                                                   .entidad_destino_id = CInt(Campo("SELECT entidad_id FROM cliente WHERE id = @p0", cs.cliente_id)), .cliente_sucursal_id = cs.id}
                                                         r.Insert(conn, Nothing)
                                                         Call New remito_linea With {.remito_id = r.id, .producto_id = p.id, .descripcion = p.descripcion, .cantidad = i}.Insert(conn, Nothing)
                                                         Return r
                                                     End Function).ToList
        Dim oe = NuevaOrden(cs, 1)
        Using frm As New FrmHojaRutaCeramica(ClsVariablesSesion.Instancia)
            frm.Show()
            frm.cbxVehiculo.SelectedValue = NuevoVehiculo().id
            Conducir(Of DlgRemitosParaHojaDeRuta)(Sub() frm.btnRemitosExternos.PerformClick(),
                                                  Sub(dlg)
                                                      Dim i = dlg.clbSucursales.Items.IndexOf(suc.v_EmpresaSucursal)
                                                      ' The dialog lists other branches but not the
                                                      ' session's own.
                                                      Assert.DoesNotContain(ClsVariablesSesion.Instancia.Sucursal.v_EmpresaSucursal, dlg.clbSucursales.Items.Cast(Of String))
                                                      dlg.clbSucursales.SetItemChecked(i, True)
                                                      ' The "today" link fills the grid with the two notes
                                                      ' dated today.
                                                      dlg.linklblHoy.GetType.GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dlg.linklblHoy, {New LinkLabelLinkClickedEventArgs(Nothing)})
                                                      Assert.Equal(2, dlg.dgvRemitos.RowCount)
                                                      ' Each note is ticked through its check cell's click
                                                      ' handler.
                                                      For Each fila As DataGridViewRow In dlg.dgvRemitos.Rows
                                                          dlg.dgvRemitos.CurrentCell = fila.Cells(dlg.checkRemitoCol.Index)
                                                          Invocar(dlg, "dgvRemitos_CellClick", dlg.dgvRemitos, New DataGridViewCellEventArgs(dlg.checkRemitoCol.Index, fila.Index))
                                                      Next
                                                      ' The mouse passing over the branch list and out again keeps the ticked notes.
                                                      Invocar(dlg.clbSucursales, "OnMouseLeave", EventArgs.Empty)
                                                      dlg.btnAgregarRemitos.PerformClick()
                                                  End Sub)
            Assert.Equal(2, frm.dgvRemitos.RowCount)
            ' Both notes are added, and the product totals 1 + 2 = 3.
            Assert.Equal(3D, frm.dgvResumen.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, resumen_producto)).Single(Function(r) r.id = p.id).totalSeleccionado)
            ' externos(1) is the note of quantity 2; excluding it leaves 1.
            SeleccionarRemito(frm, externos(1))
            Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() frm.btnEliminarRemito.PerformClick())
            Assert.Contains(vistos, Function(x) x.Contains("se ha éxcluido con éxito"))
            Assert.Equal(1D, frm.dgvResumen.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, resumen_producto)).Single(Function(r) r.id = p.id).totalSeleccionado)
            Tildar(frm, oe)
            Dialogos.Responder(DialogResult.OK, Sub() frm.btnGuardar.PerformClick())
        End Using
        ' The saved sheet holds externos(0) and the order's own note, 2 documents, and none for
        ' the excluded one.
        Dim hrId = CInt(Campo("SELECT hoja_ruta_id FROM hoja_ruta_comprobante WHERE remito_id = @p0", externos(0).id))
        Assert.Equal(0L, CLng(Campo("SELECT COUNT(*) FROM hoja_ruta_comprobante WHERE remito_id = @p0", externos(1).id)))
        Assert.Equal(2L, CLng(Campo("SELECT COUNT(*) FROM hoja_ruta_comprobante WHERE hoja_ruta_id = @p0", hrId)))
    End Sub

    <Fact>
    Public Sub Ceramica_muestra_en_el_mapa_las_sucursales_de_los_clientes()
        Dim cs = NuevaSucursalCliente(-31.42, -64.12)
        NuevaOrden(cs, 1)
        Using frm As New FrmHojaRutaCeramica(ClsVariablesSesion.Instancia)
            frm.Show()
            Dialogos.Responder(DialogResult.OK, Sub() frm.btnVerMapa.PerformClick())
            ' The private field Cls is read by reflection, and its list is reached late-bound.
            Dim cls = frm.GetType.GetField("Cls", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)
            Assert.Contains(CType(cls.lst_ClienteSucursal, List(Of cliente_sucursal)), Function(x) x.id = cs.id)
        End Using
    End Sub

    Private Function NuevoRemitoVNL(cs As cliente_sucursal, peso As Decimal) As remito
        ' One line of quantity 1 whose product weighs peso, so a note's weight equals peso.
        Dim p As New producto With {.descripcion = "Caja " & Cod(), .peso = peso}
        p.Insert(conn, Nothing)
        Dim r As New remito With {.num_remito = "0001-" & Cod(), .fecha = Date.Today, .pertenece = "VNL", .sucursal_id = 1, .cliente_sucursal_id = cs.id}
        r.Insert(conn, Nothing)
        Call New remito_linea With {.remito_id = r.id, .producto_id = p.id, .descripcion = p.descripcion, .cantidad = 1}.Insert(conn, Nothing)
        Return r
    End Function

    ''' <summary>The planner's grid row of the document.</summary>
    Private Shared Function FilaDe(frm As FrmHojaRutaGeolocalizacion, id As Integer) As DataGridViewRow
        ' id is read late-bound through CallByName, because the rows are remito or factura objects
        ' depending on the planner's mode.
        Return frm.dgvComprobantes.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(CallByName(r.DataBoundItem, "id", CallType.Get)) = id)
    End Function

    ''' <summary>Ticks (or unticks) the document's row as a click on its check cell does.</summary>
    Private Shared Sub TildarComprobante(frm As FrmHojaRutaGeolocalizacion, id As Integer)
        Dim fila = FilaDe(frm, id)
        frm.dgvComprobantes.CurrentCell = fila.Cells(frm.colCheck.Index)
        ' The same click handler, dgvRemitos_CellContentClick, serves both delivery notes and
        ' invoices.
        Invocar(frm, "dgvRemitos_CellContentClick", frm.dgvComprobantes, New DataGridViewCellEventArgs(frm.colCheck.Index, fila.Index))
    End Sub

    ''' <summary>FrmHojaRutaGeolocalizacion as FrmAdmHojaRutaBasica opens it (loadForm), shown.</summary>
    Private Shared Function AbrirPlanificador(frm As FrmHojaRutaGeolocalizacion) As FrmHojaRutaGeolocalizacion
        ' loadForm is given the form and True, and Show is called on what it returns.
        modPermisos.ClsPermisos.loadForm(frm, True).Show()
        Return frm
    End Function

    <Fact>
    Public Sub Planificador_VNL_reordena_por_cercania_y_guarda_la_hoja()
        ' Weights 30 and 20 add up to 50, half the vehicle's capacity of 100.
        Dim lejos = NuevoRemitoVNL(NuevaSucursalCliente(-31.5, -64.3), 30), cerca = NuevoRemitoVNL(NuevaSucursalCliente(-31.42, -64.19), 20)
        Dim chofer As New usuario With {.nombre = "Juan", .apellido = "Chofer " & Cod(), .roles = "CHOFER"}
        chofer.Insert(conn, Nothing)
        Dim v As New vehiculo With {.chapa = "PL" & Cod().Substring(0, 5), .pertenece = "PROPIO"}
        v.vAdicPeso = 100
        v.Insert(conn, Nothing)
        ClsEnumerados.Instancia.lst_Usuario = Nothing : ClsEnumerados.Instancia.lstVehiculo = Nothing
        Dim hrId As Integer
        Using frm = AbrirPlanificador(New FrmHojaRutaGeolocalizacion("VNL"))
            ' Choosing the driver may raise a dialog, which is answered OK.
            Dialogos.Responder(DialogResult.OK, Sub() frm.cbxChofer.SelectedValue = chofer.id)
            frm.cbxVehiculo.SelectedValue = v.id
            ' Reordering ticks the stops and puts the nearer note first in visit order.
            frm.btnReordenarHR.PerformClick()
            Dim mios = frm.dgvComprobantes.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, remito)).Where(Function(r) r.id = cerca.id OrElse r.id = lejos.id).ToList
            Assert.True(mios.All(Function(r) r.v_Seleccionada))
            Assert.Equal(cerca.id, mios.OrderBy(Function(r) r.vAdicOrdenVisita).First.id)
            Dim fila = frm.dgvComprobantes.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, remito).id = cerca.id)
            Assert.Equal({cerca.num_remito, cerca.ClienteSucursal.vClienteProveedorApeyNom, cerca.ClienteSucursal.direccion}, {frm.colNroComprobante, frm.colCliente, frm.colDomicilio}.Select(Function(c) CStr(fila.Cells(c.Index).FormattedValue)))
            Assert.Equal(1D, Decimal.Parse(CStr(fila.Cells(frm.colCantProd.Index).FormattedValue)))
            ' After a reset, the far note is ticked first, so the near note ends up second in
            ' visit order.
            frm.btnReiniciarHR.PerformClick()
            TildarComprobante(frm, lejos.id)
            TildarComprobante(frm, cerca.id)
            ' The label reads weight then "Kg (percent%)"; 50.00 is formatted with the current
            ' culture, as the form formats it.
            Assert.Equal(50D, Decimal.Parse(frm.lblInfoTotalPeso.Text.Split("K"c)(0)))
            Assert.EndsWith($"Kg ({50.00D}%)", frm.lblInfoTotalPeso.Text)
            Assert.Contains(Dialogos.Responder(DialogResult.OK, Sub() frm.btnVerDetalle.PerformClick()), Function(x) x.StartsWith("Detalle Líneas Comprobante"))
            Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
            Assert.Contains(vistos, Function(x) x.Contains("se guardó correctamente"))
        End Using
        hrId = CInt(Campo("SELECT hoja_ruta_id FROM hoja_ruta_comprobante WHERE remito_id = @p0", cerca.id))
        Assert.Equal(lejos.id, CInt(Campo("SELECT remito_id FROM hoja_ruta_comprobante WHERE hoja_ruta_id = @p0 AND remito_id <> @p1", hrId, cerca.id)))
        Assert.Equal(chofer.id, CInt(Campo("SELECT chofer_id FROM hoja_ruta WHERE id = @p0", hrId)))
        Assert.Equal(v.id, CInt(Campo("SELECT vehiculo_id FROM hoja_ruta WHERE id = @p0", hrId)))
        ' Saving stores each note's visit order; cerca, ticked second, has 2.
        Assert.Equal(2, EntidadBase.FillOne(Of remito)("SELECT * FROM remito WHERE id = @p0", conn, Nothing, cerca.id).vAdicOrdenVisita)
    End Sub

    <Fact>
    Public Sub Planificador_de_facturas_modifica_la_hoja_cambiando_sus_comprobantes()
        Dim cs = NuevaSucursalCliente(-31.41, -64.18)
        Dim ent = CInt(Campo("SELECT entidad_id FROM cliente WHERE id = @p0", cs.cliente_id))
        Dim facturas = Enumerable.Range(1, 2).Select(Function(i)
                                                         Dim f As New factura With {.entidad_id = ent, .cliente_sucursal_id = cs.id, .sucursal_id = 1, .usuario_id = 1, .tipo = "B", .fecha = Date.Today, .nro_factura = "0001-" & Cod()}
                                                         f.Insert(conn, Nothing)
                                                         Call New factura_linea With {.factura_id = f.id, .descripcion = "Producto", .cantidad = 1, .precio = 10}.Insert(conn, Nothing)
                                                         Return f
                                                     End Function).ToList
        Dim hr = HojaRutaTests.NuevaHoja(Date.Today)
        Call New hoja_ruta_comprobante With {.hoja_ruta_id = hr.id, .factura_id = facturas(0).id, .cliente_sucursal_id = cs.id}.Insert(conn, Nothing)
        hr = EntidadBase.FillOne(Of hoja_ruta)("SELECT * FROM hoja_ruta WHERE id = @p0", conn, Nothing, hr.id)
        Using frm = AbrirPlanificador(New FrmHojaRutaGeolocalizacion(hr, "FACTURA"))
            ' The number box shows the 8 characters of nro that follow its first 5.
            Assert.Equal(hr.nro.Substring(5, 8), frm.txtNumero.Text)
            ' The first invoice is unticked and the second ticked, so the saved sheet holds only
            ' the second.
            TildarComprobante(frm, facturas(0).id)
            TildarComprobante(frm, facturas(1).id)
            Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
        End Using
        Assert.Equal(facturas(1).id, CInt(Campo("SELECT factura_id FROM hoja_ruta_comprobante WHERE hoja_ruta_id = @p0", hr.id)))
    End Sub

    <Fact>
    Public Sub Planificador_de_facturas_muestra_cliente_domicilio_zona_y_cantidad()
        Dim z As New zona With {.codigo = "V" & Cod(), .nombre = "Zona " & Cod()}
        z.Insert(conn, Nothing)
        ' The cache of all zones is cleared so the grid can show the new zone's name.
        ClsEnumerados.Instancia.lstZonaTodas = Nothing
        Dim f = HojaRutaTests.NuevaFactura(z.id, 3)
        Using frm = AbrirPlanificador(New FrmHojaRutaGeolocalizacion("FACTURA"))
            Dim fila = frm.dgvComprobantes.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, factura).id = f.id)
            Assert.Equal({f.Entidad.ApeyNom, "Calle 1 nro 10", z.nombre}, {frm.colCliente, frm.colDomicilio, frm.colZona}.Select(Function(c) CStr(fila.Cells(c.Index).FormattedValue)))
            Assert.Equal(3D, Decimal.Parse(CStr(fila.Cells(frm.colCantProd.Index).FormattedValue)))
        End Using
    End Sub

    ''' <summary>The Orden each invoice shows in the planner's grid (0 when it is not there).</summary>
    Private Shared Function OrdenesEnGrilla(frm As FrmHojaRutaGeolocalizacion, fs As IEnumerable(Of factura)) As Integer()
        Dim filas = frm.dgvComprobantes.Rows.Cast(Of DataGridViewRow).ToList
        ' Parses the Orden cell's displayed text. A missing row gives Nothing and falls back to 0.
        Return fs.Select(Function(f) CInt(If(filas.FirstOrDefault(Function(r) CType(r.DataBoundItem, factura).id = f.id)?.Cells(frm.colOrden.Index).FormattedValue, 0))).ToArray
    End Function

    <Fact>
    Public Sub Planificador_guarda_la_hoja_nueva_queda_listo_y_al_modificarla_guarda_el_orden_que_muestra()
        Dim fs = Enumerable.Range(0, 4).Select(Function(i) HojaRutaTests.NuevaFactura()).ToList
        Using frm = AbrirPlanificador(New FrmHojaRutaGeolocalizacion("FACTURA"))
            ' Three of the four invoices are ticked and saved as a new sheet.
            fs.Take(3).ToList.ForEach(Sub(f) TildarComprobante(frm, f.id))
            Dim nro = frm.txtNumero.Text
            Assert.Contains(Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick()), Function(x) x.Contains("se guardó correctamente"))
            ' Ready for the next sheet: the next number, the saved invoices gone, the rest unticked.
            Assert.True(frm.Visible)
            ' After saving, the form stays open with the next number and no invoice holding an
            ' order, and the unsaved invoice is still listed.
            Assert.Equal(CInt(nro) + 1, CInt(frm.txtNumero.Text))
            Assert.Equal({0, 0, 0, 0}, OrdenesEnGrilla(frm, fs))
            Assert.Contains(frm.dgvComprobantes.Rows.Cast(Of DataGridViewRow), Function(r) CType(r.DataBoundItem, factura).id = fs(3).id)
        End Using
        Dim hrId = CInt(Campo("SELECT hoja_ruta_id FROM hoja_ruta_comprobante WHERE factura_id = @p0", fs(0).id))
        ' Opening a saved sheet may raise dialogs, which are answered OK.
        Dim abrir = Function()
                        Dim f As FrmHojaRutaGeolocalizacion = Nothing
                        Dialogos.Responder(DialogResult.OK, Sub() f = AbrirPlanificador(New FrmHojaRutaGeolocalizacion(EntidadBase.FillOne(Of hoja_ruta)("SELECT * FROM hoja_ruta WHERE id = @p0", conn, Nothing, hrId), "FACTURA")))
                        Return f
                    End Function
        Using frm = abrir()
            ' The sheet reopens with the saved orders 1, 2, 3.
            Assert.Equal({1, 2, 3}, OrdenesEnGrilla(frm, fs.Take(3)))
            TildarComprobante(frm, fs(1).id)
            ' Unticking the middle invoice sets it to 0, and the third moves up from 3 to 2.
            Assert.Equal({1, 0, 2}, OrdenesEnGrilla(frm, fs.Take(3)))
            Assert.Contains(Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick()), Function(x) x.Contains("se guardó correctamente"))
            ' Saving a modified sheet closes the form, unlike saving a new one.
            Assert.False(frm.Visible)
        End Using
        Using frm = abrir()
            Assert.Equal({1, 0, 2}, OrdenesEnGrilla(frm, fs.Take(3)))
        End Using
        Assert.Equal({1, 0, 2}, fs.Take(3).Select(Function(f) factura.FillById(f.id, conn).vAdicOrdenVisita))
    End Sub

    <Fact>
    Public Sub Planificador_toma_el_orden_tecleado_en_la_grilla()
        Dim fs = Enumerable.Range(0, 3).Select(Function(i) HojaRutaTests.NuevaFactura()).ToList
        Using frm = AbrirPlanificador(New FrmHojaRutaGeolocalizacion("FACTURA"))
            fs.ForEach(Sub(f) TildarComprobante(frm, f.id))
            Assert.Equal({1, 2, 3}, OrdenesEnGrilla(frm, fs))
            ' Typing 1 on the third invoice gives it 1, and the first, which held 1, takes 3; the
            ' second keeps 2.
            TeclearOrden(frm, fs(2).id, "1")
            Assert.Equal({3, 2, 1}, OrdenesEnGrilla(frm, fs))
        End Using
    End Sub

    ''' <summary>Types the order in the document's Orden cell and presses Enter, which goes to the next row.</summary>
    Private Shared Sub TeclearOrden(frm As FrmHojaRutaGeolocalizacion, id As Integer, orden As String)
        Dim g = frm.dgvComprobantes
        Dim fila = FilaDe(frm, id)
        g.CurrentCell = fila.Cells(frm.colOrden.Index)
        g.BeginEdit(True)
        g.EditingControl.Text = orden
        g.EndEdit()
        ' Leaving the row, wrapping to the first row at the end through Mod, commits the typed
        ' value as Enter would. DoEvents lets queued messages run before the assertions.
        g.CurrentCell = g.Rows((fila.Index + 1) Mod g.RowCount).Cells(frm.colOrden.Index)
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub Planificador_un_orden_mayor_que_las_paradas_va_al_ultimo_lugar_y_el_propio_no_cambia_nada()
        Dim fs = Enumerable.Range(0, 3).Select(Function(i) HojaRutaTests.NuevaFactura()).ToList
        Using frm = AbrirPlanificador(New FrmHojaRutaGeolocalizacion("FACTURA"))
            fs.ForEach(Sub(f) TildarComprobante(frm, f.id))
            TeclearOrden(frm, fs(0).id, "9")
            ' An order of 9, above the 3 stops, sends the first invoice last (3), and the others
            ' move up to 1 and 2.
            Assert.Equal({3, 1, 2}, OrdenesEnGrilla(frm, fs))
            TeclearOrden(frm, fs(1).id, "1")
            ' Typing its own order again, 1 on the second invoice, changes nothing.
            Assert.Equal({3, 1, 2}, OrdenesEnGrilla(frm, fs))
            Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
        End Using
        Assert.Equal({3, 1, 2}, fs.Select(Function(f) factura.FillById(f.id, conn).vAdicOrdenVisita))
    End Sub

    <Fact>
    Public Sub Planificador_redibuja_en_el_mapa_la_sucursal_y_las_paradas_tildadas()
        ' Three branches at latitudes -31.40, -31.41 and -31.42; / in Visual Basic divides as
        ' Double.
        Dim rs = Enumerable.Range(0, 3).Select(Function(i) NuevoRemitoVNL(NuevaSucursalCliente(-31.4 - i / 100, -64.2), 1)).ToList
        Using frm = AbrirPlanificador(New FrmHojaRutaGeolocalizacion("VNL"))
            rs.ForEach(Sub(r) TildarComprobante(frm, r.id))
            TeclearOrden(frm, rs(2).id, "1")
            TildarComprobante(frm, rs(1).id)
            Dim lat = Function(r As remito) r.ClienteSucursal.punto.latitud
            ' After the edits the map shows the session branch plus the stops still ticked, rs(0)
            ' and rs(2); latitudes are sorted for the comparison.
            Assert.Equal({ClsVariablesSesion.Instancia.Sucursal.latitud, lat(rs(0)), lat(rs(2))}.OrderBy(Function(x) x), frm.myMap.Overlays.Distinct.SelectMany(Function(o) o.Markers).Select(Function(m) m.Position.Lat).OrderBy(Function(x) x))
        End Using
    End Sub

    <Fact>
    Public Sub Planificador_modifica_la_hoja_con_su_chofer_y_la_parada_quitada_queda_en_cero()
        Dim chofer As New usuario With {.nombre = "Ana", .apellido = "Chofer " & Cod(), .roles = "CHOFER"}
        chofer.Insert(conn, Nothing)
        ' The driver first in the list has no zone.
        Call New usuario With {.nombre = "Sin zona", .apellido = "0" & Cod(), .roles = "CHOFER"}.Insert(conn, Nothing)
        Dim z As New zona With {.codigo = "C" & Cod(), .nombre = "Zona " & Cod(), .usuario_chofer_id = chofer.id}
        z.Insert(conn, Nothing)
        Dim fs = Enumerable.Range(0, 2).Select(Function(i) HojaRutaTests.NuevaFactura(z.id)).ToList
        ' User and zone caches are cleared so the new driver and zone are visible to the form.
        ClsEnumerados.Instancia.lst_Usuario = Nothing : ClsEnumerados.Instancia.lstZona = Nothing : ClsEnumerados.Instancia.lstZonaTodas = Nothing
        Using frm = AbrirPlanificador(New FrmHojaRutaGeolocalizacion("FACTURA"))
            frm.cbxChofer.SelectedValue = chofer.id
            fs.ForEach(Sub(f) TildarComprobante(frm, f.id))
            Dialogos.Responder(DialogResult.OK, Sub() frm.btnAceptar.PerformClick())
        End Using
        Dim hrId = CInt(Campo("SELECT hoja_ruta_id FROM hoja_ruta_comprobante WHERE factura_id = @p0", fs(0).id))
        Dim frm2 As FrmHojaRutaGeolocalizacion = Nothing
        ' Reopening the saved sheet raises no dialog, and the driver saved with it is selected.
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() frm2 = AbrirPlanificador(New FrmHojaRutaGeolocalizacion(EntidadBase.FillOne(Of hoja_ruta)("SELECT * FROM hoja_ruta WHERE id = @p0", conn, Nothing, hrId), "FACTURA")))
        Using frm2
            Assert.Empty(vistos)
            Assert.Equal(chofer.id, CInt(frm2.cbxChofer.SelectedValue))
            Dim g = frm2.dgvComprobantes
            Dim fila = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, factura).id = fs(0).id)
            ' Real mouse events are sent at the centre of the check cell through DataGridView's
            ' protected OnMouse methods.
            Dim rc = g.GetCellDisplayRectangle(frm2.colCheck.Index, fila.Index, False)
            Dim pt = New Point(rc.X + rc.Width \ 2, rc.Y + rc.Height \ 2)
            For Each m In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                GetType(DataGridView).GetMethod(m, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0)})
            Next
            Application.DoEvents()
            ' Unticking the first stop leaves it 0, and the other stop keeps 1.
            Assert.Equal({0, 1}, OrdenesEnGrilla(frm2, fs))
            Dialogos.Responder(DialogResult.OK, Sub() frm2.btnAceptar.PerformClick())
        End Using
        Assert.Equal({0, 1}, fs.Select(Function(f) factura.FillById(f.id, conn).vAdicOrdenVisita))
    End Sub

    <Fact>
    Public Sub Planificador_quitar_la_ultima_parada_con_orden_cero_no_corre_las_demas()
        Dim rs = Enumerable.Range(0, 3).Select(Function(i) NuevoRemitoVNL(NuevaSucursalCliente(-31.4 - i / 100, -64.2), 1)).ToList
        Using frm = AbrirPlanificador(New FrmHojaRutaGeolocalizacion("VNL"))
            rs.ForEach(Sub(r) TildarComprobante(frm, r.id))
            Assert.Equal({1, 2, 3}, rs.Select(Function(r) frm.dgvComprobantes.Rows.Cast(Of DataGridViewRow).Select(Function(x) CType(x.DataBoundItem, remito)).First(Function(x) x.id = r.id).vAdicOrdenVisita))
            Dim fila = frm.dgvComprobantes.Rows.Cast(Of DataGridViewRow).First(Function(x) CType(x.DataBoundItem, remito).id = rs(2).id)
            frm.dgvComprobantes.CurrentCell = fila.Cells(frm.colOrden.Index)
            ' SelectionChanged is raised before the value changes, so the form works with this row
            ' as the current one.
            Invocar(frm, "dgvRemitos_SelectionChanged", frm.dgvComprobantes, EventArgs.Empty)
            fila.Cells(frm.colOrden.Index).Value = 0
            Dim lst = frm.dgvComprobantes.Rows.Cast(Of DataGridViewRow).Select(Function(x) CType(x.DataBoundItem, remito)).ToList
            ' Setting 0 on the last stop leaves the others at 1 and 2 and unticks that stop.
            Assert.Equal({1, 2, 0}, rs.Select(Function(r) lst.First(Function(x) x.id = r.id).vAdicOrdenVisita))
            Assert.False(lst.First(Function(x) x.id = rs(2).id).v_Seleccionada)
        End Using
    End Sub

End Class
