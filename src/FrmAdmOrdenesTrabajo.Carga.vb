' Builds and loads the work-order administration form. The constructor ties it to a client branch
' and rearranges the toolbar, and the Load handler reads configuration to decide which columns,
' menus and buttons appear. Load also captures the grid's default colors and font, which the
' binding handler reuses later. Searches go through the search button handler, which
' RefrescarOrdenes and UbicarOrden call directly. Each rebinding of the orders grid then raises
' DataBindingComplete, which strikes out voided orders, colors the state cell, and merges state,
' characteristic, job and SMS icons into one image with a matching tooltip list.
Imports modEntities
Imports modFunciones.FuncUtiles
Imports System.ComponentModel
Imports modEstilos
Imports Telerik.Reporting.Notifications

Partial Public Class FrmAdmOrdenesTrabajo
	Inherits System.Windows.Forms.Form

	Protected Friend WithEvents dgvOTrabajo As DataGridView

#Region "Variables"
	''' <summary>
	''' Shared service object. The constructor stores the client branch on it, and it supplies the
	''' default date range.
	''' </summary>
	Protected Cls As New ClsServicios
	Protected ClsEst As New ClsEstilo(Nothing)
	''' <summary>
	''' Switches the order total and the line price, discount and subtotal columns on or off
	''' together during Load.
	''' </summary>
	Protected mostrarCostos As Boolean = True
	''' <summary>
	''' Set only by trabajaConEquipo, which Load calls before it checks this flag to swap the
	''' vehicle column for the equipment column.
	''' </summary>
	Private usaEquipo As Boolean = False
	''' <summary>
	''' Created on first use in DataBindingComplete and then reused for every row and every later
	''' rebinding.
	''' </summary>
	Private fuenteTachada As Font
	Private fuenteNormal As Font

#End Region

#Region "Constructor"
	Public Sub New(ClienteSucrusal As cliente_sucursal)

		' Llamada necesaria para el diseñador.
		InitializeComponent()
		desde = Cls.FirstDay()
		hasta = Cls.LastDay()
		'ojo si se agrega algún otro botón al dropdown de agregar, que el pt que sigue se elimine

		btnAgregar.DropDownItems.Remove(btnOTNueva)
		' Drops the whole Add button from the toolbar once its dropdown is empty, so no button is
		' left with nothing to offer.
		If btnAgregar.DropDownItems.Count = 0 Then tsOTrabajo.Items.Remove(btnAgregar)

		Cls.ClienteSucursal = ClienteSucrusal
		colCliente.Visible = True
		tsEstados.Visible = False
		' Hiding the state strip leaves a gap, so each of these controls moves left by that
		' strip's width to close it.
		btnBuscar.Left -= tsEstados.Width
		tsOTrabajo.Left -= tsEstados.Width
		cbxSucursal.Left -= tsEstados.Width
		lblSucursal.Left -= tsEstados.Width
		chkVerOrdenAnulados.Left -= tsEstados.Width

	End Sub

	Public Sub Iniciar()
		' Runs the Load handler by hand, for callers that use the form's controls without showing
		' the form itself.
		FrmAdmOrdenesTrabajo_Load(Me, Nothing)
	End Sub

	Public Overloads ReadOnly Property Pestaña As TabPage
		Get
			Return tbpOTrabajos
		End Get
	End Property

#End Region

#Region "Funciones"
	Public Sub RefrescarOrdenes()
		' Reuses the search button handler with no sender or event args, so that handler must not
		' depend on either.
		btnBuscar_Click(Nothing, Nothing)
	End Sub

	Private Sub setFechas(desde As DateTime, hasta As DateTime)
		' A DateTime compared to Nothing in VB checks against its default value, so an unset start
		' date falls back to a range from the start of last month to the end of the period
		' containing tomorrow.
		If desde = Nothing Then
			desde = Cls.FirstDay(ClsMain.FechaHoy.AddMonths(-1))
			hasta = Cls.LastDay(ClsMain.FechaHoy.AddDays(1))
		End If
		dtpDesde.Value = desde
		dtpHasta.Value = hasta
	End Sub

	Public Sub UbicarOrden(unaOrden As orden)
		dtpDesde.Value = unaOrden.fecha_hora
		dtpHasta.Value = unaOrden.fecha_hora
		' Clears the branch filter to 0 before searching, so the order can be found whatever
		' branch was selected.
		cbxSucursal.SelectedValue = 0
		btnBuscar_Click(Nothing, Nothing)
		' Clears any earlier selection first, so that afterwards only the matching row is
		' selected.
		For Each row As DataGridViewRow In dgvOTrabajo.SelectedRows : row.Selected = False : Next
		For Each row As DataGridViewRow In dgvOTrabajo.Rows
			If CType(row.DataBoundItem, orden).id = unaOrden.id Then
				' Stops at the first row whose bound order has the same id, and passes the id on
				' to the overload that takes it. If no row matches, nothing stays selected.
				row.Selected = True : UbicarOrden(unaOrden.id) : Exit Sub
			End If
		Next
	End Sub

