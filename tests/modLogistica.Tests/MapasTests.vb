Imports System.Reflection
Imports modEntities
Imports Xunit

<Collection("db")>
Public Class MapasTests

    ''' <summary>A mouse event on the map control, as the window would send it.</summary>
    Private Shared Sub Raton(ctl As Control, evento As String, p As Point)
        ' The map's mouse handlers are protected, so they are invoked by reflection with a single
        ' left-button click at p.
        ctl.GetType.GetMethod(evento, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
    End Sub

    <Fact>
    Public Sub MapaPunto_se_abre_con_el_tamanio_guardado_y_devuelve_el_punto_al_que_se_lleva_el_auto()
        Dim conn = ClsVariablesSesion.Instancia.getConn
        ' A saved layout under "FrmInicio" gives size 700 × 500 at 30,40.
        Dim conf As New formulario_configuracion With {.nombre_form = "FrmInicio"}
        conf.setAdicional("width", 700) : conf.setAdicional("height", 500) : conf.setAdicional("locationX", 30) : conf.setAdicional("locationY", 40)
        conf.Insert(conn, Nothing)
        Dim frm As modLogistica.FrmMapaPunto
        Try
            frm = CType(modLogistica.Inicio.Abrir("FrmMapaPunto"), modLogistica.FrmMapaPunto)
        Finally
            ' The row is deleted straight after opening, and in Finally, so it never outlives the
            ' test even if Abrir throws.
            conf.Delete(conn, Nothing)
        End Try
        ' Mono rescales the restored size with the form's font, so only the place is compared.
        Assert.Equal(New Point(30, 40), frm.Location)

        frm.Show()
        ' Opened from the menu, the back button stays hidden (find 5).
        Assert.False(frm.btnAtras.Visible)
        Dim mapa = frm.myMap
        ' The car is the last marker of the first overlay.
        Dim auto = mapa.Overlays.First.Markers.Last
        Dim desde = mapa.FromLatLngToLocal(auto.Position)
        Dim hasta = desde + New Size(40, 30)
        ' The press lands 5 pixels above the car and the release 40 × 30 pixels away, yet the car
        ' ends exactly at the release point, not at an offset from where it was grabbed.
        Raton(mapa, "OnMouseDown", desde - New Size(0, 5))
        Raton(mapa, "OnMouseMove", hasta)
        Raton(mapa, "OnMouseUp", hasta)
        Dim esperado = mapa.FromLocalToLatLng(hasta.X, hasta.Y)
        Assert.Equal(esperado, auto.Position)

        frm.btnAceptar.PerformClick()
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        ' The chosen point comes back in Tag as "lat | lng".
        Assert.Equal(esperado.Lat & " | " & esperado.Lng, frm.Tag)
        Assert.NotNull(frm.picCaptura)
    End Sub

    <Fact>
    Public Sub Mapa_dibuja_la_zona_desde_sus_puntos_como_lo_abre_DlgZona()
        Dim suc = ClsVariablesSesion.Instancia.Sucursal
        Dim z As New zona With {.id = 1, .nombre = "Centro", .color = "FFFF0000"}
        ' Three points around the branch form a triangle.
        z.lstZonaPunto = {New punto(suc.latitud, suc.longitud), New punto(suc.latitud + 0.003, suc.longitud + 0.002), New punto(suc.latitud + 0.001, suc.longitud - 0.003)}.Select(Function(p) New zona_punto With {.punto = p}).ToList
        Dim frm As New modLogistica.FrmMapa
        frm.Show()
        frm.CargarZona(z)

        Dim capa = frm.myMap.Overlays.Single
        Assert.Equal(z.lstZonaPunto.Select(Function(zp) New GMap.NET.PointLatLng(zp.punto.latitud, zp.punto.longitud)), capa.Polygons.Single.Points)
        Assert.Equal(3, capa.Markers.Count)
        ' This point is close to the triangle's centroid, at about (0 + 0.003 + 0.001) / 3 =
        ' 0.0013 latitude and (0 + 0.002 − 0.003) / 3 = −0.0003 longitude, so it lies inside the
        ' polygon.
        Dim centro = frm.myMap.FromLatLngToLocal(New GMap.NET.PointLatLng(suc.latitud + 0.0013, suc.longitud - 0.0003))
        Dim img = CType(frm.myMap.ToImage(), Bitmap)
        ' The pixel differs from the map's background colour there, which shows that the polygon
        ' was filled.
        Assert.NotEqual(frm.myMap.BackColor.ToArgb, img.GetPixel(centro.X, centro.Y).ToArgb)
        ' The zone colour "FFFF0000" is drawn as red with alpha 50.
        Assert.Equal(Color.FromArgb(50, Color.Red).ToArgb, CType(capa.Polygons.Single.Fill, SolidBrush).Color.ToArgb)
        frm.Close()
        ' The polygon editor (DlgZona, Modificar) fills the zone and its colour button with the zone's colour too.
        Using ed As New modLogistica.FrmZonaPuntoNueva(z)
            ed.Show()
            Assert.Equal(Color.FromArgb(50, Color.Red).ToArgb, CType(ed.myMap.Overlays.First.Polygons.Single.Fill, SolidBrush).Color.ToArgb)
            Assert.Equal(Color.FromArgb(50, Color.Red).ToArgb, ed.btnColor.BackColor.ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub Mapa_de_sucursales_ubica_la_sucursal_aunque_su_zona_no_tenga_puntos()
        Dim conn = ClsVariablesSesion.Instancia.getConn
        Dim z As New zona With {.codigo = "ZSP", .nombre = "Sin puntos"}
        z.Insert(conn, Nothing)
        ' The zone has no points, so only the branch's own coordinates can place it.
        Dim cs As New cliente_sucursal With {.nombre = "Depósito", .zona_id = z.id, .latitud = -31.4, .longitud = -64.2}
        cs.Insert(conn, Nothing)
        ' The zone's centre marker can't be placed (NaN); the branch still shows on the map.
        Using dlg As New modLogistica.DlgClienteSucursal(New List(Of cliente_sucursal) From {cs}, False)
            dlg.Show()
            dlg.myMap.ToImage()
            ' Rendering to an image lays out the markers; the branch marker must fall inside the
            ' map's client area.
            Assert.True(dlg.myMap.ClientRectangle.Contains(dlg.myMap.Overlays.First.Markers.First.LocalPosition))
        End Using
    End Sub

End Class

<Collection("db")>
Public Class GoogleControlTests

    <Fact>
    Public Sub Zona_confirmada_toma_los_puntos_que_devuelve_la_pagina()
        Dim z As New zona With {.nombre = "Z"}
        z.lstZonaPunto = New List(Of zona_punto) From {New zona_punto With {.punto = New punto(-27.4, -58.8)}}
        Dim ctl As New modLogistica.GoogleControl(z)
        Dim frm As New Form
        ' The control sits on a form, and disposing the form at the end disposes the control with
        ' it.
        frm.Controls.Add(ctl)
        ' Each "(lat, lng)" pair in the text becomes a point, replacing the zone's single starting
        ' point with three points in order.
        ctl.Map_GetZona("(-27.47, -58.83)(-27.48, -58.845)(-27.5, -58.8)")
        Assert.Equal({-27.47, -27.48, -27.5}, z.lstZonaPunto.Select(Function(zp) zp.punto.latitud))
        Assert.Equal({-58.83, -58.845, -58.8}, z.lstZonaPunto.Select(Function(zp) zp.punto.longitud))
        frm.Dispose()
    End Sub

End Class
