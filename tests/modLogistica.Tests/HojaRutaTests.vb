Imports modEntities
Imports Xunit

<Collection("db")>
Partial Public Class HojaRutaTests

    Private Shared ReadOnly Conn As Func(Of MySql.Data.MySqlClient.MySqlConnection) = Function() ClsVariablesSesion.Instancia.getConn

    ''' <summary>A sheet of the day given, in the state given ("N" new, "D" dispatched, "L" settled).</summary>
    Friend Shared Function NuevaHoja(fecha As Date, Optional estado As Char = "N"c) As hoja_ruta
        Dim hr As New hoja_ruta With {.nro = "0001-" & Guid.NewGuid.ToString("N").Substring(0, 8), .fechahora = fecha.Date.AddHours(10), .sucursal_id = 1}
        If estado = "D"c OrElse estado = "L"c Then hr.despachada = fecha
        If estado = "L"c Then hr.liquidada = fecha
        hr.Insert(Conn(), Nothing)
        Return hr
    End Function

    <Fact>
    Public Sub Buscar_hojas_filtra_por_estado_en_ambas_formas_de_nombrarlo()
        Dim dia = New Date(2031, 3, 4)
        Dim nueva = NuevaHoja(dia), despachada = NuevaHoja(dia, "D"c), liquidada = NuevaHoja(dia, "L"c)
        Dim cls As New ClsHojaRuta
        cls.CargarHojas(dia, dia, New List(Of String) From {"nuevas"})
        Assert.Equal({nueva.id}, cls.lstHojaRuta.Select(Function(h) h.id).ToArray)
        cls.CargarHojas(dia, dia, New List(Of String) From {"DESPACHADA", "LIQUIDADA"}, False)
        Assert.Equal({despachada.id, liquidada.id}.OrderBy(Function(x) x), cls.lstHojaRuta.Select(Function(h) h.id).OrderBy(Function(x) x))
        cls.CargarHojas(dia, dia, New List(Of String) From {"todas"})
        Assert.Equal(3, cls.lstHojaRuta.Count)
    End Sub

    <Fact>
    Public Sub Retornar_una_hoja_despachada_sin_permiso_no_la_cambia()
        Dim hr = NuevaHoja(New Date(2031, 3, 5))
        Dim cls As New ClsHojaRuta
        Assert.True(cls.ActualizarHojaRuta(hr, True))
        Dim u = ClsVariablesSesion.Instancia.Usuario
        u.superusuario = False
        Dim vistos As List(Of String)
        Try
            vistos = Dialogos.Responder(DialogResult.OK, Sub() Assert.False(cls.ActualizarHojaRuta(hr, False)))
        Finally
            u.superusuario = True
        End Try
        Assert.Contains(vistos, Function(v) v.Contains("RETORNAR HOJA DE RUTA"))
        Assert.True(hoja_ruta.FillListByFilters(hr.fechahora, hr.fechahora, New List(Of String) From {"despachadas"}, Conn()).Exists(Function(h) h.id = hr.id))
    End Sub


    ''' <summary>An invoice of today for a new client branch of the zone, with one line of the quantity given.</summary>
    Friend Shared Function NuevaFactura(Optional zonaId As Integer = 0, Optional cantidad As Decimal = 2) As factura
        Dim ent As New entidad With {.ApeyNom = "Cliente " & Guid.NewGuid.ToString("N").Substring(0, 6), .direccion = "Calle 1"}
        ent.Insert(Conn(), Nothing)
        Dim cli As New cliente With {.entidad_id = ent.id, .ApeyNom = ent.ApeyNom}
        cli.Insert(Conn(), Nothing)
        Dim cs As New cliente_sucursal With {.cliente_id = cli.id, .zona_id = zonaId, .nombre = "Casa", .direccion = "Calle 1 nro 10"}
        cs.Insert(Conn(), Nothing)
        Dim f As New factura With {.entidad_id = ent.id, .cliente_sucursal_id = cs.id, .sucursal_id = 1, .usuario_id = 1, .tipo = "B", .fecha = Date.Today,
                                   .nro_factura = "0001-" & Guid.NewGuid.ToString("N").Substring(0, 8)}
        f.Insert(Conn(), Nothing)
        Call New factura_linea With {.factura_id = f.id, .descripcion = "Producto", .cantidad = cantidad, .precio = 100}.Insert(Conn(), Nothing)
        Return f
    End Function

    ''' <summary>Runs a handler of the form (handlers are private), as the control would.</summary>
    Friend Shared Sub Llamar(frm As Form, handler As String, sender As Object, e As EventArgs)
        frm.GetType.GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {sender, e})
    End Sub

    ''' <summary>A client branch visited on the day's weekday, with an order line of 3 still to deliver.</summary>
    Private Shared Function SucursalAVisitar(dia As Date) As cliente_sucursal
        Dim f = NuevaFactura()
        Dim cs = f.ClienteSucursal
        Dim fr As New npJsonFrecuenciaVisita.FrecuenciaVisitas With {.tipo = "REPARTO"}
        fr.GetType.GetProperty({"", "lunes", "martes", "miercoles", "jueves", "viernes", "sabado"}(CInt(dia.DayOfWeek))).SetValue(fr, True)
        Dim lista As New npJsonFrecuenciaVisita.ListaFrecuenciaVisitas("")
        lista.lstFrecuenciaVisitas.Add(fr)
        cs.json = lista.getJson
        cs.Update(Conn(), Nothing)
        Dim p As New pedido With {.cliente_sucursal_id = cs.id}
        p.Insert(Conn(), Nothing)
        Call New pedido_linea With {.pedido_id = p.id, .cantidad = 3}.Insert(Conn(), Nothing)
        Return cs
    End Function

    <Fact>
    Public Sub Hojas_de_una_orden_de_produccion_visitas_y_remitos()
        Dim dia = New Date(2031, 6, 3)
        Dim enHoja = SucursalAVisitar(dia), sinHoja = SucursalAVisitar(dia)
        Dim hr = NuevaHoja(dia)
        Dim visita As New hoja_ruta_comprobante With {.hoja_ruta_id = hr.id, .cliente_sucursal_id = enHoja.id}
        visita.Insert(Conn(), Nothing)
        Dim otra As New hoja_ruta_comprobante With {.hoja_ruta_id = hr.id, .cliente_sucursal_id = sinHoja.id}
        otra.Insert(Conn(), Nothing)
        Dim frm As New FrmHojaRuta(ClsVariablesSesion.Instancia, New orden_produccion With {.fecha = dia})
        frm.Show()
        frm.dgvhojaRuta.CurrentCell = frm.dgvhojaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, hoja_ruta).id = hr.id).Cells(0)
        Assert.Equal(2, frm.dgvHojaRutaLinea.RowCount)
        ' deleting the second visit leaves its branch without a route
        frm.dgvHojaRutaLinea.CurrentCell = frm.dgvHojaRutaLinea.Rows(1).Cells(0)
        frm.btnEliminarVisita.PerformClick()
        Assert.Equal({visita.id}, hoja_ruta_comprobante.FillListByHRIds(New List(Of Integer) From {hr.id}, Conn()).Select(Function(x) x.id).ToArray)
        Llamar(frm, "btnArmarReparto_Click", Nothing, Nothing)
        Assert.Contains(frm.dgvClienteSCircuito.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells(frm.colDestino.Index).Value) = sinHoja.direccion)
        Dim carpeta = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        If carpeta = "" Then carpeta = IO.Path.GetTempPath
        Dim antes = Now.AddSeconds(-1)
        frm.ExportarToolStripMenuItem.PerformClick()
        Dim ruta = IO.Directory.GetFiles(carpeta, "dgvClienteSCircuito_*.csv").OrderBy(Function(x) IO.File.GetLastWriteTime(x)).Last
        Assert.True(IO.File.GetLastWriteTime(ruta) >= antes)
        Assert.Contains(sinHoja.direccion, IO.File.ReadAllText(ruta))
        ' the visit's delivery note takes what the branch's order owes
        frm.dgvhojaRuta.CurrentCell = frm.dgvhojaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, hoja_ruta).id = hr.id).Cells(0)
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnGenerar.PerformClick())
        Dim hrc = hoja_ruta_comprobante.FillListByHRIds(New List(Of Integer) From {hr.id}, Conn()).Single
        Assert.NotEqual(0, hrc.remito_id)
        Assert.Equal(3D, hrc.Remito.lst_RemitoLinea.Sum(Function(l) l.cantidad))
        Assert.Equal(0, EntidadBase.FillList(Of pedido_linea)("SELECT pl.* FROM pedido_linea pl JOIN pedido p ON p.id = pl.pedido_id WHERE p.cliente_sucursal_id = @p0 AND pl.cantidad > pl.entregado", Conn(), Nothing, enHoja.id).Count)
        frm.Close()
    End Sub

    ''' <summary>Runs the action; when a modal T opens during it, hands it to manejar (which must close it).</summary>
    Friend Shared Sub ConDialogo(Of T As Form)(manejar As Action(Of T), accion As Action)
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim d = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso f.Modal)
                                If d IsNot Nothing Then tm.Stop() : manejar(d)
                            End Sub
        tm.Start()
        Try
            accion()
        Finally
            tm.Stop()
            tm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Agregar_una_visita_a_la_hoja_con_el_dialogo_de_sucursales()
        Dim cs = NuevaFactura().ClienteSucursal
        cs.direccion = "Visita " & Guid.NewGuid.ToString("N").Substring(0, 8)
        cs.Update(Conn(), Nothing)
        Dim hr = NuevaHoja(Date.Today)
        Dim frm = CType(Inicio.Abrir("FrmHojaRuta"), FrmHojaRuta)
        frm.Show()
        frm.dgvhojaRuta.CurrentCell = frm.dgvhojaRuta.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, hoja_ruta).id = hr.id).Cells(0)
        ConDialogo(Of DlgClienteSucursal)(Sub(d)
                                               d.txtStrBusqueda.Text = cs.direccion
                                               d.btnBuscar.PerformClick()
                                               d.OK_Button.PerformClick()
                                           End Sub, Sub() frm.btnAgregarComprobante.PerformClick())
        Assert.Equal({cs.id}, hoja_ruta_comprobante.FillListByHRIds(New List(Of Integer) From {hr.id}, Conn()).Select(Function(x) x.cliente_sucursal_id).ToArray)
        Assert.Equal(1, frm.dgvHojaRutaLinea.RowCount)
        frm.Close()
    End Sub

End Class
