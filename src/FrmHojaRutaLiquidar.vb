' Settles one route sheet: it lists the sheet's invoices and lets the user mark invoices as No
' Paga (on account), drag invoice lines into credit notes, and add or remove receipt lines. All of
' these edits go into the shared Cls object, which holds the sheet, the current invoice
' (HojaRutaComprobante), the receipt lines and the lines picked for crediting; four BindingSources
' feed the grids. Each edit handler changes receipt amounts, resets the affected bindings and then
' calls CalcularTotales to refresh the totals. Accepting saves the settlement inside a
' transaction; once the sheet is settled, the same button prints the settlement report.
Imports modEntities
Imports modFunciones
Imports modTesoreria
Imports modVentas
Imports System.ComponentModel
Imports modReportes
Imports modEstilos
Imports modPermisos
Public Class FrmHojaRutaLiquidar
#Region "atributos"
    Private Cls As New ClsLogistica
    Private bgsComprobante As New BindingSource
    Private bgsNotaCredito As New BindingSource
    Private bgsRecibo As New BindingSource
    Private bgsLineasComprobante As New BindingSource
#End Region

#Region "constructor"
    ''' <summary>
    ''' Sets the shared session instance before anything else reads it. Sheet numbers longer than 8
    ''' characters lose their first five characters before padding: a 12-character number keeps its
    ''' last 7.
    ''' </summary>
    Sub New(ByVal HojaDeRuta As hoja_ruta, ByVal sesion As ClsVariablesSesion)
        'Esta llamada es exigida por el diseñador.
        InitializeComponent()

        ClsVariablesSesion.Instancia = sesion
        Cls.HojaDeRuta = HojaDeRuta

        If Cls.HojaDeRuta.nro.Length > 8 Then
            txtNumero.Text = FuncUtiles.CerosAIzq(Cls.HojaDeRuta.nro.Substring(5, Cls.HojaDeRuta.nro.Length - 5), 8, 0, True)
        Else
            txtNumero.Text = FuncUtiles.CerosAIzq(Cls.HojaDeRuta.nro, 8, 0, True)
        End If

        ' The branch id is formatted to width 4, and " -" is appended so it reads as a prefix
        ' before the number box.
        lblSucNro.Text = FuncUtiles.CerosAIzq(Cls.HojaDeRuta.sucursal_id, 4, 0, True) & " -"
        lblChofer.Text = CType(Cls.HojaDeRuta.Usuario, entidad).AyN

        dtpFecha.Value = ClsVariablesSesion.Instancia.FechaHoy


    End Sub

#End Region

#Region "Formulario"
    ''' <summary>
    ''' SetearFormulario runs before the cash-box check, so in an unsettled sheet
    ''' CargarRecibosAutomaticamente has already run when CargarNotasCredito adjusts
    ''' Cls.lstReciboLinea. If the cash box is not valid, the form closes before any grid is bound.
    ''' </summary>
    Private Sub FrmHojaDeRuta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)
        SetearFormulario()

        If Not ClsVariablesSesion.Instancia.Usuario.CajaValida(True) Then
            Me.Close()
            Exit Sub
        End If

        ' Only the designer-defined columns appear, so DataPropertyName settings such as the one
        ' in SetearFormulario decide what is shown.
        dgvComprobantes.AutoGenerateColumns = False
        dgvLineasComprobante.AutoGenerateColumns = False
        dgvLineasNotaCredito.AutoGenerateColumns = False
        dgvReciboLinea.AutoGenerateColumns = False

        ' Exchange lines are turned into credit lines and receipt amounts are reduced before the
        ' first totals are computed.
        CargarNotasCredito()
        CalcularTotales()

        ' The grids are attached first and the invoice list last; the resulting selection change
        ' fills the line, receipt and credit-note grids.
        dgvLineasComprobante.DataSource = bgsLineasComprobante
        dgvComprobantes.DataSource = bgsComprobante
        bgsComprobante.DataSource = Cls.HojaDeRuta.lstHojaRutaComprobante

        dgvReciboLinea.DataSource = bgsRecibo
        dgvLineasNotaCredito.DataSource = bgsNotaCredito

        dgvComprobantes.Columns.Item("colTotal").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopRight
        dgvLineasComprobante.Columns.Item("SubTotal").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopRight
    End Sub
