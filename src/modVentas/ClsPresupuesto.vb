Imports modEntities
Imports modFunciones
Imports modEstilos
Imports modPermisos

''' <summary>
''' The quote logic of sales: the quote being edited and its current line, adding and removing lines,
''' saving, the characteristics (situations, warnings) of a quote and the quote search list.
''' </summary>
Public Class ClsPresupuesto
    Inherits ClsMain

    Private _Presupuesto As presupuesto
    ''' <summary>The quote being worked on; never Nothing (assigning Nothing starts a new one).</summary>
    Public Property Presupuesto As presupuesto
        Get
            If _Presupuesto Is Nothing Then _Presupuesto = New presupuesto With {.EstadoFila = "N"}
            Return _Presupuesto
        End Get
        Set(value As presupuesto)
            _Presupuesto = value
        End Set
    End Property

    ''' <summary>The current line (the one the line actions work on).</summary>
    Public Property PresupuestoLinea As presupuesto_linea

    Private _lst_Presupuesto As List(Of presupuesto)
    Public Property lst_Presupuesto As List(Of presupuesto)
        Get
            If _lst_Presupuesto Is Nothing Then _lst_Presupuesto = New List(Of presupuesto)
            Return _lst_Presupuesto
        End Get
        Set(value As List(Of presupuesto))
            _lst_Presupuesto = value
        End Set
    End Property

    ''' <summary>Search filter: the client.</summary>
    Public Property Cliente As cliente

    ''' <summary>The current line may be changed: there is one and no work order took it.</summary>
    Public ReadOnly Property SePuedeModificarLinea As Boolean
        Get
            Return PresupuestoLinea IsNot Nothing AndAlso PresupuestoLinea.vPendiente
        End Get
    End Property

    Protected Function loadForm(frm As Form, Optional mdi As Boolean = True) As Form
        Return ClsPermisos.loadForm(frm, mdi)
    End Function

    Protected Function loadMForm(frm As Form) As Form
        Return ClsPermisos.loadMForm(frm)
    End Function

    Public Function FirstDay(fecha As Date) As Date
        Return get_FirstDay(fecha)
    End Function

    Public Function LastDay(fecha As Date) As Date
        Return get_LastDay(fecha)
    End Function

