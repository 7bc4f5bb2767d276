Imports modEntities
Imports modFunciones

''' <summary>
''' A sales document being made: the invoice or credit note (Factura), the work orders or quote it comes from, the
''' advance payments it credits, its payments and its fiscal batch. Persistence runs on the session's transaction.
''' </summary>
Public Class ClsFacturaVta
    Inherits ClsMain

    Private _Factura As factura
    ''' <summary>The document; set to Nothing to start a new one.</summary>
    Public Property Factura As factura
        Get
            If _Factura Is Nothing Then _Factura = New factura With {.EstadoFila = "I"}
            Return _Factura
        End Get
        Set(value As factura)
            _Factura = value
            _FacturaDeNota = Nothing
            FiscalLoteLinea = New fiscal_lote_linea
        End Set
    End Property

    Public Property lstOrden As New List(Of orden)

    Private _Presupuesto As presupuesto
    Public Property Presupuesto As presupuesto
        Get
            If _Presupuesto Is Nothing Then _Presupuesto = New presupuesto
            Return _Presupuesto
        End Get
        Set(value As presupuesto)
            _Presupuesto = value
        End Set
    End Property

    Private _FacturaDeNota As factura
    ''' <summary>The invoice a credit note credits (the invoice of its first credited line).</summary>
    Public Property FacturaDeNota As factura
        Get
            If _FacturaDeNota Is Nothing Then
                Dim fl = Factura.lst_FacturaLinea.FirstOrDefault(Function(x) x.CredDeb.factura_linea_id > 0 OrElse x.CredDeb.Factura_linea.id > 0)
                _FacturaDeNota = If(fl Is Nothing, New factura, fl.CredDeb.Factura_linea.Factura)
            End If
            Return _FacturaDeNota
        End Get
        Set(value As factura)
            _FacturaDeNota = value
        End Set
    End Property

    ''' <summary>The service advance payments (señas) are invoiced with.</summary>
    Public ReadOnly Property ServicioSenia As servicio
        Get
            Dim id = CInt(Val(parametro.GetValor("ID SERVICIO SENIA", "0", "Identificador del servicio con el que se facturan las señas (anticipos).")))
            Return If(ClsEnumerados.Instancia.lstServicio.Find(Function(x) x.id = id), New servicio)
        End Get
    End Property

    ''' <summary>The credit notes of the advance payments the invoice applies (see PrepararNCPorAnticipos).</summary>
    Public Property lstNCAnticipos As New List(Of factura)

    Private _FiscalLote As fiscal_lote
    ''' <summary>The open batch of the fiscal printer of the document's point of sale (opened when there is none).</summary>
    Public Property FiscalLote As fiscal_lote
        Get
            If _FiscalLote Is Nothing OrElse _FiscalLote.pto_vta_id <> Factura.pto_vta_id Then
                _FiscalLote = EntidadBase.FillOne(Of fiscal_lote)("SELECT * FROM fiscal_lote WHERE pto_vta_id = @p0 AND cerrado = 0 ORDER BY id DESC LIMIT 1", getConn, gettrn, Factura.pto_vta_id)
                If _FiscalLote Is Nothing Then
                    _FiscalLote = New fiscal_lote With {.pto_vta_id = Factura.pto_vta_id, .fechahora = FechaHora}
                    _FiscalLote.Insert(getConn, gettrn)
                End If
            End If
            Return _FiscalLote
        End Get
        Set(value As fiscal_lote)
            _FiscalLote = value
        End Set
    End Property

    Public Property FiscalLoteLinea As New fiscal_lote_linea

    ''' <summary>
    ''' An invoice line of the advance service that points (CredDeb) to the line of an advance invoice applies that
    ''' advance: each such line gives a credit note of the advance invoice for the line's quantity.
    ''' </summary>
    Public Sub PrepararNCPorAnticipos()
        lstNCAnticipos.Clear()
        Dim senia = ServicioSenia.id
        If senia = 0 Then Return
        For Each fl In Factura.lst_FacturaLinea.Where(Function(x) x.EstadoFila <> "D" AndAlso x.servicio_id = senia AndAlso x.CredDeb.Factura_linea.id > 0).ToList
            Dim orig = fl.CredDeb.Factura_linea
            Dim nc = orig.Factura.Clone
            nc.tipo_factura = "NOTA DE CREDITO"
            nc.fecha = Factura.fecha
            nc.vencimiento = Factura.fecha
            nc.usuario_id = Factura.usuario_id
            nc.nro_factura = FuncUtiles.CerosAIzq(nc.Pto_vta.nro, 4, "0", True) & "-" &
                             FuncUtiles.CerosAIzq(nc.ReturnLastNro(nc.sucursal_id, nc.tipo, nc.conciliado, nc.pto_vta_id), 8, "0", True)
            nc.observacion = "Aplicación de anticipo en factura " & Factura.nro_factura
            Dim ncl = orig.Clone
            ncl.cantidad = Math.Abs(fl.cantidad)
            ncl.CredDeb = New cred_deb With {.Factura_linea = orig, .factura_linea_id = orig.id}
            ncl.Factura = nc
            nc.lst_FacturaLinea = New List(Of factura_linea) From {ncl}
            nc.lst_Pago = New List(Of pago)
            lstNCAnticipos.Add(nc)
        Next
    End Sub

    ''' <summary>Saves the document's payments (and their card, account, current-account or cheque details); "D" ones are deleted.</summary>
    Public Sub PersistirPagos()
        For Each p In Factura.lst_Pago.ToList
            If p.EstadoFila = "D" Then
                If p.id > 0 Then p.Delete(getConn, gettrn)
                Factura.lst_Pago.Remove(p)
                Continue For
            End If
            p.factura_id = Factura.id
            p.proceso_id = Factura.proceso_id
            p.fecha = Factura.fecha
            p.Factura = Factura
            p.InsertUpdate(getConn, gettrn)
            Select Case p.Forma_pago.tipo.ToUpper
                Case "CTA CTE"
                    If p.PagoCtaCte.vencimiento = Date.MinValue Then p.PagoCtaCte.vencimiento = Factura.vencimiento
                    p.PagoCtaCte.pago_id = p.id
                    p.PagoCtaCte.InsertUpdate(getConn, gettrn)
                Case "TARJETA"
                    p.PagoTarjeta.pago_id = p.id
                    p.PagoTarjeta.InsertUpdate(getConn, gettrn)
                Case "TRANSFERENCIA"
                    p.PagoCuenta.pago_id = p.id
                    p.PagoCuenta.InsertUpdate(getConn, gettrn)
                Case "CHEQUE TERCERO", "E-CHEQ CHEQUE TERCERO"
                    With p.ChequeMovimiento
                        .Cheque.importe = p.importe
                        .cheque_id = .Cheque.InsertUpdate(getConn, gettrn)
                        .pago_id = p.id
                        .sucursal_id = Factura.sucursal_id
                        .movimiento_estado_id = movimiento_estado.getIdEstado(If(Factura.tipo_factura = "NOTA DE CREDITO", "EGRESO", "INGRESO"), If(Factura.tipo_factura = "NOTA DE CREDITO", "EGRESO", "INGRESO"))
                        .InsertUpdate(getConn, gettrn)
                    End With
            End Select
        Next
    End Sub

    ''' <summary>The fiscal check of a saved document: one of an electronic point of sale gets its CAE from the tax authority.</summary>
    Public Sub ControlarPtoVentaFiscalFacturaElectronica(fac As factura)
        If fac.Pto_vta.v_FEWebService Then modFiscal.ClsFacturaElectronica.Autorizar(fac)
    End Sub

    ''' <summary>
    ''' Moves at the web shop the points of the credit note (it takes back those of the original invoice, when the
    ''' invoice's points were given); msjError gets the shop's error, shown when mostrarMensaje.
    ''' </summary>
    Public Sub actualizarDelicoinsSimpleCommerce(fOrig As factura, fNC As factura, ByRef msjError As String, mostrarMensaje As Boolean)
        If fOrig IsNot Nothing AndAlso fOrig.id > 0 AndAlso fOrig.vDelicoinsActualizadosAdic <> 1 Then Return
        msjError = modWebServices.wsDelicoinsHelper.ActualizarDelicoins(fNC)
        If msjError <> "" AndAlso mostrarMensaje Then MessageBox.Show("No se actualizaron los puntos de la tienda web: " & msjError, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' Prints the saved document: one copy for original and one for duplicado, each a text file (header, lines, payments,
    ''' total) in the print folder (parameter "CARPETA IMPRESION", by default <temp>/modLogistica-impresion); the printer
    ''' name, when given, prefixes the file. vistaPrevia shows the lines in the report viewer; enviarMail sends it to the
    ''' e-mail address given (or the entity's) through the mail of the settings. Nothing happens for an unsaved
    ''' document. sinMensajes keeps errors from showing a message (they go to the console).
    ''' </summary>
    Public Sub ImprimirReporteComprobanteVenta(imprimir As Boolean, vistaPrevia As Boolean, duplicado As Boolean, original As Boolean, sinMensajes As Boolean,
                                               conPagos As Boolean, impresora As String, enviarMail As Boolean, mail As String)
        If Factura.id = 0 Then Return
        Try
            Dim f = factura.FillById(Factura.id, getConn, gettrn)
            If f Is Nothing Then Return
            Dim sb As New Text.StringBuilder
            sb.AppendLine(f.tipo_factura & " " & f.vNroComprobante & "   Fecha: " & f.fecha.ToString("dd/MM/yyyy"))
            sb.AppendLine("Cliente: " & f.Entidad.ApeyNom & "  " & f.Entidad.cuit & "  IVA: " & f.Entidad.iva)
            For Each fl In f.lst_FacturaLinea
                sb.AppendLine(String.Format("{0,-12} {1,-40} {2,10:N2} x {3,12:N2} = {4,14:N2}", fl.cod_bar, fl.descripcion, fl.cantidad, fl.precio, fl.v_Subtotal))
            Next
            If conPagos Then
                For Each p In f.lst_Pago
                    sb.AppendLine("Pago " & p.Forma_pago.nombre & ": " & p.importe.ToString("N2"))
                Next
            End If
            sb.AppendLine("TOTAL: " & f.v_TotalFactura.ToString("N2"))
            If f.observacion <> "" Then sb.AppendLine(f.observacion)
            If imprimir Then
                Dim carpeta = parametro.GetValor("CARPETA IMPRESION", IO.Path.Combine(IO.Path.GetTempPath, "modLogistica-impresion"), "Carpeta donde se imprimen los comprobantes.")
                IO.Directory.CreateDirectory(carpeta)
                Dim copias As New List(Of String)
                If original OrElse Not duplicado Then copias.Add("ORIGINAL")
                If duplicado Then copias.Add("DUPLICADO")
                For Each c In copias
                    IO.File.WriteAllText(IO.Path.Combine(carpeta, String.Join("_", {impresora, f.tipo_factura, f.tipo, f.nro_factura, c}.Where(Function(x) x <> "")).Replace(" ", "-") & ".txt"),
                                         c & vbCrLf & sb.ToString)
                Next
            End If
            If vistaPrevia Then
                Dim frm As New modReportes.FrmConsultaReports With {.Text = f.vNroComprobante}
                frm.ReportViewer1.Report = New Telerik.Reporting.Report With {.DataSource = f.lst_FacturaLinea}
                frm.ReportViewer1.RefreshReport()
                frm.Show()
            End If
            If enviarMail Then
                Dim destino = If(String.IsNullOrWhiteSpace(mail), f.Entidad.email, mail)
                If Not String.IsNullOrWhiteSpace(destino) Then
                    Using smtp = modComunicacion.ClsCampaniaComunicacion.Correo()
                        smtp.Send(New Net.Mail.MailMessage("facturacion@localhost", destino, f.tipo_factura & " " & f.vNroComprobante, sb.ToString))
                    End Using
                End If
            End If
        Catch ex As Exception
            If sinMensajes Then
                Console.WriteLine("No se pudo imprimir el comprobante: " & ex.Message)
            Else
                MessageBox.Show("No se pudo imprimir el comprobante: " & ex.Message, "Impresión", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' How many units of a grouped line to act on: 1 when the group holds one; otherwise the user says (1 to the count).
    ''' 0 when the user cancels.
    ''' </summary>
    Public Shared Function getCantidad(lst As IList, titulo As String, mensaje As String) As Integer
        Return getCantidad(CDec(lst.Count), titulo, mensaje)
    End Function

    Public Shared Function getCantidad(cantidad As Decimal, titulo As String, mensaje As String) As Integer
        If cantidad <= 1 Then Return 1
        Dim frm As New FrmIngresar(mensaje, "Cantidad (1 a " & cantidad & ")", cantidad, "I"c, cantidad, True)
        frm.Text = titulo
        If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return 0
        Return CInt(Val(frm.Tag))
    End Function

End Class