#End Region

#Region "funciones"
    ''' <summary>
    ''' Switches the form between its two modes. A settled sheet shows the stored liquidation date,
    ''' disables the detail grids and shows the stored on-account flag (v_EnCtaCte) read-only. An
    ''' unsettled sheet binds the check box to the editable v_ACtaCte and loads receipts. It is
    ''' called again after a successful save.
    ''' </summary>
    Private Sub SetearFormulario()
        If Cls.HojaDeRuta.v_liquidada Then
            btnAceptar.Text = "Imprimir"
            lblFechaLiquidacion.Text = "Fecha de Liquidación"
            dtpFecha.Value = Cls.HojaDeRuta.liquidada
            dgvLineasComprobante.Enabled = False
            dgvLineasNotaCredito.Enabled = False
            dgvReciboLinea.Enabled = False
            dgvComprobantes.Columns.Item("ColCtacte").ReadOnly = True
            ColCtacte.DataPropertyName = "v_EnCtaCte"
        Else
            ColCtacte.DataPropertyName = "v_ACtaCte"
            Cls.CargarRecibosAutomaticamente()
        End If
    End Sub

    ''' <summary>
    ''' Attached to the receipt grid's editing TextBox. Key presses are filtered through contDecimal
    ''' only while the current cell is in the third column, the amount column checked in
    ''' dgvRecibo_CellValidating.
    ''' </summary>
    Private Sub validarNumero(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If dgvReciboLinea.CurrentCell.ColumnIndex = dgvReciboLinea.Columns(2).Index Then
            e.KeyChar = contDecimal(CType(sender, TextBox), e.KeyChar, False, 2)
        End If
    End Sub

    ''' <summary>
    ''' For each invoice line flagged vEsCambio, builds its credit line from the invoice line. The
    ''' price and bonus are then negated, so the credit subtotal is negative. That subtotal is added
    ''' to the first receipt line of the same invoice, clamped at zero: 1000 + (-150) = 850, and 300
    ''' + (-400) gives 0.
    ''' </summary>
    Private Sub CargarNotasCredito()
        For Each hojaRutaComp As hoja_ruta_comprobante In Cls.HojaDeRuta.lstHojaRutaComprobante
            For Each linea As factura_linea In hojaRutaComp.Factura.lst_FacturaLinea
                If linea.vEsCambio Then
                    With linea.CredDeb
                        .Cred_Deb_Linea.cantidad = linea.cantidad
                        .Cred_Deb_Linea.descripcion = linea.descripcion
                        .Cred_Deb_Linea.precio = linea.precio
                        .Cred_Deb_Linea.bonificacion = linea.bonificacion
                        ' A nonzero bonus needs the REDONDEO / FACTURA CLIENTE promotion. If that
                        ' promotion is missing, the warning ends the whole method, so later lines
                        ' and invoices are left unconverted.
                        If .Cred_Deb_Linea.bonificacion Then
                            If promocion.BuscarPromocionPorDescripcionYAplicable("REDONDEO", "FACTURA CLIENTE").Count = 0 Then
                                MessageBox.Show("No esta la dada de alta la promocion para aplicar bonificaciones.", "Faltan datos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Sub
                            End If
                            .Cred_Deb_Linea.promocion_linea_id = promocion.BuscarPromocionPorDescripcionYAplicable("REDONDEO", "FACTURA CLIENTE").First.lstPromocionLinea.First.id
                            .Cred_Deb_Linea.Promocion_linea = promocion.BuscarPromocionPorDescripcionYAplicable("REDONDEO", "FACTURA CLIENTE").First.lstPromocionLinea.First
                        End If
                        .Cred_Deb_Linea.iva = linea.iva
                        .observaciones = "Cambio"
                        .factura_linea_id = linea.id
                        ' Price and bonus are negated only after all fields are copied, so the
                        ' stored credit line mirrors the invoice line with opposite sign.
                        .Cred_Deb_Linea.precio *= -1
                        .Cred_Deb_Linea.bonificacion *= -1
                        .Cred_Deb_Linea.iva = linea.iva
                    End With

                    If Cls.lstReciboLinea.Where(Function(rbl) rbl.factura_id = linea.factura_id).ToList.Count > 0 Then
                        Dim reciboLinea = Cls.lstReciboLinea.Where(Function(rbl) rbl.factura_id = linea.factura_id).First
                        reciboLinea.importe += linea.CredDeb.Cred_Deb_Linea.v_SubtotalReal
                        If reciboLinea.importe < 0 Then reciboLinea.importe = 0
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The amount to hand in is (invoices + credit notes) - (on account - correction). Example,
    ''' unsettled: invoices 5000, credit notes -300, on account 1000, and a -150 credit on a No Paga
    ''' invoice, which gives a correction of +150. Then 4700 - 850 = 3850. bonificacion stays 0, so
    ''' the difference shown is that amount rounded to two decimals. It is green only when it is
    ''' exactly zero.
    ''' </summary>
    Private Sub CalcularTotales()
        Dim bonificacion As Decimal = 0
        Dim totalComprobante As Decimal = 0
        Dim totalNotaCredito As Decimal = 0
        Dim totalEnCtaCte As Decimal = 0
        Dim diferenciaEnCtaCte As Decimal = 0
        Dim totalRendir As Decimal = 0
        Dim diferencia As Decimal = 0

        totalComprobante = Cls.HojaDeRuta.v_TotalComprobantes
        totalNotaCredito = Cls.HojaDeRuta.v_TotalEnNotaCredito
        totalEnCtaCte = Cls.HojaDeRuta.v_TotalEnCtaCte

        ' A settled sheet takes the correction from the stored credit notes of invoices already on
        ' account, negated. An unsettled sheet sums, over invoices marked No Paga, the amounts
        ' credited on lines that carry a credit note (factura_linea_id > 0).
        If Cls.HojaDeRuta.v_liquidada Then
            diferenciaEnCtaCte = Cls.HojaDeRuta.lstHojaRutaComprobante.Where(Function(h) h.v_EnCtaCte).Select(Function(h) h.Nota_Credito.v_TotalFactura).Sum
            diferenciaEnCtaCte *= -1
        Else
            ' The correction loop runs only when the invoices marked No Paga total more than zero.
            If Cls.HojaDeRuta.lstHojaRutaComprobante.Where(Function(h) h.v_ACtaCte).Select(Function(h) h.v_TotalComprobante).Sum > 0 Then
                For Each fact As factura In Cls.HojaDeRuta.lstHojaRutaComprobante.Where(Function(h) h.v_ACtaCte).Select(Function(h) h.Factura).ToList
                    diferenciaEnCtaCte = diferenciaEnCtaCte + (fact.lst_FacturaLinea.Where(Function(fl) fl.CredDeb.factura_linea_id > 0).Select(Function(fl) -fl.CredDeb.Cred_Deb_Linea.v_SubtotalReal).Sum)
                Next
            End If
        End If

        totalRendir = (totalComprobante + totalNotaCredito) - (Cls.HojaDeRuta.v_TotalEnCtaCte - diferenciaEnCtaCte)
        diferencia = Math.Round(totalRendir - bonificacion, 2)

        lblTotalFactura.Text = String.Format(" {0:c}", totalComprobante)
        lblTotalNotaCredito.Text = String.Format(" {0:c}", totalNotaCredito)
        lblTotalCtaCte.Text = String.Format("{0:c}", totalEnCtaCte)
        lblTotalRendir.Text = String.Format("{0:c}", totalRendir)
        lblTotalDiferencia.Text = String.Format(" {0:c}", diferencia)

        If diferencia = 0 Then
            lblTotalDiferencia.ForeColor = Color.SeaGreen
        Else
            lblTotalDiferencia.ForeColor = Color.IndianRed
        End If
    End Sub