#End Region

#Region "Load form"


	Private Sub FrmAdmOrdenesTrabajo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		ClsEst.AplicarEstilo(Me, False)

		dgvOTrabajo.AutoGenerateColumns = False
		dgvOTrabLinea.AutoGenerateColumns = False
		Me.Text = "Administrar Ordenes de Trabajo"
		btnOrdDialogos.Image = My.Resources.historial

		ColocarHotKeys(False)
		' DataBindingComplete gives a state cell these colors when no characteristic matches the
		' order's state. It also builds its strikeout and regular fonts from this font.
		colFore = dgvOTrabajo.DefaultCellStyle.ForeColor
		colBack = dgvOTrabajo.DefaultCellStyle.BackColor
		colSelFore = dgvOTrabajo.DefaultCellStyle.SelectionForeColor
		colSelBack = dgvOTrabajo.DefaultCellStyle.SelectionBackColor
		fuente = dgvOTrabajo.DefaultCellStyle.Font

		trabajaConEquipo()
		parametro.GetBusquedaInicialDesdeHasta(dtpDesde.Value, dtpHasta.Value, "Ordenes deTrabajo", 1)

		colOrdTotal.Visible = mostrarCostos
		colLinPrecio.Visible = mostrarCostos
		colLinDescuento.Visible = mostrarCostos
		colLinSubTotal.Visible = mostrarCostos

		With btnEstados
			For Each estado In ClsEnumerados.Instancia.lst_Orden_Estado
				Dim tsmi As New ToolStripMenuItem
				tsmi.Name = "tsmi" & estado
				' Every state starts checked except "ENTREGADA". Each click then flips the item's
				' check mark through tsmiEstado_Click.
				tsmi.Checked = (estado <> "ENTREGADA")
				tsmi.Text = estado
				tsmi.Tag = estado
				AddHandler tsmi.Click, AddressOf tsmiEstado_Click
				.DropDownItems.Add(tsmi)
			Next
		End With

		With cbxSucursal
			.ValueMember = "id"
			.DisplayMember = "nombre"
			.DataSource = ClsEnumerados.Instancia.get_lst_SucursalesSesionTodas(False, True, False)
			.SelectedValue = ClsVariablesSesion.Instancia.Sucursal.id
			cbxAjustaAncho(cbxSucursal)
		End With

		' Folds a lone "new order" entry into the Add button itself, so one click opens it without
		' a dropdown.
		If btnAgregar.DropDownItems.Count = 1 AndAlso btnAgregar.DropDownItems(0) Is btnOTNueva Then
			btnAgregar.Text &= " " & btnOTNueva.Text
			AddHandler btnAgregar.Click, AddressOf btnOTNueva_Click
			btnAgregar.DropDownItems.Clear()
		End If

		If tsOTrabajo.Items.Count = 0 Then tsOTrabajo.Visible = False
		If Not cfg_Configuracion.Param_USA_WEBSERVICE_FOTOS Then
			btnRegenerarArchivo.Visible = False
		End If

		If usaEquipo Then
			colVehiculo.Visible = False
			colEquipo.Visible = True
		End If

		' The parameter is stored as text, converted to a number, and only an exact 1 shows the
		' client-branch column.
		If CDbl(parametro.GetValor("USA CLIENTE SUCURSAL", "0", "Si el sistema maneja sucursales para clientes")) = 1 Then
			'Si el sistema maneja sucursales para clientes entonces las ordenes también
			colClienteSucursal.Visible = True
		End If

		' The send-mail item is removed unless an active template exists whose category is for
		' work orders.
		If Not ClsEnumerados.Instancia.lstSalutacionPlantillaActiva.Exists(Function(x) x.Salutacion_categoria.vTipoAdic = "ORDEN DE TRABAJO") Then
			cmsOTrabajo.Items.Remove(btnEnviarMailOT)
		End If

		' This has to run before the next block, because that block reads the combo's selected
		' value. Loading the combo selects the first entry, "creacion".
		CargarCbxFiltroByFechaCreacionOrCompromiso()

		If cfg_Configuracion.Param_USA_HORA_EN_FECHA_COMPROMISO_OT Then
			If cbxFechaCreacionOCompromiso.SelectedValue IsNot Nothing AndAlso cbxFechaCreacionOCompromiso.SelectedValue = "compromiso" Then
				ClsServicios.AjustarFormatoFechaCompromisoOT(True, dtpDesde, dtpHasta)
				colCompromiso.DefaultCellStyle.Format = "g"
			End If
		Else
			' When commitment dates carry no hour, the combo moves 12 pixels left.
			cbxFechaCreacionOCompromiso.Left -= 12
		End If

		If cfg_Configuracion.Param_PRODUCTO_CANTIDAD_CON_DECIMALES <> "SI" Then
			' When quantities are not set to allow decimals, this column shows whole numbers. For
			' example, 12.00 appears as "12".
			dgvOTrabLinea.Columns(colCantidad.Index).DefaultCellStyle.Format = "N0"
		End If

	End Sub

	Private Sub CargarCbxFiltroByFechaCreacionOrCompromiso()
		Dim lst As New List(Of datoCadena)
		lst.Add(New datoCadena With {.id = "creacion", .valor = "Creación"})
		lst.Add(New datoCadena With {.id = "compromiso", .valor = "Compromiso"})
		With cbxFechaCreacionOCompromiso
			.ValueMember = "id"
			.DisplayMember = "valor"
			.DataSource = lst
			.SelectedIndex = 0
			cbxAjustaAncho(cbxFechaCreacionOCompromiso)
		End With
	End Sub

	Private Sub trabajaConEquipo()
		Dim conf As New formulario_configuracion
		' Looks up this form's configuration by name, ignoring case. If none is found, the empty
		' configuration created above is used.
		Dim confDto As formulario_configuracion = ClsEnumerados.Instancia.lstFormularioConfiguracion.Find(Function(x) x.nombre_form.Trim.ToUpper = "FrmAdmOrdenesTrabajo".Trim.ToUpper)
		If confDto IsNot Nothing Then
			conf = confDto
		End If
		If String.IsNullOrEmpty(conf.adicionales) = False Then
			Try
				' A numeric "equipo" value turns into a Boolean: "0" gives False and any other
				' number gives True. Errors are swallowed and the flag keeps its default of False.
				If IsNumeric(conf.getAdicional("equipo")) Then
					usaEquipo = CBool(conf.getAdicional("equipo"))
				End If
			Catch ex As Exception
			End Try
		End If
	End Sub

	Private Sub FrmAdmOrdenesTrabajo_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
		' Raises the tab-selection logic once the form is visible, with the tab page's parent
		' control as the sender.
		tbcPestanias_SelectedIndexChanged(tbpOTrabajos.Parent, New EventArgs)
	End Sub
