Imports modEntities

''' <summary>
''' Unloading tab of FrmAdmLiqHojaRuta: each stop is marked delivered or not, the lines that came back are credited
''' (FrmNotaCreditoCantidad) and "Guardar descarga" saves the credit notes and validates the unloading
''' (ClsLogistica.PersistirHojaRutaDescarga), which opens the settlement tab.
''' </summary>
Public Class FrmDescargarHojaRuta
    Inherits Form

    ''' <summary>
    ''' MultiSelect is off, so the current item of bgsComprobantes is the single row whose lines
    ''' dgvLineas shows.
    ''' </summary>
    Friend WithEvents dgvComprobantes As New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
    Friend WithEvents dgvLineas As New DataGridView With {.Dock = DockStyle.Bottom, .Height = 180, .AutoGenerateColumns = False, .AllowUserToAddRows = False, .ReadOnly = True, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
    Friend WithEvents btnDevolver As New Button With {.Text = "Devolver línea", .Dock = DockStyle.Bottom}
    Friend WithEvents btnGuardar As New Button With {.Text = "Guardar descarga", .Dock = DockStyle.Bottom}
    ''' <summary>
    ''' The caller's ClsLogistica holds the route sheet, the selected stop (HojaRutaComprobante) and
    ''' the transaction used when saving.
    ''' </summary>
    Private ReadOnly Cls As ClsLogistica
    Private ReadOnly bgsComprobantes As New BindingSource, bgsLineas As New BindingSource

    Public Sub New(sesion As ClsVariablesSesion, cls As ClsLogistica)
        Me.Cls = cls
        Text = "Descarga"
        ' These columns are bound to read-only computed properties, and the header drops the "v_"
        ' prefix, so "v_Comprobante" is shown as "Comprobante".
        For Each c In {"v_Comprobante", "v_ClienteAyN", "v_TotalComprobante"}
            dgvComprobantes.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = c, .HeaderText = c.Replace("v_", ""), .ReadOnly = True})
        Next
        ' estado is edited through a combo limited to these three texts, and the grid writes the
        ' chosen text back to the bound stop.
        Dim colEstado As New DataGridViewComboBoxColumn With {.Name = "colEstado", .DataPropertyName = "estado", .HeaderText = "Estado"}
        colEstado.Items.AddRange("PENDIENTE", "ENTREGADO", "NO ENTREGADO")
        dgvComprobantes.Columns.Add(colEstado)
        For Each c In {"descripcion", "cantidad", "precio", "v_Subtotal"}
            dgvLineas.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = c, .HeaderText = c})
        Next
        dgvComprobantes.DataSource = bgsComprobantes
        dgvLineas.DataSource = bgsLineas
        ' Docking is laid out from the last control in the collection backwards, so btnGuardar
        ' sits at the very bottom, btnDevolver above it, dgvLineas above both, and dgvComprobantes
        ' fills the rest.
        Controls.AddRange({dgvComprobantes, dgvLineas, btnDevolver, btnGuardar})
        modEstilos.ClsEstilo.AplicarEstilo(Me, sesion)
        MostrarComprobantesFiltrados(cls.HojaDeRuta.v_ComprobantesHojaRuta)
        ' Once the unloading is validated, saving and returning lines are both disabled, which
        ' leaves the tab for viewing only.
        btnGuardar.Enabled = Not cls.HojaDeRuta.v_descargaValidada
        btnDevolver.Enabled = btnGuardar.Enabled
    End Sub

    Public Sub MostrarComprobantesFiltrados(lst As List(Of hoja_ruta_comprobante))
        bgsComprobantes.DataSource = lst
        ' ResetBindings(False) makes the grid redraw for the new list; False means the columns
        ' stay the same.
        bgsComprobantes.ResetBindings(False)
    End Sub

    Private Sub Padre_cargarTotales()
        ' Tag carries the parent form. When it is not a FrmAdmLiqHojaRuta, no totals are
        ' recalculated.
        If TypeOf Tag Is FrmAdmLiqHojaRuta Then CType(Tag, FrmAdmLiqHojaRuta).cargarTotales()
    End Sub

    Private Sub dgvComprobantes_SelectionChanged(sender As Object, e As EventArgs) Handles dgvComprobantes.SelectionChanged
        ' With no current row, TryCast gives Nothing and the lines grid gets an empty list. A stop
        ' without an invoice (factura_id 0) also shows no lines.
        Cls.HojaRutaComprobante = TryCast(bgsComprobantes.Current, hoja_ruta_comprobante)
        bgsLineas.DataSource = If(Cls.HojaRutaComprobante IsNot Nothing AndAlso Cls.HojaRutaComprobante.factura_id > 0, Cls.HojaRutaComprobante.Factura.lst_FacturaLinea, New List(Of factura_linea))
    End Sub

    ''' <summary>The selected line comes back: the quantity, reason and warehouse asked become a pending credit of the line.</summary>
    Private Sub btnDevolver_Click(sender As Object, e As EventArgs) Handles btnDevolver.Click
        Dim linea = TryCast(bgsLineas.Current, factura_linea)
        If linea Is Nothing Then Exit Sub
        ' A line already tied to a credit, or already returned on its invoice, cannot be credited
        ' a second time.
        If linea.CredDeb.factura_linea_id > 0 OrElse linea.vFueDevuelta(linea.Factura) Then
            MessageBox.Show("Este producto ya existe en nota de credito.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim frm As New FrmNotaCreditoCantidad(linea.cantidad, linea, True)
        If frm.ShowDialog = DialogResult.OK Then
            linea.CredDeb = CType(frm.Tag, cred_deb)
            With linea.CredDeb
                .factura_linea_id = linea.id
                ' The price and the bonus are negated, so the credit line carries the opposite
                ' sign of the invoice line. Because factura_linea_id is now set, a second click on
                ' the same line is refused.
                .Cred_Deb_Linea.precio *= -1
                .Cred_Deb_Linea.bonificacion *= -1
            End With
            ' Totals are recalculated at once, so the pending credit is reflected before anything
            ' is saved.
            Padre_cargarTotales()
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' EndEdit commits a combo value that is still being edited, so the last chosen estado is
        ' included in the save.
        dgvComprobantes.EndEdit()
        Dim lstNoConciliadas As New List(Of factura), lstNC As New List(Of factura)
        Cls.IniciarTrn()
        Try
            ' lstNoConciliadas and lstNC are filled by the call. The number of credit notes
            ' reported below comes from lstNC.
            Cls.PersistirHojaRutaDescarga(False, Nothing, lstNoConciliadas, lstNC)
            Cls.gettrn.Commit()
        Catch ex As Exception
            Cls.gettrn.Rollback()
            MessageBox.Show("Ha ocurrido un error al intentar guardar los datos." & vbNewLine & ex.Message, "Error")
            Exit Sub
        End Try
        ' These steps run only after a commit. On failure the method exits earlier with both
        ' buttons still enabled, so the user can try again.
        btnGuardar.Enabled = False : btnDevolver.Enabled = False
        If TypeOf Tag Is FrmAdmLiqHojaRuta Then CType(Tag, FrmAdmLiqHojaRuta).activaLiquidar = True
        Padre_cargarTotales()
        MessageBox.Show("La descarga se ha guardado con éxito (" & lstNC.Count & " notas de crédito).", "Hoja de Ruta", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub
End Class