#End Region

#Region "Eventos de controles"

    ''' <summary>
    ''' The selected row becomes Cls.HojaRutaComprobante, which every other handler reads. The
    ''' receipt and credit-note grids are rebound to that invoice.
    ''' </summary>
    Private Sub dgvComprobante_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvComprobantes.SelectionChanged
        If dgvComprobantes.SelectedRows.Count > 0 Then
            Cls.HojaRutaComprobante = CType(dgvComprobantes.CurrentRow.DataBoundItem, hoja_ruta_comprobante)
            bgsLineasComprobante.DataSource = Cls.HojaRutaComprobante.Factura.lst_FacturaLinea

            bgsRecibo.DataSource = New SortList(Of recibo_linea)(Cls.HojaRutaComprobante.Recibo.lst_ReciboLinea)
            bgsRecibo.ResetBindings(False)

            bgsNotaCredito.DataSource = Cls.CargarNotasDeCredito
        End If
    End Sub

    ''' <summary>
    ''' Acts only on the second column, and only while it is editable; SetearFormulario makes it
    ''' read-only once the sheet is settled. CommitEdit pushes the check box state into v_ACtaCte
    ''' before it is read below, because a grid check box keeps its value in the cell until the edit
    ''' is committed.
    ''' </summary>
    Private Sub dgvComprobante_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvComprobantes.CellContentClick
        If e.ColumnIndex = dgvComprobantes.Columns(1).Index And Not dgvComprobantes.Columns(1).ReadOnly Then

            If dgvComprobantes.Columns(e.ColumnIndex).Name = "ColCtacte" Then
                dgvComprobantes.CommitEdit(CType(0, DataGridViewDataErrorContexts))
            End If

            ' Marking No Paga sets this invoice's receipt line to 0. Clearing the mark sets it
            ' back to the invoice total plus the credit lines' subtotals. Example: 1000 + (-150)
            ' = 850. When no receipt line has this factura_id, no amount is changed.
            Dim reciboLinea As recibo_linea = Cls.HojaRutaComprobante.Recibo.lst_ReciboLinea.Find(Function(x) x.factura_id = Cls.HojaRutaComprobante.factura_id)
            If Cls.HojaRutaComprobante.v_ACtaCte Then
                If reciboLinea IsNot Nothing Then reciboLinea.importe = 0

            Else
                Dim diferencia As Decimal = Cls.HojaRutaComprobante.Factura.lst_FacturaLinea.Where(Function(fl) fl.CredDeb.factura_linea_id > 0).Select(Function(fl) fl.CredDeb.Cred_Deb_Linea.v_SubtotalReal).Sum
                Dim precioRecibo As Decimal = 0
                precioRecibo = Cls.HojaRutaComprobante.Factura.v_TotalFactura + diferencia
                If reciboLinea IsNot Nothing Then reciboLinea.importe = precioRecibo
            End If

            ' Both grids are reset so the changed amount and check state show, then the totals are
            ' recomputed.
            bgsRecibo.ResetBindings(False)
            bgsComprobante.ResetBindings(False)
            CalcularTotales()
        End If
    End Sub

