Imports modEntities
Imports modReportes

''' <summary>
''' Settlement tab of FrmAdmLiqHojaRuta: the receipts of the sheet's stops (ClsFilaRecibo rows), the payment method
''' given to the receipts picked (ClsFilaFormaPagoRecibo rows, ClsDatosPagoMasivo) and "Liquidar", which saves the receipts and the
''' responsible of what stays on account and stamps the sheet settled (ClsLogistica.PersistirLiquidarHojaRuta);
''' a settled sheet prints instead.
''' </summary>
Public Class FrmLiquidarHojaRuta
    Inherits Form

    Friend WithEvents dgvRecibos As New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToAddRows = False, .ReadOnly = True}
    ''' <summary>
    ''' The checkbox column stays editable so receipts can be marked; the text columns are set
    ''' read-only one by one.
    ''' </summary>
    Friend WithEvents dgvFormaPago As New DataGridView With {.Dock = DockStyle.Bottom, .Height = 150, .AutoGenerateColumns = False, .AllowUserToAddRows = False}
    Friend WithEvents chkAgrupado As New CheckBox With {.Text = "Agrupar por recibo", .Checked = True, .Dock = DockStyle.Top}
    Friend WithEvents cbxFormaPago As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .DisplayMember = "nombre", .Dock = DockStyle.Bottom}
    Friend WithEvents btnAplicarFormaPago As New Button With {.Text = "Aplicar forma de pago a los recibos marcados", .Dock = DockStyle.Bottom}
    Friend WithEvents btnLiquidar As New Button With {.Text = "Liquidar", .Dock = DockStyle.Bottom}
    ''' <summary>
    ''' Supplies the sheet (HojaDeRuta), the receipt loading, the transaction and the persistence
    ''' used throughout the form.
    ''' </summary>
    Private ReadOnly Cls As ClsLogistica
    ''' <summary>
    ''' Nothing means every stop is shown; set only through MostrarComprobantesFiltrados and kept
    ''' for every later refresh.
    ''' </summary>
    Private _filtro As List(Of hoja_ruta_comprobante)

    Public Sub New(sesion As ClsVariablesSesion, cls As ClsLogistica)
        Me.Cls = cls
        Text = "Liquidación"
        For Each c In {"descripcion", "importe", "vDetalleFormasDePago", "vSaldoCtaCte"}
            dgvRecibos.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = c, .HeaderText = c})
        Next
        dgvFormaPago.Columns.Add(New DataGridViewCheckBoxColumn With {.DataPropertyName = "Seleccionado", .HeaderText = ""})
        For Each c In {"vCliente", "vComprobantes", "vTotal", "vFormaPagoActual"}
            dgvFormaPago.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = c, .HeaderText = c, .ReadOnly = True})
        Next
        ' Payment methods whose tipo is "CTA CTE" (compared upper-cased) are left out of the batch
        ' choice.
        cbxFormaPago.DataSource = ClsEnumerados.Instancia.Formas_Pago.FindAll(Function(f) f.tipo.ToUpper <> "CTA CTE")
        Controls.AddRange({dgvRecibos, chkAgrupado, dgvFormaPago, cbxFormaPago, btnAplicarFormaPago, btnLiquidar})
        ' A settled sheet opens in print mode with batch payment disabled; an unsettled one has
        ' its receipts loaded before the first Mostrar.
        If cls.HojaDeRuta.v_liquidada Then
            btnLiquidar.Text = "Imprimir"
            btnAplicarFormaPago.Enabled = False
        Else
            cls.CargarRecibosAutomaticamente()
        End If
        Mostrar()
    End Sub

    ''' <summary>The receipts of the stops shown (all, or those filtered unless all are asked for).</summary>
    Private Function Recibos(Optional todos As Boolean = False) As List(Of recibo)
        ' Adds each stop's receipt that has a factura_id and at least one line, unless the list
        ' already holds it by reference or by the same nonzero id; unsaved receipts (id 0) are
        ' matched by reference only.
        Dim lst = ClsLogistica.RecibosDeLaHoja(Cls.HojaDeRuta, False)
        For Each h In Cls.HojaDeRuta.lstHojaRutaComprobante.Where(Function(x) x.factura_id > 0 AndAlso x.Recibo.lst_ReciboLinea.Count > 0)
            If Not lst.Exists(Function(r) r Is h.Recibo OrElse (r.id > 0 AndAlso r.id = h.Recibo.id)) Then lst.Add(h.Recibo)
        Next
        If _filtro IsNot Nothing AndAlso Not todos Then
            Dim ids = _filtro.Select(Function(h) h.factura_id).ToList
            lst = lst.FindAll(Function(r) r.lst_ReciboLinea.Exists(Function(l) ids.Contains(l.factura_id)))
        End If
        Return lst
    End Function

    Private Sub Mostrar()
        Dim lst = Recibos()
        ' The sheet is passed to the row builder only while it is unsettled.
        dgvRecibos.DataSource = ClsFilaRecibo.ArmarFilas(lst, chkAgrupado.Checked, If(Cls.HojaDeRuta.v_liquidada, Nothing, Cls.HojaDeRuta))
        ' Only unsaved receipts (id 0) can get a payment method, so saved receipts never appear in
        ' the lower grid.
        dgvFormaPago.DataSource = ClsFilaFormaPagoRecibo.ArmarFilas(lst.FindAll(Function(r) r.id = 0))
    End Sub

    Public Sub MostrarComprobantesFiltrados(lst As List(Of hoja_ruta_comprobante))
        ' Passing Nothing shows every stop again.
        _filtro = lst
        Mostrar()
    End Sub

    Private Sub chkAgrupado_CheckedChanged(sender As Object, e As EventArgs) Handles chkAgrupado.CheckedChanged
        Mostrar()
    End Sub

    ''' <summary>Each receipt marked is paid in full with the payment method chosen; the data the method needs (ClsDatosPagoMasivo)
    ''' is asked once for the batch and once per receipt.</summary>
    Private Sub btnAplicarFormaPago_Click(sender As Object, e As EventArgs) Handles btnAplicarFormaPago.Click
        Dim fp = TryCast(cbxFormaPago.SelectedItem, forma_pago)
        ' Commits a pending checkbox edit so the click just made counts in Seleccionado.
        dgvFormaPago.EndEdit()
        Dim filas = CType(dgvFormaPago.DataSource, List(Of ClsFilaFormaPagoRecibo)).FindAll(Function(f) f.Seleccionado)
        ' Without a chosen method or a marked row nothing happens and no message is shown.
        If fp Is Nothing OrElse filas.Count = 0 Then Exit Sub
        Dim datos = ClsDatosPagoMasivo.ParaFormaPago(fp)
        Dim comunes As Dictionary(Of String, Object) = Nothing, propios As List(Of Dictionary(Of String, Object)) = Nothing
        ' The dialog opens only for methods that need extra data; cancelling it leaves every
        ' receipt unchanged.
        If datos.PideDatos Then
            Dim dlg As New DlgDatosPago(datos, filas)
            If dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            comunes = dlg.Comunes : propios = dlg.Propios
        End If
        ' Row i of the marked list pairs with propios(i), as the dialog builds one dictionary per
        ' row in the same order.
        For i = 0 To filas.Count - 1
            Dim p As New pago With {.forma_pago_id = fp.id, .Forma_pago = fp, .importe = filas(i).vTotal}
            ClsDatosPagoMasivo.CompletarPago(p, fp, comunes, If(propios Is Nothing, Nothing, propios(i)), filas(i).Recibo.Cliente)
            ' Unsaved payments (id 0) are removed first, so applying again replaces the earlier
            ' choice instead of adding a second payment; saved payments stay.
            filas(i).Recibo.lst_Pago.RemoveAll(Function(x) x.id = 0)
            filas(i).Recibo.lst_Pago.Add(p)
        Next
        Mostrar()
    End Sub

    ''' <summary>The fields of a payment method: the batch-wide ones above, the per-receipt ones in a row per receipt.</summary>
    Friend Class DlgDatosPago
        Inherits Form

        ''' <summary>
        ''' Comunes is keyed by each field's Clave; Propios holds one dictionary per grid row, both
        ''' filled only when Aceptar succeeds.
        ''' </summary>
        Friend ReadOnly Comunes As New Dictionary(Of String, Object), Propios As New List(Of Dictionary(Of String, Object))
        Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Bottom}
        Friend ReadOnly dgvPorRecibo As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False}
        ''' <summary>
        ''' _controles maps each batch field's Clave to its control so Aceptar can read the value
        ''' back.
        ''' </summary>
        Private ReadOnly _datos As ClsDatosPagoMasivo, _controles As New Dictionary(Of String, Control)

        Public Sub New(datos As ClsDatosPagoMasivo, filas As List(Of ClsFilaFormaPagoRecibo))
            _datos = datos
            Text = datos.Resumen
            Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
            For Each c In datos.Comunes
                pnl.Controls.Add(New Label With {.Text = c.Rotulo, .AutoSize = True})
                Dim ctl As Control
                Select Case c.Tipo
                    Case ClsDatosPagoMasivo.TipoCampo.Combo
                        ctl = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .DisplayMember = c.DisplayMember, .DataSource = c.Origen}
                    Case ClsDatosPagoMasivo.TipoCampo.Proveedor
                        Dim s = ClsVariablesSesion.Instancia
                        ' Lists every provider, read through the session's connection and
                        ' transaction.
                        ctl = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .DisplayMember = "vNombre", .DataSource = EntidadBase.FillList(Of proveedor)("SELECT * FROM proveedor", s.getConn, s.getTrn)}
                    Case ClsDatosPagoMasivo.TipoCampo.Fecha
                        ' Starts at the field's initial value or the current time; the custom
                        ' format with hours applies only when ConHora is set.
                        ctl = New DateTimePicker With {.Value = If(c.ValorInicial, Now), .Format = If(c.ConHora, DateTimePickerFormat.Custom, DateTimePickerFormat.Short), .CustomFormat = "dd/MM/yyyy HH:mm"}
                    Case Else
                        ctl = New TextBox With {.Text = CStr(If(c.ValorInicial, ""))}
                End Select
                ctl.Width = c.Ancho
                _controles(c.Clave) = ctl
                pnl.Controls.Add(ctl)
            Next
            For Each c In datos.PorPago
                dgvPorRecibo.Columns.Add(New DataGridViewTextBoxColumn With {.Name = c.Clave, .HeaderText = c.Rotulo, .Width = c.Ancho})
            Next
            For Each f In filas
                ' Per-receipt fields start with the receipt's total when InicialEsImporteDelRecibo
                ' is set, e.g. a 1500 receipt starts at 1500, and otherwise with the field's
                ' initial value.
                If datos.PorPago.Count > 0 Then dgvPorRecibo.Rows.Add(datos.PorPago.Select(Function(c) If(c.InicialEsImporteDelRecibo, f.vTotal, c.ValorInicial)).ToArray)
            Next
            ' The fill grid is added first so it is docked last and takes the space left by the
            ' top panel and the bottom button.
            Controls.Add(dgvPorRecibo) : Controls.Add(pnl) : Controls.Add(btnAceptar)
        End Sub

        Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
            dgvPorRecibo.EndEdit()
            ' A field counts as missing only when it is required and its value is Nothing or blank
            ' after trimming.
            Dim falta = Function(c As ClsDatosPagoMasivo.Campo, v As Object) c.Obligatorio AndAlso (v Is Nothing OrElse v.ToString.Trim = "")
            For Each c In _datos.Comunes
                Dim ctl = _controles(c.Clave)
                ' The value is the selected item for a combo, the DateTime for a date picker and
                ' the text otherwise.
                Dim v As Object = If(TypeOf ctl Is ComboBox, CType(ctl, ComboBox).SelectedItem, If(TypeOf ctl Is DateTimePicker, CType(ctl, DateTimePicker).Value, CObj(ctl.Text)))
                ' Returning without setting DialogResult keeps the dialog open for the user to
                ' complete it; Comunes is rewritten on the next try.
                If falta(c, v) Then MessageBox.Show("Falta " & c.Rotulo & ".", "Forma de pago", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
                Comunes(c.Clave) = v
            Next
            ' Cleared so a retry after a missing per-receipt value rebuilds the list from scratch.
            Propios.Clear()
            For Each r As DataGridViewRow In dgvPorRecibo.Rows
                Dim d As New Dictionary(Of String, Object)
                For Each c In _datos.PorPago
                    Dim v = r.Cells(c.Clave).Value
                    If falta(c, v) Then MessageBox.Show("Falta " & c.Rotulo & " en un recibo.", "Forma de pago", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
                    d(c.Clave) = v
                Next
                Propios.Add(d)
            Next
            ' Setting DialogResult closes the modal dialog and makes ShowDialog return OK.
            DialogResult = DialogResult.OK
        End Sub
    End Class

    Private Sub btnLiquidar_Click(sender As Object, e As EventArgs) Handles btnLiquidar.Click
        ' Once settled, the button only opens the settlement report in a non-modal window.
        If Cls.HojaDeRuta.v_liquidada Then
            Dim frmReporte As New FrmConsultaReports
            Dim rpt As New rptHojaRutaLiquidar(ClsVariablesSesion.Instancia)
            rpt.CargarDatos(Cls.HojaDeRuta)
            frmReporte.ReportViewer1.Report = rpt
            frmReporte.ReportViewer1.RefreshReport()
            frmReporte.Show()
            Exit Sub
        End If
        Dim ptos = ClsEnumerados.Instancia.lstPtoVtaSucursal
        ' The first reconciled and the first non-reconciled point of sale, each falling back to
        ' the list's first; ptoConc is Nothing only for an empty list, which leaves ptoNoConc
        ' Nothing too.
        Dim ptoConc = If(ptos.Find(Function(p) p.conciliado), ptos.FirstOrDefault), ptoNoConc = If(ptos.Find(Function(p) Not p.conciliado), ptos.FirstOrDefault)
        ' The cash method is found by its exact name.
        Dim efectivo = ClsEnumerados.Instancia.Formas_Pago.Find(Function(f) f.nombre = "EFECTIVO")
        If ptoConc Is Nothing OrElse efectivo Is Nothing Then
            MessageBox.Show("Falta el punto de venta de la sucursal o la forma de pago EFECTIVO.", "Liquidación", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' A receipt with no payment method chosen is collected in cash, those filtered out too: the whole sheet is settled.
        For Each r In Recibos(True).FindAll(Function(x) x.id = 0 AndAlso x.lst_Pago.Count = 0)
            ' The cash amount sums lines not flagged "D": lines of 100 and 50 plus a deleted 30
            ' give a payment of 150.
            r.lst_Pago.Add(New pago With {.forma_pago_id = efectivo.id, .Forma_pago = efectivo, .importe = r.lst_ReciboLinea.Where(Function(l) l.EstadoFila <> "D").Sum(Function(l) l.importe)})
        Next
        ' Persistence runs inside one transaction; on failure the cash payments added above stay
        ' in memory, but a retry skips them because those receipts now hold a payment.
        Cls.IniciarTrn()
        Try
            Cls.PersistirLiquidarHojaRuta(ptoConc, ptoNoConc)
            Cls.gettrn.Commit()
        Catch ex As Exception
            Cls.gettrn.Rollback()
            MessageBox.Show("Ha ocurrido un error al intentar guardar los datos." & vbNewLine & ex.Message, "Error")
            Exit Sub
        End Try
        ' After a successful save the form switches to print mode, as the constructor does for a
        ' settled sheet.
        btnLiquidar.Text = "Imprimir"
        btnAplicarFormaPago.Enabled = False
        ' When Tag holds the owning FrmAdmLiqHojaRuta, its totals are reloaded.
        If TypeOf Tag Is FrmAdmLiqHojaRuta Then CType(Tag, FrmAdmLiqHojaRuta).cargarTotales()
        Mostrar()
        MessageBox.Show("La Hoja de Ruta se ha liquidado con éxito.", "Hoja de Ruta", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub
End Class
