Imports System.IO
Imports modEntities
Imports modComunicacion
Imports modWebServices
Imports Xunit

<Collection("db")>
Public Class ExternosTests

    Private ReadOnly conn As MySql.Data.MySqlClient.MySqlConnection = ClsVariablesSesion.Instancia.getConn

    Private Sub Ajustar(nombre As String, valor As String)
        ' GetValor is called with the same name and value before the UPDATE. An UPDATE alone
        ' changes nothing when no row by that name exists.
        parametro.GetValor(nombre, valor, "prueba")
        EntidadBase.Ejecutar("UPDATE parametro SET valor = @p0 WHERE nombre = @p1", conn, Nothing, valor, nombre)
    End Sub

    ''' <summary>A fresh pickup folder for the mails of the test.</summary>
    Private Function CarpetaMail() As String
        ' Each test gets a new GUID-named folder under the temp path, so the only file in it is
        ' this test's mail. The folder is not created here.
        Dim c = Path.Combine(Path.GetTempPath(), "ext-mail-" & Guid.NewGuid.ToString("N"))
        Ajustar("MAIL CARPETA ENVIO", c)
        Return c
    End Function

    ''' <summary>
    ''' The category carries the type in its TIPO attribute, which is the key the tests pass to
    ''' EnviarPlantilla. The template runs from yesterday to thirty days ahead, so today is inside
    ''' its range.
    ''' </summary>
    Private Function Plantilla(tipo As String, asunto As String, texto As String) As salutacion
        Dim cat As New salutacion_categoria With {.descripcion = "MAIL " & tipo}
        cat.setAdicional("TIPO", tipo)
        cat.Insert(conn, Nothing)
        Dim s As New salutacion With {.empresa_id = 1, .usuario_id = 1, .salutacion_categoria_id = cat.id, .fecha_desde = Date.Today.AddDays(-1),
                                      .fecha_hasta = Date.Today.AddDays(30), .asunto = asunto, .texto = texto}
        s.Insert(conn, Nothing)
        Return s
    End Function

    Private Function Cliente(email As String) As entidad
        ' The name gets a random suffix so that each test's entity can be told apart. An empty
        ' e-mail gives an entity with no address.
        Dim e As New entidad With {.ApeyNom = "Perez Juan " & Guid.NewGuid.ToString("N").Substring(0, 6), .email = email}
        e.Insert(conn, Nothing)
        Return e
    End Function

    ''' <summary>
    ''' Joins the text of every file in the folder written at or after desde. Tests set desde one
    ''' second before acting, so a file written in the same second still counts.
    ''' </summary>
    Private Shared Function Recibido(carpeta As String, desde As Date) As String
        Return String.Join(vbLf, New DirectoryInfo(carpeta).GetFiles.Where(Function(f) f.LastWriteTime >= desde).Select(Function(f) File.ReadAllText(f.FullName)))
    End Function

    <Fact>
    Public Sub Mail_pedido_en_camino_llega_a_la_carpeta_con_la_plantilla_llenada_con_la_factura()
        Dim carpeta = CarpetaMail()
        Dim pl = Plantilla("PEDIDO EN CAMINO", "Su pedido esta en camino", "Hola [CLIENTE], su compra [COMPROBANTE] por $ [TOTAL] salió hoy [FECHA].")
        Dim ent = Cliente("juan@example.com")
        Dim fac As New factura With {.entidad_id = ent.id, .tipo = "B", .nro_factura = "0001-00000042"}
        fac.Insert(conn, Nothing)
        ' One line of 2 × 1500 gives the 3000 that [TOTAL] must show, formatted with two decimals.
        Call New factura_linea With {.factura_id = fac.id, .descripcion = "Cemento", .cantidad = 2, .precio = 1500}.Insert(conn, Nothing)
        Dim seEnvio As Boolean
        ClsCampaniaComunicacion.EnviarPlantilla(fac.entidad_id, "PEDIDO EN CAMINO", Nothing, Nothing, seEnvio, False, fac, False, 0)
        Assert.True(seEnvio)
        Dim eml = File.ReadAllText(Directory.GetFiles(carpeta).Single)
        Assert.Contains("To: juan@example.com", eml)
        ' The body follows the first blank line and is UTF-8 text in base64, so it is decoded
        ' before the placeholders are checked. [COMPROBANTE] becomes the type, a space and the
        ' number, and [FECHA] becomes today as dd/MM/yyyy.
        Dim cuerpo = Text.Encoding.UTF8.GetString(Convert.FromBase64String(eml.Substring(eml.IndexOf(vbCrLf & vbCrLf)).Trim))
        Assert.Contains($"Hola {ent.ApeyNom}, su compra B 0001-00000042 por $ {3000D:N2} salió hoy {Date.Today:dd/MM/yyyy}.", cuerpo)
        ' Exactly one salutacion_linea records that this template was sent to this client.
        Assert.Equal(1, CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM salutacion_linea WHERE salutacion_id = @p0 AND cliente_id = @p1", conn, Nothing, pl.id, ent.id)))
    End Sub

    <Fact>
    Public Sub Mail_sin_direccion_no_se_envia_y_sin_plantilla_falla()
        Dim carpeta = CarpetaMail()
        Plantilla("AVISO TEST", "Aviso", "Texto")
        Dim seEnvio As Boolean
        ' With no address nothing is sent and no mail file appears; the folder may not even exist.
        ' A type that has no template throws.
        ClsCampaniaComunicacion.EnviarPlantilla(Cliente("").id, "AVISO TEST", Nothing, Nothing, seEnvio, False, Nothing, False, 0)
        Assert.False(seEnvio)
        Assert.False(Directory.Exists(carpeta) AndAlso Directory.GetFiles(carpeta).Any)
        Assert.Throws(Of Exception)(Sub() ClsCampaniaComunicacion.EnviarPlantilla(Cliente("a@b.com").id, "SIN PLANTILLA", Nothing, Nothing, seEnvio, False, Nothing, False, 0))
    End Sub

    <Fact>
    Public Sub Mail_de_la_orden_lleva_el_reporte_en_pdf()
        Dim carpeta = CarpetaMail()
        Plantilla("ORDEN DE TRABAJO", "Orden de trabajo", "Adjuntamos su orden.")
        ' A report with one line of data is attached. Sending with reports shows a dialog naming
        ' the address, which Dialogos answers with OK.
        Dim rpt As New Telerik.Reporting.Report With {.DataSource = New List(Of factura_linea) From {New factura_linea With {.descripcion = "Cambio de aceite"}}}
        Dim ok As Boolean
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() ClsCampaniaComunicacion.EnviarPlantilla(Cliente("taller@example.com").id, "ORDEN DE TRABAJO", New List(Of Telerik.Reporting.Report) From {rpt}, ok))
        Assert.True(ok)
        Assert.Contains(vistos, Function(v) v.Contains("taller@example.com"))
        Dim eml = File.ReadAllText(Directory.GetFiles(carpeta).Single)
        ' The mail must carry a PDF part named after the template type plus a counter that starts
        ' at 1.
        Assert.Contains("application/pdf", eml)
        Assert.Contains("ORDEN DE TRABAJO 1.pdf", eml)
    End Sub

    <Fact>
    Public Sub SMS_proximo_servicio_llega_al_gateway_con_patente_y_telefono()
        Dim desde = Date.Now.AddSeconds(-1)
        Dim mar As New marca With {.descripcion = "Ford"} : mar.Insert(conn, Nothing)
        Dim mdl As New modelo With {.nombre = "Focus", .marca_id = mar.id} : mdl.Insert(conn, Nothing)
        Dim v As New vehiculo With {.chapa = "AB123CD", .modelo_id = mdl.id} : v.Insert(conn, Nothing)
        ' One state with km_actual 5000 and km_promedio 1000. The text must show the plate, brand
        ' and model, and in parentheses the date 300 days after the state's date.
        Call New vehiculo_estado With {.vehiculo_id = v.id, .fechahora = New Date(2026, 1, 10), .km_actual = 5000, .km_promedio = 1000}.Insert(conn, Nothing)
        Dim ws As New ClsMensajes
        Dim texto = ws.TextoMensajeProximoServicio(v)
        Assert.Contains("AB123CD Ford Focus", texto)
        Assert.Contains(New Date(2026, 1, 10).AddDays(300).ToString("(dd/MM/yyyy)"), texto)
        ' The number reaches the gateway with the dash and the leading zero removed:
        ' 0351-154123456 arrives as 351154123456.
        Assert.Equal("OK", ws.EnviarMensaje("0351-154123456", texto, "77"))
        Dim rec = Recibido(SmsGateway.Registro.Carpeta, desde)
        Assert.Contains("telefono=351154123456", rec)
        Assert.Contains("mensaje=" & texto, rec)
    End Sub

    <Fact>
    Public Sub SMS_con_telefono_invalido_no_da_OK()
        ' A three-digit number gets no OK. Then the SMS URL parameter is pointed at a host that is
        ' expected not to answer, and a valid number must give a reply starting with ERROR.
        ' Finally restores the local gateway URL so that later SMS tests still reach it.
        Assert.NotEqual("OK", New ClsMensajes().EnviarMensaje("123", "Hola", "1"))
        Ajustar("SMS URL", "http://sms.example.com/sms")
        Try
            Assert.StartsWith("ERROR", New ClsMensajes().EnviarMensaje("3514123456", "Hola", "1"))
        Finally
            Ajustar("SMS URL", "http://127.0.0.1/sms/enviar")
        End Try
    End Sub

    <Fact>
    Public Sub Foto_subida_al_servicio_vuelve_entera_y_en_miniatura()
        Dim f As New foto
        ' PATH gets a fresh folder, so uploads from different runs do not meet.
        f.setAdicional("PATH", "test/" & Guid.NewGuid.ToString("N"))
        f.setAdicional("NOMBRE", "auto.png")
        Using bmp As New Bitmap(900, 600), ms As New MemoryStream
            bmp.Save(ms, Imaging.ImageFormat.Png)
            f.fotoReal = ms.ToArray
        End Using
        ' A 900×600 PNG is uploaded. Fetching the real photo into a copy with the same adicionales
        ' must return the same bytes, while the thumbnail fetch returns an image 300 pixels wide.
        Assert.True(ClsFoto.WebServiceAvailable())
        Assert.True(ClsFoto.SubirWsFoto(f))
        Dim copia As New foto With {.adicionales = f.adicionales}
        ClsFoto.GetWsFotosReales(New List(Of foto) From {copia}, True)
        Assert.Equal(f.fotoReal, copia.fotoReal)
        ClsFoto.GetWsFotos(New List(Of foto) From {copia}, True)
        Using ms As New MemoryStream(copia.fotoReal), img = Image.FromStream(ms)
            Assert.Equal(300, img.Width)
        End Using
    End Sub

    Private Function NuevaFactura(ptoVta As pto_vta, tipoFactura As String, nro As Integer, ParamArray lineas() As factura_linea) As factura
        ' The entity id is drawn between 1,000,000 and 9,999,999, and each invoice gets its own
        ' client. All of these clients are named Cliente Web, a name the hoja de ruta SMS test
        ' reads in its error message.
        Dim e As New entidad With {.id = 1000000 + New Random().Next(9000000), .ApeyNom = "Cliente Web", .cuit = "20-12345678-6"}
        e.Insert(conn, Nothing)
        ' With no point of sale the id is 0. The number is zero-padded to eight digits after
        ' 0001-, so nro 7 gives 0001-00000007.
        Dim f As New factura With {.entidad_id = e.id, .tipo = "B", .tipo_factura = tipoFactura, .pto_vta_id = If(ptoVta Is Nothing, 0, ptoVta.id), .nro_factura = $"0001-{nro:00000000}"}
        f.Insert(conn, Nothing)
        For Each l In lineas
            l.factura_id = f.id
            l.Insert(conn, Nothing)
        Next
        Return f
    End Function

    <Fact>
    Public Sub Factura_electronica_recibe_su_CAE_con_los_totales_y_un_numero_salteado_se_rechaza()
        Dim desde = Date.Now.AddSeconds(-1)
        ' The point-of-sale number is random and marked for the electronic-invoice service.
        Dim pv As New pto_vta With {.nro = New Random().Next(1, 9999), .fe_web_service = True}
        pv.Insert(conn, Nothing)
        ' Prices include VAT. 1 × 1210 at 21 % splits into net 1000.00 and VAT 210.00, and 2 × 50
        ' at 0 % gives 100.00 exempt. The total is 1310.00, and these are the figures the service
        ' record must hold.
        Dim fac = NuevaFactura(pv, "VENTA", 1, New factura_linea With {.cantidad = 1, .precio = 1210, .iva = 21}, New factura_linea With {.cantidad = 2, .precio = 50, .iva = 0})
        Dim cae = modFiscal.ClsFacturaElectronica.Autorizar(fac)
        ' The authorization code must be 14 characters long and must be stored on the invoice as
        ' its CAE attribute.
        Assert.Equal(14, cae.Length)
        Assert.Equal(cae, factura.FillOne(Of factura)("SELECT * FROM factura WHERE id = @p0", conn, Nothing, fac.id).getAdicional("CAE"))
        Dim rec = Recibido(FacturaElectronica.Registro.Carpeta, desde)
        Assert.Contains($"pto_vta={pv.nro}", rec)
        Assert.Contains("tipo=6" & vbCrLf & "numero=1", rec)
        Assert.Contains("neto=1000.00" & vbCrLf & "iva=210.00" & vbCrLf & "exento=100.00" & vbCrLf & "total=1310.00", rec)
        ' A credit note numbered 5 on the same point of sale, where only number 1 was authorized,
        ' must be refused with a message containing 'no fue autorizado'.
        Dim nc = NuevaFactura(pv, "NOTA DE CREDITO", 5, New factura_linea With {.cantidad = 1, .precio = 100, .iva = 21})
        Dim ex = Assert.Throws(Of Exception)(Function() modFiscal.ClsFacturaElectronica.Autorizar(nc))
        Assert.Contains("no fue autorizado", ex.Message)
    End Sub

    <Fact>
    Public Sub Despacho_de_factura_de_la_tienda_web_cambia_el_estado_de_su_orden()
        Dim desde = Date.Now.AddSeconds(-1)
        Dim fac = NuevaFactura(Nothing, "VENTA", 7)
        Dim orden = "WEB-" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' The carrito row ties the web order number to the invoice. Dispatching must send that
        ' order, the state DESPACHADA, and the invoice as type plus number.
        Call New carrito With {.entidad_id = fac.entidad_id, .nro_comprobante = orden, .factura_id = fac.id, .fechahora = Date.Now}.Insert(conn, Nothing)
        ClsZalritix.CambiarEstadoOrderDespachada(fac)
        Assert.Contains($"orden={orden}{vbCrLf}estado=DESPACHADA{vbCrLf}comprobante=B 0001-00000007", Recibido(Zalritix.Registro.Carpeta, desde))
    End Sub

    <Fact>
    Public Sub Delicoins_suma_por_la_venta_y_la_nota_de_credito_no_puede_quitar_mas_de_lo_ganado()
        ' The sale of 5000 at 21 % must return an empty string. A credit note of 9000 for the same
        ' entity is refused for insufficient balance, while one of 2000 returns empty. The credit
        ' note is never inserted; only its lines are set in memory.
        Dim fac = NuevaFactura(Nothing, "VENTA", 8, New factura_linea With {.cantidad = 1, .precio = 5000, .iva = 21})
        Assert.Equal("", wsDelicoinsHelper.ActualizarDelicoins(fac))
        Dim nc As New factura With {.entidad_id = fac.entidad_id, .tipo = "B", .tipo_factura = "NOTA DE CREDITO", .nro_factura = "0001-00000009"}
        nc.lst_FacturaLinea = New List(Of factura_linea) From {New factura_linea With {.cantidad = 1, .precio = 9000}}
        Assert.Contains("saldo insuficiente", wsDelicoinsHelper.ActualizarDelicoins(nc))
        nc.lst_FacturaLinea(0).precio = 2000
        Assert.Equal("", wsDelicoinsHelper.ActualizarDelicoins(nc))
    End Sub

    ''' <summary>A sheet with one invoice to a client with an SMS phone and one to a client without.</summary>
    Private Function HojaDespachada() As hoja_ruta
        Dim v As New vehiculo With {.chapa = "AA001BB"} : v.Insert(conn, Nothing)
        ' The sheet number is 0001- plus a random eight-digit value. One branch address with
        ' coordinates serves both invoices.
        Dim hr As New hoja_ruta With {.nro = "0001-" & New Random().Next(10000000, 99999999), .fechahora = Date.Now, .vehiculo_id = v.id, .chofer_id = 1}
        hr.Insert(conn, Nothing)
        Dim cs As New cliente_sucursal With {.direccion = "San Martin 450", .latitud = -31.4, .longitud = -64.2} : cs.Insert(conn, Nothing)
        ' Invoice 11 gets a default message phone and invoice 12 gets none. Both are 1 × 800, and
        ' both go on the sheet.
        For Each conTel In {True, False}
            Dim f = NuevaFactura(Nothing, "VENTA", If(conTel, 11, 12), New factura_linea With {.cantidad = 1, .precio = 800})
            If conTel Then Call New telefono With {.entidad_id = f.entidad_id, .cod_area = "0351", .numero = "156112233", .mensajes_default = True}.Insert(conn, Nothing)
            Call New hoja_ruta_comprobante With {.hoja_ruta_id = hr.id, .factura_id = f.id, .cliente_sucursal_id = cs.id}.Insert(conn, Nothing)
        Next
        Return hr
    End Function

    <Fact>
    Public Sub SMS_compra_en_camino_llega_a_quien_tiene_telefono_y_nombra_a_los_demas()
        Dim desde = Date.Now.AddSeconds(-1)
        Dim hr = HojaDespachada()
        ' The send throws and names the client it could not reach. The gateway record still holds
        ' the message to the client with a phone, naming that invoice and the sheet, and invoice
        ' 12 never appears in it.
        Dim ex = Assert.Throws(Of Exception)(Sub() Call New sms_yugoo().EnviarSMSHojaRuta(hr))
        Assert.Contains("No se pudo enviar el SMS a: Cliente Web", ex.Message)
        Dim rec = Recibido(SmsGateway.Registro.Carpeta, desde)
        Assert.Contains("telefono=351156112233", rec)
        Assert.Contains($"su compra (B 0001-00000011) esta en camino. Hoja de ruta {hr.nro} del {Date.Today:dd/MM/yyyy}.", rec)
        Assert.DoesNotContain("0001-00000012", rec)
    End Sub

    <Fact>
    Public Sub Hoja_de_ruta_sube_al_ALRERO_con_sus_paradas_y_sin_paradas_se_rechaza()
        Dim desde = Date.Now.AddSeconds(-1)
        Dim hr = HojaDespachada()
        ' The upload ends in a dialog naming the sheet, answered OK. The record carries the plate,
        ' the stop's address and coordinates, and each invoice with its amount to two decimals.
        ' Once the sheet's invoice list is emptied, the upload throws.
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() Alrero.ClsAlrero.SubirHojaRutaAlrero(hr))
        Assert.Contains(vistos, Function(x) x.Contains($"La hoja de ruta {hr.nro} se subió al ALRERO"))
        Dim rec = Recibido(AlreroWS.Registro.Carpeta, desde)
        Assert.Contains($"vehiculo=""AA001BB""", rec)
        Assert.Contains("direccion=""San Martin 450"" latitud=""-31.4"" longitud=""-64.2""", rec)
        Assert.Contains("<comprobante nro=""B 0001-00000012"" importe=""800.00"" />", rec)
        hr.lstHojaRutaComprobante = New List(Of hoja_ruta_comprobante)
        Assert.Throws(Of Exception)(Sub() Alrero.ClsAlrero.SubirHojaRutaAlrero(hr))
    End Sub

End Class