#End Region

#Region "dgv Linas del comprobante"

    ''' <summary>
    ''' Records the selected invoice lines in Cls.lstFacturaLineaANotaCredito. The drop handler
    ''' reads that list; it does not use the drag payload.
    ''' </summary>
    Private Sub dgvLineasComprobante_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvLineasComprobante.MouseDown
        Cls.lstFacturaLineaANotaCredito = Nothing
        For Each dgvr As DataGridViewRow In dgvLineasComprobante.SelectedRows
            Cls.lstFacturaLineaANotaCredito.Add(CType(dgvr.DataBoundItem, factura_linea))
        Next
    End Sub
#End Region

#Region "dgv Nota de Credito"

    ''' <summary>
    ''' The dialog opens at the cursor's screen position. Lines already linked to a credit note
    ''' (factura_linea_id &gt; 0) are skipped with a message. Each other line is cloned into its
    ''' credit line, and its quantity is edited in FrmNotaCreditoCantidad.
    ''' </summary>
    Private Sub dgvLineasNotaCredito_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles dgvLineasNotaCredito.DragDrop
        Dim point As Point = New Point(Cursor.Position.X, Cursor.Position.Y)
        For Each linea As factura_linea In Cls.lstFacturaLineaANotaCredito
            If linea.CredDeb.factura_linea_id > 0 Then
                MessageBox.Show("Este producto ya existe en nota de credito.", "Atenciòn", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Continue For
            End If
            linea.CredDeb.Cred_Deb_Linea = linea.Clone
            Dim frmNotaCreditoCantidad As New FrmNotaCreditoCantidad(linea.CredDeb, False)
            frmNotaCreditoCantidad.Location = point
            If frmNotaCreditoCantidad.ShowDialog = DialogResult.OK Then
                ' On OK, the dialog's Tag replaces the line's credit. It is then linked to the
                ' line and given opposite signs, as in CargarNotasCredito.
                linea.CredDeb = CType(frmNotaCreditoCantidad.Tag, cred_deb)
                With linea.CredDeb
                    .factura_linea_id = linea.id
                    .Cred_Deb_Linea.precio *= -1
                    .Cred_Deb_Linea.bonificacion *= -1
                    .Cred_Deb_Linea.iva = linea.iva

                    ' When the current invoice has a receipt line with the line's factura_id, the
                    ' credit is taken off it. The amount is clamped at zero as in
                    ' CargarNotasCredito.
                    Dim reciboLinea = Cls.HojaRutaComprobante.Recibo.lst_ReciboLinea.Find(Function(x) x.factura_id.Equals(linea.factura_id))
                    If reciboLinea IsNot Nothing Then
                        reciboLinea.importe += linea.CredDeb.Cred_Deb_Linea.v_SubtotalReal
                        If reciboLinea.importe < 0 Then reciboLinea.importe = 0
                    End If
                    ' The line is removed by id and re-added, so it moves to the end of the
                    ' invoice's line list.
                    Cls.HojaRutaComprobante.Factura.lst_FacturaLinea.Remove(Cls.HojaRutaComprobante.Factura.lst_FacturaLinea.Find(Function(x) x.id = linea.id))
                    Cls.HojaRutaComprobante.Factura.lst_FacturaLinea.Add(linea)
                End With
            End If
        Next

        ' The credit-note grid is rebuilt from Cls, and the receipt grid is refreshed so reduced
        ' amounts show before the totals are recomputed.
        bgsNotaCredito.DataSource = New SortList(Of cred_deb)(Cls.CargarNotasDeCredito)
        bgsNotaCredito.ResetBindings(False)
        bgsRecibo.ResetBindings(False)
        CalcularTotales()
    End Sub

    Private Sub dgvLineasNotaCredito_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles dgvLineasNotaCredito.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub
#End Region


    ''' <summary>
    ''' A right-button drag over an invoice line finds the invoice row whose first cell equals the
    ''' line's factura_id. It clears that row's No Paga cell, then starts the drag with the selected
    ''' rows. Setting the cell value here does not raise CellContentClick.
    ''' </summary>
    Private Sub dgvLineasFactura_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvLineasComprobante.CellMouseMove
        If e.Button = MouseButtons.Right Then
            Dim factId As Integer = CType(dgvLineasComprobante.CurrentRow.DataBoundItem, factura_linea).factura_id
            For i As Integer = 0 To dgvComprobantes.RowCount - 1
                If dgvComprobantes.Rows(i).Cells(0).Value = factId Then
                    dgvComprobantes.Rows(i).Cells(1).Value = False
                    Exit For
                End If
            Next
            dgvLineasComprobante.DoDragDrop(dgvLineasComprobante.SelectedRows, DragDropEffects.All)
        End If
    End Sub