#Region "Líneas"
    ''' <summary>The job price whose number is exactly the text, or Nothing.</summary>
    Public Function getTrabajoPrecio(texto As String) As trabajo_precio
        If String.IsNullOrWhiteSpace(texto) Then Return Nothing
        Return EntidadBase.FillOne(Of trabajo_precio)("SELECT * FROM trabajo_precio WHERE nro_trabajo = @p0", getConn, gettrn, texto.Trim)
    End Function

    ''' <summary>The product whose code is exactly the text, or Nothing.</summary>
    Public Function getProducto(texto As String) As producto
        If String.IsNullOrWhiteSpace(texto) Then Return Nothing
        Dim p = EntidadBase.FillOne(Of producto)("SELECT * FROM producto WHERE cod_bar = @p0", getConn, gettrn, texto.Trim)
        If p IsNot Nothing Then p.listaPrecioId = Presupuesto.Cliente.lista_precio_id
        Return p
    End Function

    ''' <summary>
    ''' Adds one unit of the job or product as a new line at position ordenAdic (0: after the last line, as the screens' search
    ''' buttons number it) and makes it the current line.
    ''' </summary>
    Public Sub AgregarLinea(trabajoPrecio As trabajo_precio, producto As producto, ordenAdic As Integer)
        Dim l As New presupuesto_linea With {.EstadoFila = "N", .cantidad = 1, .Presupuesto = Presupuesto, .presupuesto_id = Presupuesto.id}
        If trabajoPrecio IsNot Nothing Then
            l.trabajo_precio_id = trabajoPrecio.id
            l.TrabajoPrecio = trabajoPrecio
            l.precio = trabajoPrecio.precio_vta
            l.descripcion = trabajoPrecio.descripcion
        ElseIf producto IsNot Nothing Then
            l.producto_id = producto.id
            l.Producto = producto
            l.precio = producto.vPrecioVta
            l.descripcion = producto.descripcion
        Else
            Return
        End If
        If ordenAdic = 0 AndAlso Presupuesto.lstPresupuestoLinea.Any Then ordenAdic = Presupuesto.lstPresupuestoLinea.Max(Function(x) x.vOrdenAdic) + 1
        If ordenAdic <> 0 Then l.setAdicional("nro_orden", ordenAdic)
        Presupuesto.lstPresupuestoLinea.Add(l)
        PresupuestoLinea = l
    End Sub

    ''' <summary>Takes the current line out: a saved one is marked "D" for saving, a new one is dropped; the lines after it move up one. True when removed.</summary>
    Public Function QuitarLinea() As Boolean
        If PresupuestoLinea Is Nothing Then Return False
        Dim orden = PresupuestoLinea.vOrdenAdic
        If PresupuestoLinea.id > 0 Then
            PresupuestoLinea.EstadoFila = "D"
        Else
            Presupuesto.lstPresupuestoLinea.Remove(PresupuestoLinea)
        End If
        For Each l In Presupuesto.lstPresupuestoLinea.Where(Function(x) x.EstadoFila <> "D" AndAlso x.vOrdenAdic > orden)
            l.setAdicional("nro_orden", l.vOrdenAdic - 1)
        Next
        PresupuestoLinea = Nothing
        Return True
    End Function

    ''' <summary>A product whose price and description may be changed on a quote (its brand says so).</summary>
    Public Shared Function ProductoModificable(producto As producto) As Boolean
        Return producto IsNot Nothing AndAlso producto.id > 0 AndAlso If(producto.MarKa, "").ToUpper.Contains("MODIFICABLE")
    End Function
#End Region

#Region "Guardar"
    ''' <summary>Saves the quote with its lines and new characteristics inside the open transaction.</summary>
    Public Sub PersistirPresupuesto()
        Dim conn = getConn, trn = gettrn
        With Presupuesto
            If .usuario_id = 0 Then .usuario_id = ClsVariablesSesion.Instancia.Usuario.id
            If .sucursal_id = 0 Then .sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
            If .fechahora = Date.MinValue Then .fechahora = FechaHora
            If String.IsNullOrWhiteSpace(.nro_presupuesto) Then
                .nro_presupuesto = FuncUtiles.CerosAIzq(ClsVariablesSesion.Instancia.Sucursal.nro, 4, "0", True) & "-" & FuncUtiles.CerosAIzq(.ReturnLastNro, 8, "0", True)
            End If
            .InsertUpdate(conn, trn)
            For Each l In .lstPresupuestoLinea.ToList
                If l.EstadoFila = "D" Then
                    If l.id > 0 Then l.Delete(conn, trn)
                    .lstPresupuestoLinea.Remove(l)
                Else
                    l.presupuesto_id = .id
                    l.InsertUpdate(conn, trn)
                End If
            Next
            For Each c In .lst_PresupuestoCaracteristica
                c.presupuesto_id = .id
                If c.id = 0 Then c.Insert(conn, trn) Else If c.EstadoFila = "U" Then c.Update(conn, trn)
            Next
            .EstadoFila = "N"
        End With
    End Sub

    ''' <summary>Saves a vehicle check-in (new or changed) inside the open transaction.</summary>
    Public Sub PersistirVueltaAuto(vehiculoEstado As vehiculo_estado)
        If vehiculoEstado Is Nothing OrElse Not vehiculoEstado.vDatosCargados Then Return
        If vehiculoEstado.id = 0 OrElse vehiculoEstado.EstadoFila = "U" OrElse vehiculoEstado.EstadoFila = "I" Then
            If vehiculoEstado.vehiculo_id = 0 Then vehiculoEstado.vehiculo_id = vehiculoEstado.Vehiculo.id
            vehiculoEstado.InsertUpdate(getConn, gettrn)
        End If
    End Sub
#End Region

#Region "Impresión"
    ''' <summary>Asks how the quote is printed ("IVA INCLUIDO" or "IVA DISCRIMINADO"); "" when cancelled. tipo gets the answer too.</summary>
    Public Shared Function IngresarTipoReporte(owner As IWin32Window, Optional ByRef tipo As String = "") As String
        Dim tipos = {"IVA INCLUIDO", "IVA DISCRIMINADO"}.Select(Function(x) New With {.nombre = x}).ToList
        Dim frm As New FrmIngresar("Indique el tipo de presupuesto a imprimir", "Tipo", tipos, "nombre", "nombre", "IVA INCLUIDO")
        ClsEstilo.AplicarEstilo(frm, ClsVariablesSesion.Instancia)
        tipo = If(frm.ShowDialog(owner) = DialogResult.OK AndAlso frm.Tag IsNot Nothing, CStr(frm.Tag.nombre), "")
        Return tipo
    End Function

    ''' <summary>The report of the current quote, with its data read.</summary>
    Protected Function ReportePresupuesto(tipoReporte As String, moneda As String, mostrarImportes As Boolean) As modReportes.rptPresupuesto
        Dim rpt As New modReportes.rptPresupuesto(ClsVariablesSesion.Instancia)
        rpt.CargarDatos(Presupuesto, tipoReporte, moneda, mostrarImportes)
        Return rpt
    End Function

    ''' <summary>
    ''' Prints the current quote: with the photo web service in use, a new print (not reImprimir) keeps its PDF there
    ''' (adicional foto_id); porMail sends it to the client with the PRESUPUESTO mail template and marks the quote
    ''' PRESUPUESTO.MAIL_ENVIADO; otherwise imprimir shows it.
    ''' </summary>
    Public Sub ImprimirPresupuesto(porMail As Boolean, reImprimir As Boolean, imprimir As Boolean, tipoReporte As String, moneda As String, Optional mostrarImportes As Boolean = True, Optional owner As Form = Nothing)
        Dim rpt = ReportePresupuesto(tipoReporte, moneda, mostrarImportes)
        If Not reImprimir AndAlso Presupuesto.id > 0 AndAlso CStr(parametro.GetValor("USA WEBSERVICE FOTOS", 0, "Indica si guarda los comprobantes OT/PRESUPUESTO/RECIBO en el webService")) = "1" Then
            SubirPDFPresupuesto(rpt)
        End If
        If porMail Then
            Dim enviado As Boolean
            modComunicacion.ClsCampaniaComunicacion.EnviarPlantilla(Presupuesto.entidad_id, "PRESUPUESTO", New List(Of Telerik.Reporting.Report) From {rpt}, enviado)
            If enviado Then
                Dim car = caracteristica.getCaracteristica("PRESUPUESTO.MAIL_ENVIADO", "MAIL ENVIADO", True, False)
                Dim pc As New presupuesto_caracteristica With {.presupuesto_id = Presupuesto.id, .caracteristica_id = car.id, .Caracteristica = car, .inicio = FechaHora,
                    .fin = FechaHora.ToString("yyyy-MM-dd HH:mm:ss"), .usuario_inicio_id = ClsVariablesSesion.Instancia.Usuario.id,
                    .usuario_fin_id = ClsVariablesSesion.Instancia.Usuario.id, .observacion_inicio = "Presupuesto " & Presupuesto.nro_presupuesto}
                pc.Insert(getConn, gettrn)
                Presupuesto.lst_PresupuestoCaracteristica.Add(pc)
            End If
        ElseIf imprimir Then
            Dim frm As New modReportes.FrmConsultaReports
            frm.ReportViewer1.Report = rpt
            frm.ReportViewer1.RefreshReport()
            frm.Text = "Presupuesto " & Presupuesto.nro_presupuesto
            If owner IsNot Nothing Then frm.Owner = owner
            frm.Show()
        End If
    End Sub

    ''' <summary>Keeps the quote's PDF at the photo web service and its foto row (id in adicional foto_id).</summary>
    Private Sub SubirPDFPresupuesto(rpt As Telerik.Reporting.Report)
        Dim nombre = "PRESUPUESTO " & Presupuesto.nro_presupuesto & ".pdf"
        Dim f As New foto
        f.setAdicional("NOMBRE", nombre)
        f.setAdicional("PATH", modImagenes.ClsImagenFoto.PathAUtilizar)
        f.fotoReal = modReportes.ClsReportes.ReporteToPDFBytes(rpt, nombre)
        If Not modWebServices.ClsFoto.SubirWsFoto(f) Then Return
        f.Insert(getConn, gettrn)
        Presupuesto.vFotoIdAdic = CStr(f.id)
        Presupuesto.Update(getConn, gettrn)
    End Sub

    ''' <summary>The history of the quote for FrmDialogos: an entry for each characteristic put on it and for each one closed.</summary>
    Public Function getHistorialPresupuesto(p As presupuesto) As List(Of comunicacion_linea)
        Dim lst As New List(Of comunicacion_linea)
        For Each c In p.lst_PresupuestoCaracteristica.OrderBy(Function(x) x.inicio)
            lst.Add(New comunicacion_linea With {.entidad_id = p.entidad_id, .fechahora = c.inicio, .usuario_id = c.usuario_inicio_id, .sucursal_id = p.sucursal_id,
                    .observaciones = "*" & c.Caracteristica.descripcion.Trim & "*" & If(String.IsNullOrWhiteSpace(c.observacion_inicio), "", vbCrLf & c.observacion_inicio.Trim)})
            If c.fin <> presupuesto_caracteristica.FIN_ABIERTA AndAlso c.usuario_fin_id > 0 Then
                lst.Add(New comunicacion_linea With {.entidad_id = p.entidad_id, .fechahora = CDate(c.fin), .usuario_id = c.usuario_fin_id, .sucursal_id = p.sucursal_id,
                        .observaciones = "Finalizado: *" & c.Caracteristica.descripcion.Trim & "*" & If(String.IsNullOrWhiteSpace(c.observacion_fin), "", vbCrLf & c.observacion_fin.Trim)})
            End If
        Next
        Return lst.OrderBy(Function(x) x.fechahora).ToList
    End Function
#End Region

#Region "Características"
    ''' <summary>Closes the open characteristic of the quote with a reason the user types; True when saved.</summary>
    Public Function FinalizarCaracteristicaPresupuesto(pc As presupuesto_caracteristica, mensaje As String, Optional obligatorio As Boolean = False) As Boolean
        Dim frm As New FrmIngresar(pc.Caracteristica.descripcion, mensaje, "", "S", 0, obligatorio, True)
        ClsEstilo.AplicarEstilo(frm, ClsVariablesSesion.Instancia)
        If frm.ShowDialog <> DialogResult.OK Then Return False
        pc.observacion_fin = CStr(If(frm.Tag, ""))
        pc.fin = FechaHora.ToString("yyyy-MM-dd HH:mm:ss")
        pc.usuario_fin_id = ClsVariablesSesion.Instancia.Usuario.id
        Return Guardar(Sub() pc.Update(getConn, gettrn))
    End Function

    ''' <summary>Registers the situation on the current quote with the detail the user types; True when saved.</summary>
    Public Function PersistirPresupuestoSituacion(car As caracteristica, mensaje As String) As Boolean
        Dim frm As New FrmIngresar(car.descripcion, mensaje, "", "S", 0, False, True)
        ClsEstilo.AplicarEstilo(frm, ClsVariablesSesion.Instancia)
        If frm.ShowDialog <> DialogResult.OK Then Return False
        Dim pc As New presupuesto_caracteristica With {.presupuesto_id = Presupuesto.id, .caracteristica_id = car.id, .Caracteristica = car,
            .inicio = FechaHora, .observacion_inicio = CStr(If(frm.Tag, "")), .usuario_inicio_id = ClsVariablesSesion.Instancia.Usuario.id}
        If Not Guardar(Sub() pc.Insert(getConn, gettrn)) Then Return False
        Presupuesto.lst_PresupuestoCaracteristica.Add(pc)
        Return True
    End Function

    Private Function Guardar(accion As Action) As Boolean
        IniciarTrn()
        Try
            accion()
            gettrn.Commit()
            Return True
        Catch ex As Exception
            gettrn.Rollback()
            MessageBox.Show("Se produjo un error al guardar." & ControlChars.NewLine & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function
#End Region

End Class