#End Region

	Private Sub tsmiEstado_Click(sender As Object, e As EventArgs)
		With CType(sender, ToolStripMenuItem)
			.Checked = Not .Checked
		End With
	End Sub

	Private Sub dgvOTrabajo_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvOTrabajo.DataBindingComplete

		For Each fila As DataGridViewRow In dgvOTrabajo.Rows
			Dim orden As orden = CType(fila.DataBoundItem, orden)

			Dim lst_imgs As New List(Of Image)


			' pongo la descripcion en el tooltip de la imagen para que se vea a modo de lista
			fila.Cells(colOrdImagenes.Index).ToolTipText = ""

			'cambio color a la fila por anulado
			If orden.anulado Then
				' The font is built once from the font captured at load, so the strikeout never
				' stacks on an earlier style.
				If fuenteTachada Is Nothing Then fuenteTachada = New Font(fuente.FontFamily, fuente.Size, FontStyle.Strikeout)
				fila.DefaultCellStyle.Font = fuenteTachada
			Else
				If fuenteNormal Is Nothing Then fuenteNormal = New Font(fuente.FontFamily, fuente.Size, FontStyle.Regular)
				fila.DefaultCellStyle.Font = fuenteNormal
			End If

			' The state's characteristic supplies the state cell's color, its icon and the first
			' tooltip line.
			Dim caracteristica = ClsEnumerados.Instancia.lstCaracteristica.Find(Function(x) x.id = orden.id_orden_estado)
			If caracteristica IsNot Nothing Then
				Dim color As Color = ClsEstilo.getColor(caracteristica.color)
				fila.Cells(colEstado.Index).Style.ForeColor = color
				fila.Cells(colEstado.Index).Style.SelectionForeColor = color
				If caracteristica.vImagen(True, False) IsNot Nothing Then
					lst_imgs.Add(caracteristica.vImagen(True, False))
				End If
				fila.Cells(colOrdImagenes.Index).ToolTipText &= "Orden " & orden.v_Estado & vbNewLine
			Else
				fila.Cells(colEstado.Index).Style.ForeColor = colFore
				fila.Cells(colEstado.Index).Style.SelectionForeColor = colSelFore
			End If
			' el tooltip del estado tiene la fecha de ultimo estado de orden
			fila.Cells(colEstado.Index).ToolTipText = orden.vUltimaLinea.fechahora.ToString("g")

			' pongo las caracteristicas de la orden asociadas al estado de orden
			If orden.vVehiculoEstado.id > 0 Then
				lst_imgs.Add(My.Resources.vuelta_al_auto)
				fila.Cells(colOrdImagenes.Index).ToolTipText &= "Vuelta al Auto: " & orden.vVehiculoEstado.fechahora.ToShortDateString() & vbNewLine
			End If
			If orden.vEquipoEstado.id > 0 Then
				lst_imgs.Add(My.Resources.equipo_aire)
				fila.Cells(colOrdImagenes.Index).ToolTipText &= "Estado del Equipo: " & orden.vEquipoEstado.fechahora.ToShortDateString() & vbNewLine
			End If

			' Only characteristics that are still open, other than SMS ones, are listed here, oldest first.
			For Each car In (From x In orden.lst_OrdenCaracteristica
											Where x.fin = "1900-01-01 00:00:00" AndAlso x.Caracteristica.tipo <> "ORDEN.SMS_ENVIADO" AndAlso x.Caracteristica.tipo <> "ORDEN.SMS_RESPONDIDO" 'Orden caracteristica que no está cerrada
											Order By x.inicio Select x).ToList
				If car.Caracteristica.vImagen(True, False) IsNot Nothing Then
					lst_imgs.Add(car.Caracteristica.vImagen(True, False))
				End If
				fila.Cells(colOrdImagenes.Index).ToolTipText &= car.inicio.ToString("g") & " " & car.Caracteristica.descripcion & IIf(car.observacion_inicio.Trim.Length = 0, "", ": " & car.observacion_inicio.Trim) & vbNewLine
			Next

			' Groups the order's jobs by their characteristic id, so a characteristic shared by
			' several jobs adds one icon and one tooltip line.
			For Each unaCar In (From x In orden.lst_OrdenTrabajo
																								Where x.Trabajo_precio.vCaracteristica.id > 0
																								Group x By id = x.Trabajo_precio.vCaracteristica.id Into Group Select Group.First.Trabajo_precio.vCaracteristica).ToList
				If unaCar.vImagen(True, False) IsNot Nothing Then
					lst_imgs.Add(unaCar.vImagen(True, False))
				End If
				fila.Cells(colOrdImagenes.Index).ToolTipText &= unaCar.descripcion & vbNewLine
			Next

			' SMS characteristics are left out of the earlier loop and added here, open or closed,
			' so their icons always come last.
			For Each car In (From x In orden.lst_OrdenCaracteristica
											Where x.Caracteristica.tipo = "ORDEN.SMS_ENVIADO" _
											Or x.Caracteristica.tipo = "ORDEN.SMS_RESPONDIDO"
											Order By x.inicio Select x).ToList

				If car.Caracteristica.vImagen(True, False) IsNot Nothing Then
					lst_imgs.Add(car.Caracteristica.vImagen(True, False))
				End If
				fila.Cells(colOrdImagenes.Index).ToolTipText &= car.inicio.ToString("g") & " " & car.Caracteristica.descripcion & IIf(car.observacion_inicio.Trim.Length = 0, "", ": " & car.observacion_inicio.Trim) & vbNewLine
			Next

			If lst_imgs.Count > 0 Then
				' Every collected icon is merged into one image for the cell. An order with no
				' icons gets the empty image instead, so the cell never keeps an image from an
				' earlier binding.
				fila.Cells(colOrdImagenes.Index).Value = UnirImagenes(lst_imgs, 1)
			Else
				fila.Cells(colOrdImagenes.Index).Value = My.Resources.vacio
			End If
		Next

	End Sub

End Class