#Region "Recibo linea"

    ''' <summary>
    ''' Needs a current credit-note row with a bound item. The note's v_NCsubtotal is subtracted
    ''' from the receipt line of the same invoice. The invoice line linked to the note has its
    ''' CredDeb cleared. Both grids are then rebuilt from Cls.
    ''' </summary>
    Private Sub btnEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEliminar.Click
        If dgvLineasNotaCredito.RowCount > 0 AndAlso dgvLineasNotaCredito.CurrentRow IsNot Nothing AndAlso dgvLineasNotaCredito.CurrentRow.DataBoundItem IsNot Nothing Then

            Dim cred As New cred_deb
            cred = CType(dgvLineasNotaCredito.CurrentRow.DataBoundItem, cred_deb)
            Dim reciboLinea As recibo_linea = Cls.HojaRutaComprobante.Recibo.lst_ReciboLinea.Find(Function(x) x.factura_id.Equals(cred.Factura_linea.factura_id))
            If reciboLinea IsNot Nothing Then reciboLinea.importe -= cred.v_NCsubtotal
            Cls.HojaRutaComprobante.Factura.lst_FacturaLinea.Find(Function(x) x.CredDeb.factura_linea_id = cred.factura_linea_id).CredDeb = Nothing
            bgsNotaCredito.DataSource = Cls.CargarNotasDeCredito
            bgsRecibo.DataSource = Cls.ArmarListaDeReciboLinea
            bgsNotaCredito.ResetBindings(False)
            bgsRecibo.ResetBindings(False)
            CalcularTotales()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Number entry goes through contDecimal. On leaving the box, the text is padded with CerosAIzq
    ''' to width 8, the same width the constructor uses.
    ''' </summary>
    Private Sub txtNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero.KeyPress
        e.KeyChar = contDecimal(sender, e.KeyChar, True, 2)
    End Sub

    Private Sub txtNumero_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero.Leave
        txtNumero.Text = CerosAIzq(txtNumero.Text, 8, "0", True)
    End Sub


    ''' <summary>
    ''' The grid can reuse its editing control, so the handler is removed before it is added. This
    ''' keeps validarNumero attached once instead of once per edit.
    ''' </summary>
    Private Sub dgvRecibo_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgvReciboLinea.EditingControlShowing
        RemoveHandler CType(e.Control, TextBox).KeyPress, AddressOf validarNumero
        AddHandler CType(e.Control, TextBox).KeyPress, AddressOf validarNumero
    End Sub

    ''' <summary>
    ''' Runs only while a cell is in edit mode. Edits are refused while the selected invoice row's
    ''' second cell (No Paga) is checked. In the amount column, the value must be non-empty and
    ''' between 0 and the invoice total inclusive: with a total of 1000, 1000 passes and 1000.01 or
    ''' -1 is refused. e.Cancel keeps the cell in edit mode.
    ''' </summary>
    Private Sub dgvRecibo_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles dgvReciboLinea.CellValidating
        Dim msg As String = ""
        Dim cell As DataGridViewCell = dgvReciboLinea.Item(e.ColumnIndex, e.RowIndex)
        Dim control As Control = dgvReciboLinea.EditingControl
        Dim totalFactura As Decimal = Cls.HojaRutaComprobante.Factura.v_TotalFactura

        If cell.IsInEditMode Then
            If CBool(dgvComprobantes.SelectedCells(1).Value) Then
                msg = "No puede modificar El importe del recibo., verifique."
            ElseIf dgvReciboLinea.CurrentCell.ColumnIndex = 2 Then
                If control.Text.Trim = "" Then
                    msg = "El importe ingresado es incorrecto, verifique."
                ElseIf CDec(control.Text) < 0 Or CDec(control.Text) > totalFactura Then
                    msg = "El importe ingresado es incorrecto, verifique."
                End If
            End If
            If msg <> "" Then
                MessageBox.Show(msg, "Atenciòn", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects every line of the current invoice so all of them can be dragged to the credit note
    ''' at once.
    ''' </summary>
    Private Sub toolSeleccionTodos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolSeleccionTodos.Click
        dgvLineasComprobante.MultiSelect = True
        dgvLineasComprobante.SelectAll()
        Dim frmTemp As New Form
    End Sub

    ''' <summary>
    ''' Enter in the client box runs the same search as the button.
    ''' </summary>
    Private Sub txtCliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCliente.KeyPress
        If e.KeyChar = ChrW(13) Then
            btnBuscar_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the invoice grid's source with the list Cls.FiltrarComprobantes builds from both
    ''' text boxes.
    ''' </summary>
    Private Sub btnBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        bgsComprobante.DataSource = Cls.FiltrarComprobantes(txtFacturaNro.Text, txtCliente.Text)
    End Sub

    Private Sub txtFacturaNro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFacturaNro.KeyPress
        If e.KeyChar = ChrW(13) Then
            btnBuscar_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' A settled sheet only prints its report. Otherwise the settlement is saved inside the
    ''' transaction opened by IniciarTrn. Commit happens only if PersistirHojaRutaLiquidar raised no
    ''' error. After that the form switches mode, no more orders can be added, and Cancel becomes
    ''' Close. Any exception rolls back and leaves the form as it was.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Cls.HojaDeRuta.v_liquidada Then
            Dim frmReporte As New FrmConsultaReports
            Dim rptDocLiq As New rptHojaRutaLiquidar(ClsVariablesSesion.Instancia)
            rptDocLiq.CargarDatos(Cls.HojaDeRuta)
            frmReporte.ReportViewer1.Report = rptDocLiq
            frmReporte.ReportViewer1.RefreshReport()
            frmReporte.Show()
        Else
            Cls.IniciarTrn()
            Try
                Cls.PersistirHojaRutaLiquidar()
                Cls.gettrn.Commit()
                SetearFormulario()
                MessageBox.Show("La Hoja de Ruta se ha liquidado con éxito.", "Hoja de Ruta", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                btnAgregarPedido.Enabled = False
                btnCancelar.Text = "Cerrar"
            Catch ex As Exception
                Cls.gettrn.Rollback()
                MessageBox.Show("Ha ocurrido un error al intentar guardar los datos." & vbNewLine & ex.Message, "Error")
            End Try
        End If

    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' FrmPedido returns the new invoice in its Tag. It is added to the sheet before Cls creates
    ''' its receipt line and credit note. The totals are recomputed, and the grid moves to the new
    ''' last row.
    ''' </summary>
    Private Sub btnAgregarPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarPedido.Click
        Dim frmPedido As New FrmPedido(ClsVariablesSesion.Instancia, Cls.HojaDeRuta)
        If frmPedido.ShowDialog() = DialogResult.OK Then
            If frmPedido.Tag IsNot Nothing Then
                Dim comprobante As New hoja_ruta_comprobante
                comprobante = CType(frmPedido.Tag, hoja_ruta_comprobante)
                Cls.HojaDeRuta.lstHojaRutaComprobante.Add(comprobante)
                Dim rblnea As New recibo_linea
                Cls.CrearReciboLinea(comprobante)
                Cls.CrearNotaCredito(comprobante)
                CalcularTotales()
                bgsComprobante.ResetBindings(False)
                bgsComprobante.MoveLast()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs a current invoice row. The client's installment dialog returns libro_diario entries in
    ''' its Tag, and Cls.CargarReciboLinea turns them into receipt lines.
    ''' </summary>
    Private Sub btnAgregarReciboLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarReciboLinea.Click
        If dgvComprobantes.CurrentRow IsNot Nothing AndAlso dgvComprobantes.CurrentRow.DataBoundItem IsNot Nothing Then
            Dim CuotasCliente As New DlgCuotasCliente(Cls.HojaRutaComprobante.Factura.Cliente, Nothing, True, False, False, Nothing)
            CuotasCliente.MdiParent = Me.MdiParent
            If CuotasCliente.ShowDialog = DialogResult.OK Then
                Cls.CargarReciboLinea(CType(CuotasCliente.Tag, List(Of libro_diario)))
                bgsRecibo.ResetBindings(False)
                CalcularTotales()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both receipt-line menu items are disabled once the sheet is settled.
    ''' </summary>
    Private Sub cmsReciboLinea_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsReciboLinea.Opening
        btnQuitarReciboLinea.Enabled = Not Cls.HojaDeRuta.v_liquidada
        btnAgregarReciboLinea.Enabled = Not Cls.HojaDeRuta.v_liquidada
    End Sub

    ''' <summary>
    ''' Removes from the current invoice's receipt the first line whose comprobante equals that of
    ''' the selected receipt row.
    ''' </summary>
    Private Sub btnQuitarReciboLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitarReciboLinea.Click
        Cls.HojaRutaComprobante.Recibo.lst_ReciboLinea.Remove(Cls.HojaRutaComprobante.Recibo.lst_ReciboLinea.Find(Function(x) x.comprobante.Equals(CType(dgvReciboLinea.CurrentRow.DataBoundItem, recibo_linea).comprobante)))
        bgsRecibo.ResetBindings(False)
        CalcularTotales()
    End Sub
End Class
