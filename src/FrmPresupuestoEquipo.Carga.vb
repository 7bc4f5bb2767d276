' Fills the budget screen from the shared Cls.Presupuesto object and lets the user attach a
' client, an equipment code and job or product lines. CargarPresupuesto sets the date, number and
' expiry, then hands off to MostrarCliente and MostrarEquipo, which repaint their areas from that
' same object. Each line-adding handler calls Cls.AgregarLinea, rebinds bgsLineas to the lines not
' marked "D" sorted by vOrdenAdic, and reruns the grid's selection handler. DataBindingComplete
' then sets row tooltips, the work-order icons and the total. Client and equipment changes both go
' through SetClienteSucursal and MostrarCliente, so the client-dependent controls are redrawn
' after either one.
Imports modEntidad
Imports modEstilos
Imports modEntities
Imports modFunciones
Imports modVentas
Imports clsPrint = modVentas.ClsPrint
Imports modImagenes
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports modServicios
Imports modRecursos
Imports modComunicacion
Imports modTesoreria
Imports modStock
Imports modReportes
Imports modPermisos

Partial Public Class FrmPresupuestoEquipo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A budget with id &gt; 0 is treated as saved and shows its stored date and number; any other
    ''' id gets today's date and a newly built number.
    ''' </summary>
    Private Sub CargarPresupuesto()

        ' The value is a string and is turned into a day count with CInt; "7" is used when the
        ' parameter has no value.
        Dim diasPresupuesto As String = parametro.GetValor("PRESUPUESTO DIAS VENCIMIENTO", "7", "Numero de dias para la leyenda de vencimiento del presupuesto")

        With Cls.Presupuesto
            If .id > 0 Then
                lblFecha.Text = .fechahora.ToShortDateString()
                lblNroPresup.Text = .nro_presupuesto
                ' A stored expiry wins; without one the expiry is the creation date plus the
                ' parameter, e.g. created on the 10th with "7" gives the 17th.
                Dim vencimiento As String = .getAdicional("vencimiento")
                If vencimiento <> "" Then
                    dtpFechaVencimiento.Value = CDate(vencimiento)
                Else
                    dtpFechaVencimiento.Value = .fechahora.AddDays(CInt(diasPresupuesto))
                End If
            Else
                lblFecha.Text = ClsMain.FechaHoy
                ' The number is the session branch number padded to 4 characters, a dash, then
                ' ReturnLastNro padded to 8, so branch 3 and 125 give "0003-00000125".
                lblNroPresup.Text = CerosAIzq(ClsVariablesSesion.Instancia.Sucursal.nro, 4, "0") & "-" & CerosAIzq(Cls.Presupuesto.ReturnLastNro(), 8, "0")
                dtpFechaVencimiento.Value = ClsVariablesSesion.Instancia.FechaHoy.AddDays(CInt(diasPresupuesto))
            End If

            txtObservaciones.Text = .observaciones
            ' MostrarCliente also reloads payment forms and revalidates the client label, so it
            ' runs after the observations are set.
            MostrarCliente()
            MostrarEquipo()
        End With

    End Sub

    ''' <summary>
    ''' The id &gt; 0 test puts btnBuscarCliente in "remove" or "search" mode, and
    ''' btnBuscarCliente_Click uses the same test to decide what a click does.
    ''' </summary>
    Private Sub MostrarCliente()
        If Cls.Presupuesto.Cliente.id > 0 Then
            btnBuscarCliente.Image = My.Resources.Resources.borrar
            Me.ToolTip1.SetToolTip(btnBuscarCliente, "Quitar cliente")
            lblCliente.Text = Cls.Presupuesto.Cliente.ApeyNom
            lblCliente.Font = New Font(lblCliente.Font.FontFamily.Name, 8, FontStyle.Bold)
            LinkLblTelefono.Text = Cls.Presupuesto.Cliente.v_lstTelefonoPredeterminado
            LinkLblTelefono.Font = New Font(lblCliente.Font.FontFamily.Name, 8, FontStyle.Bold)
            lblTitDatosCliente.Visible = False
            ' The account-statement button appears only for a set client and only when the form is
            ' not shown modally.
            btnEstadoCuenta.Visible = Not Modal
        Else
            btnBuscarCliente.Image = My.Resources.Resources.buscar
            Me.ToolTip1.SetToolTip(btnBuscarCliente, "Buscar cliente")
            lblCliente.Text = "(Sin especificar)"
            lblCliente.Font = New Font(lblCliente.Font.FontFamily.Name, 8, FontStyle.Regular)
            LinkLblTelefono.Text = "(Sin especificar)"
            LinkLblTelefono.Font = New Font(lblCliente.Font.FontFamily.Name, 8, FontStyle.Regular)
            lblTitDatosCliente.ForeColor = Color.Gray
            lblTitDatosCliente.Visible = True
            btnEstadoCuenta.Visible = False
        End If
        ' The panel is cleared first so that each call holds a single client-data table instead of
        ' stacking them.
        pnlDatosCliente.Controls.Clear()
        pnlDatosCliente.Controls.Add(ClsCliente.getTableDatosCliente(Cls.Presupuesto.Cliente, Cls.Presupuesto.ClienteSucursal))
        CargarFormasPago()
        ' The validating handler is called directly with Nothing as its event arguments.
        lblCliente_Validating(lblCliente, Nothing)
    End Sub

    ''' <summary>
    ''' A code that is empty or only spaces shows the placeholder; the order buttons are shown when
    ''' a code exists, and this method never hides them.
    ''' </summary>
    Private Sub MostrarEquipo()
        If Cls.Presupuesto.Equipo.codigo.Trim.Length > 0 Then
            txtEquipo.Text = Cls.Presupuesto.Equipo.codigo
            lblEquipo.Text = Cls.Presupuesto.Equipo.vMarcaModelo
            btnEstadoEquipo.Enabled = True
            btnGenerarOrden.Visible = True
            btnGenerarOrdenAgil.Visible = True
        Else
            txtEquipo.Text = ""
            lblEquipo.Text = "(Indique el código del equipo)"
            btnEstadoEquipo.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A client is required because the dialog is opened with the client's price list id.
    ''' </summary>
    Private Sub btnBuscarTrabajos_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarTrabajos.Click
        If Cls.Presupuesto.Cliente.id > 0 Then
            Dim dlgTab As New DlgTrabajos(Me.txtTrabajo.Text, True, Me.mostrarPrecios, Nothing, Cls.Presupuesto.Cliente.lista_precio_id, Nothing)
            If dlgTab.ShowDialog = DialogResult.OK Then
                Dim ordenAdic As Integer
                If Cls.Presupuesto.lstPresupuestoLinea.Any Then
                    ' New lines take the highest vOrdenAdic plus one so they sort last, e.g.
                    ' existing 0, 1, 2 give 3; lines marked "D" are still counted here.
                    ordenAdic = Cls.Presupuesto.lstPresupuestoLinea.Max(Function(x) x.vOrdenAdic) + 1
                Else
                    ordenAdic = 0
                End If
                Me.Cls.AgregarLinea(dlgTab.Tag, Nothing, ordenAdic)
                ' Only lines whose EstadoFila is not "D" are bound, ordered by vOrdenAdic;
                ' ResetBindings(False) makes the grid redraw the new list.
                bgsLineas.DataSource = Me.Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D").OrderBy(Function(x) x.vOrdenAdic).ToList
                bgsLineas.ResetBindings(False)
                dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)
                txtTrabajo.SelectAll()
            End If
        Else
            MessageBox.Show("Debe Seleccionar un Cliente", "Seleccione Cliente", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Enter tries a direct lookup of the typed code; when nothing is found, the search dialog
    ''' opens and uses the same text as its filter.
    ''' </summary>
    Private Sub txtTrabajo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTrabajo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim trabajo = Cls.getTrabajoPrecio(Me.txtTrabajo.Text)
            If trabajo IsNot Nothing Then
                ' Lines added this way get order 0, so after sorting they sit among the other
                ' order-0 lines, not at the end.
                Cls.AgregarLinea(trabajo, Nothing, 0)
                bgsLineas.DataSource = Me.Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D").OrderBy(Function(x) x.vOrdenAdic).ToList
                bgsLineas.ResetBindings(False)
                dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)
                txtTrabajo.SelectAll()
            Else
                btnBuscarTrabajos_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub btnBuscarProductos_Click(sender As Object, e As EventArgs) Handles btnBuscarProductos.Click
        If Cls.Presupuesto.Cliente.id > 0 Then
            ' The typed product text, the budget's equipment and the client's price list are
            ' passed to the existence search.
            Dim dlgProd As New DlgProductoExistencias(ClsVariablesSesion.Instancia, txtProducto.Text, True, Cls.Presupuesto.Equipo, True, True, False, Nothing, Me.mostrarPrecios, Cls.Presupuesto.Cliente.lista_precio_id, Nothing, "")
            If dlgProd.ShowDialog = DialogResult.OK Then
                ' Only the first selected existence is used, even if the dialog returned several.
                Dim producto As producto = CType(dlgProd.Tag, List(Of npProductoExistencia)).First.Producto
                ' The product carries the client's price list id into AgregarLinea.
                producto.listaPrecioId = Cls.Presupuesto.Cliente.lista_precio_id
                Dim ordenAdic As Integer
                If Cls.Presupuesto.lstPresupuestoLinea.Any Then
                    ordenAdic = Cls.Presupuesto.lstPresupuestoLinea.Max(Function(x) x.vOrdenAdic) + 1
                Else
                    ordenAdic = 0
                End If
                Me.Cls.AgregarLinea(Nothing, producto, ordenAdic)
                bgsLineas.DataSource = Me.Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D").OrderBy(Function(x) x.vOrdenAdic).ToList
                bgsLineas.ResetBindings(False)
                dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)
                txtProducto.SelectAll()
            End If
        Else
            MessageBox.Show("Primero Seleccione un Cliente", "Seleccione Cliente", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the job field, this checks for a client before the direct lookup, then falls back to
    ''' the search dialog when the code is not found.
    ''' </summary>
    Private Sub txtProducto_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtProducto.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Cls.Presupuesto.Cliente.id > 0 Then
                Dim producto = Cls.getProducto(Me.txtProducto.Text)
                If producto IsNot Nothing Then
                    producto.listaPrecioId = Cls.Presupuesto.Cliente.lista_precio_id
                    Cls.AgregarLinea(Nothing, producto, 0)
                    bgsLineas.DataSource = Me.Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D").OrderBy(Function(x) x.vOrdenAdic).ToList
                    bgsLineas.ResetBindings(False)
                    dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)
                    txtProducto.SelectAll()
                Else
                    btnBuscarProductos_Click(Nothing, Nothing)
                End If
            Else
                MessageBox.Show("Primero Seleccione un Cliente", "Seleccione Cliente", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub txtProducto_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProducto.Enter
        ' Shows the field's tooltip immediately on focus instead of waiting for the mouse to
        ' hover.
        Me.ToolTip1.Show(Me.ToolTip1.GetToolTip(sender), CType(sender, IWin32Window))
    End Sub

    ''' <summary>
    ''' Each bound row's item is assigned in turn to Cls.PresupuestoLinea, so after the loop that
    ''' property holds the last row's line; with no rows it is left unchanged.
    ''' </summary>
    Private Sub dgvPresupuestoLinea_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvPresupuestoLinea.DataBindingComplete
        For Each row As DataGridViewRow In dgvPresupuestoLinea.Rows
            Cls.PresupuestoLinea = row.DataBoundItem
            row.Cells(colDescripcion.Index).ToolTipText = Cls.PresupuestoLinea.descripcion
            ' Pending lines show an empty icon; any other line shows a lock and the number of its
            ' work order in the tooltip.
            If Cls.PresupuestoLinea.vPendiente Then
                row.Cells(colOT.Index).Value = My.Resources.Resources.vacio
                row.Cells(colOT.Index).ToolTipText = ""
            Else
                row.Cells(colOT.Index).Value = My.Resources.Resources.lock
                row.Cells(colOT.Index).ToolTipText = "Orden de Trabajo Nro: " & Cls.PresupuestoLinea.vOrden.nro_orden
            End If
            ' Only lines tied to a promotion line get a discount tooltip.
            If Cls.PresupuestoLinea.promocion_linea_id > 0 Then
                row.Cells(colDescuento.Index).ToolTipText = Cls.PresupuestoLinea.PromocionLinea.vDescripcionLarga
            Else
                row.Cells(colDescuento.Index).ToolTipText = ""
            End If
        Next
        dgvPresupuestoLinea_SelectionChanged(Nothing, Nothing)

        ' The empty branch leaves the OT column as it is; it is hidden unless the budget is saved
        ' and has at least one non-pending line, and it is never shown again here.
        If Cls.Presupuesto.id <> 0 AndAlso Cls.Presupuesto.lstPresupuestoLinea.Exists(Function(x) x.vPendiente = False) Then
        Else
            colOT.Visible = False
        End If

        ' The "c" format writes the total in the current culture's currency style.
        lblTotal.Text = String.Format("{0:c}", Cls.Presupuesto.vPrecioTotal)

    End Sub

    Private Sub btnModificarEquipo_Click(sender As Object, e As EventArgs) Handles btnModificarEquipo.Click
        If MsgBox("Está por actualizar los datos del equipo: " & Cls.Presupuesto.Equipo.codigo & " ya registrado." _
                + vbNewLine & "Si lo que desea es indicar uno nuevo, seleccione la opción NO y cargue el nuevo código. ¿Desea continuar?", vbYesNo, "Pregunta") = MsgBoxResult.Yes Then
            ' After the user confirms, the equipment field's KeyDown handler is replayed with a
            ' Tab key.
            txtEquipo_KeyDown(sender, New KeyEventArgs(Keys.Tab))
        End If
    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        ' With a client set, a click clears the client, its entity id and its branch id instead of
        ' searching.
        If Cls.Presupuesto.Cliente.id > 0 Then
            Cls.Presupuesto.entidad_id = 0
            Cls.Presupuesto.cliente_sucursal_id = 0
            Cls.Presupuesto.Cliente = Nothing
        Else
            Dim dlgClie As New DlgCliente
            If dlgClie.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim ClienteSeleccionado As New cliente
                ClienteSeleccionado = dlgClie.Tag
                ' Warns only when the saved equipment already has associated clients and none of
                ' them shares the chosen client's entidad_id.
                If Cls.Presupuesto.Equipo.id > 0 AndAlso Cls.Presupuesto.Equipo.lstClienteEquipo.Count > 0 AndAlso
                    (Cls.Presupuesto.Equipo.lstClienteEquipo.Find(Function(x) x.Cliente.entidad_id = ClienteSeleccionado.entidad_id) Is Nothing) Then
                    Dim msg As String = ""
                    msg = "Equipo: " & Cls.Presupuesto.Equipo.vCodigoMarcaModelo & vbNewLine & vbNewLine & "Clientes asociados: " & vbNewLine
                    For Each eq_cli In Cls.Presupuesto.Equipo.lstClienteEquipo
                        msg = msg & "         - " & eq_cli.Cliente.ApeyNom & ", DNI: " & eq_cli.Cliente.nro_documento & vbNewLine
                    Next
                    msg = msg & vbNewLine & vbNewLine & "*Si Guarda el presupuesto con un cliente distinto, este se asociará al equipo. " & vbNewLine & " Para más información vaya a la Gestión de Equipos"
                    Dim frm As New FrmInfo("Advertencia", msg, "¿Desea seleccionar el cliente de todas formas?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1)
                    If frm.ShowDialog = DialogResult.Yes Then
                        ' SetClienteSucursal may set the client from the chosen branch, but the
                        ' next line then sets it to the dialog's client.
                        SetClienteSucursal(ClienteSeleccionado)
                        Cls.Presupuesto.Cliente = ClienteSeleccionado
                        txtTrabajo.Select()
                    End If
                Else
                    SetClienteSucursal(ClienteSeleccionado)
                    Cls.Presupuesto.Cliente = ClienteSeleccionado
                    txtTrabajo.Select()
                End If
            End If
            dlgClie.Dispose()
        End If
        MostrarCliente()
        ' The equipment field is revalidated because the client has just changed.
        txtEquipo_Validating(txtEquipo, Nothing)
    End Sub

    ''' <summary>
    ''' With more than one branch a picker is shown; with exactly one, only its id is stored; with
    ''' none, or a null list, nothing is set.
    ''' </summary>
    Private Sub SetClienteSucursal(ByVal ClienteSeleccionado As cliente)
        If ClienteSeleccionado.lst_Cliente_sucursal IsNot Nothing Then
            If ClienteSeleccionado.lst_Cliente_sucursal.Count > 1 Then
                ' The whole branch object is kept as the last column so the picker can return it
                ' through Tag.
                Dim lst_sucursales = (From l In ClienteSeleccionado.lst_Cliente_sucursal Select l.nombre, l.direccion, l.vZonaNombre, l).ToList
                Dim f As New FrmGrillaConBuscador(lst_sucursales, "Sucursal Cliente: " & ClienteSeleccionado.ApeyNom)
                ClsEstilo.AplicarEstilo(f, True, ClsVariablesSesion.Instancia)
                If f.ShowDialog = DialogResult.OK Then
                    Dim sucursalSel As cliente_sucursal = f.Tag
                    Cls.Presupuesto.cliente_sucursal_id = sucursalSel.id
                    Cls.Presupuesto.ClienteSucursal = sucursalSel
                    Cls.Presupuesto.entidad_id = sucursalSel.Cliente.entidad_id
                    Cls.Presupuesto.Cliente = sucursalSel.Cliente
                End If
            ElseIf ClienteSeleccionado.lst_Cliente_sucursal.Count = 1 Then
                Cls.Presupuesto.cliente_sucursal_id = ClienteSeleccionado.lst_Cliente_sucursal.FirstOrDefault.id
            End If
            If Cls.Presupuesto.cliente_sucursal_id > 0 Then
                ' TextLength is used as a condition: any non-zero length adds a line break before
                ' the branch note.
                If txtObservaciones.TextLength Then
                    txtObservaciones.Text &= vbNewLine
                End If
                ' The note is appended each time the method runs while a branch id is set on the
                ' budget.
                txtObservaciones.Text &= "Suc.: " & Cls.Presupuesto.ClienteSucursal.nombre & " (" & Cls.Presupuesto.ClienteSucursal.direccion & ")"
            End If
        End If
    End Sub

    ''' <summary>
    ''' The base form always throws here, so a form that inherits this one must override the handler
    ''' before the button can be used.
    ''' </summary>
    Protected Overridable Sub btnEstadoCuenta_Click(sender As Object, e As EventArgs) Handles btnEstadoCuenta.Click
        Throw New System.NotImplementedException("Debe implementarse en el formulario Heredado.")
    End Sub

    ''' <summary>
    ''' Every key release looks up the typed code through the session connection, so the screen
    ''' follows the text while it is typed.
    ''' </summary>
    Private Sub txtEquipo_KeyUp(sender As Object, e As KeyEventArgs) Handles txtEquipo.KeyUp
        Dim equipo As New equipo
        equipo.FillByCodigo(txtEquipo.Text, ClsVariablesSesion.Instancia.getConn)
        If equipo.id <> 0 Then
            ' The same equipment keeps its object, with the data edited in FrmEquipo and not yet saved.
            If equipo.id <> Cls.Presupuesto.Equipo.id Then Cls.Presupuesto.Equipo = equipo
            Cls.Presupuesto.equipo_id = equipo.id
            MostrarEquipo()
            ' Outside budgets of the management kind, the equipment's active client replaces the
            ' budget's client.
            If Not presupuestoDeGestion Then
                Cls.Presupuesto.Cliente = equipo.ClienteActivo
                ' Here entidad_id is taken from the active client's id, while the client dialog
                ' path takes it from entidad_id.
                Cls.Presupuesto.entidad_id = equipo.ClienteActivo.id
            End If
            ' A branch is chosen only when none is set yet, so an earlier branch choice is kept.
            If Cls.Presupuesto.cliente_sucursal_id = 0 Then
                SetClienteSucursal(equipo.ClienteActivo)
            End If

            MostrarCliente()

            ' Editing equipment data is enabled only for users with the "MODIFICAR DATOS EQUIPO"
            ' permission, and this branch never disables it.
            If ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "MODIFICAR DATOS EQUIPO") Then
                btnModificarEquipo.Enabled = True
            End If
            ' The images are reloaded by calling the image button handler with Nothing as its
            ' arguments.
            btnImagenes_Click(Nothing, Nothing)

        ElseIf equipo.id = 0 And txtEquipo.Text = Cls.Presupuesto.Equipo.codigo Then
            btnModificarEquipo.Enabled = True
            btnImagenes_Click(Nothing, Nothing)
            lblEquipo.Text = Cls.Presupuesto.Equipo.vMarcaModelo
        Else
            ' Any other text clears the label and blocks editing.
            btnModificarEquipo.Enabled = False
            lblEquipo.Text = ""
        End If
    End Sub

End Class
