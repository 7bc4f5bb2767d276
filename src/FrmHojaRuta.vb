' Runs a form for planning delivery routes on a chosen date, with all logistics state and
' persistence going through the shared ClsLogistica instance. Loading or rebuilding fills three
' grids: route sheets for the date, the comprobante lines of the selected sheet, and client
' branches with no sheet. The selection handlers store the current sheet, line and client branch
' in Cls, and the add, delete and generate buttons then read them. Each save opens a transaction
' with IniciarTrn, calls PersistirComprobante, then commits or rolls back. The grid's in-memory
' list changes only after a commit.
Imports modEntities
Imports modRecursos
Imports modFunciones
Imports modEstilos

Public Class FrmHojaRuta
    ''' <summary>
    ''' Single logistics object whose HojaDeRuta, HojaRutaComprobante and ClienteSucursal properties
    ''' carry the current selection between event handlers.
    ''' </summary>
    Dim Cls As New ClsLogistica
    ''' <summary>
    ''' Sits between the line grid and the selected sheet's comprobante list, so that adding or
    ''' removing an item followed by ResetBindings refreshes the grid.
    ''' </summary>
    Dim bgsHojaRutaLineas As New BindingSource

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Servicios "
    Public Sub New(ClsVar As ClsVariablesSesion)
        InitializeComponent()
        ' The session is stored in a static slot, which Load later passes to AplicarEstilo.
        ClsVariablesSesion.Instancia = ClsVar

    End Sub

    Public Sub New(ClsVar As ClsVariablesSesion, OrdenProduccion As orden_produccion)

        ' Llamada necesaria para diseñador.
        InitializeComponent()
        ClsVariablesSesion.Instancia = ClsVar
        ' Load reads this order's fecha as the initial route date.
        Cls.OrdenProduccion = OrdenProduccion

    End Sub
#End Region

    Private Sub FrmHojaRuta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dgvhojaRuta.AutoGenerateColumns = False
        dgvHojaRutaLinea.AutoGenerateColumns = False
        dgvClienteSCircuito.AutoGenerateColumns = False

        ExportarToolStripMenuItem.Image = My.Resources.Resources.excel

        modEstilos.ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)

        dgvHojaRutaLinea.DataSource = bgsHojaRutaLineas
        dtpHojaRuta.Value = Cls.OrdenProduccion.fecha
        ' Calling the handler directly loads all grids for the initial date without a button
        ' press.
        btnArmarReparto_Click(Nothing, Nothing)

    End Sub

    Private Sub btnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
        If MessageBox.Show("Se van a generar los remitos de entrega y descontar las ordenes", "¿Continuar?", MessageBoxButtons.YesNo) = DialogResult.Yes Then

            Dim lstHr As New List(Of hoja_ruta)

            ' A selected sheet is taken only if its first comprobante has remito_id 0. A sheet
            ' with no lines, or whose first line has remito_id 57, is skipped.
            For Each oRow As DataGridViewRow In dgvhojaRuta.SelectedRows
                Dim oHR As hoja_ruta = oRow.DataBoundItem

                'Obtengo el primer elemento
                Dim oRC = oHR.lstHojaRutaComprobante.FirstOrDefault

                'Si el primer elemento no tiene remito, asumo que no se procesó
                If oRC IsNot Nothing AndAlso oRC.remito_id = 0 Then
                    lstHr.Add(oHR)
                End If
            Next

            ' GenerarHojasRuta is not called at all when no selected sheet is pending.
            If lstHr.Any Then
                Cls.GenerarHojasRuta(lstHr)
            End If

        End If

    End Sub

    Private Sub btnArmarReparto_Click(sender As Object, e As EventArgs) Handles btnArmarReparto.Click
        ' Cleared before reloading, so no sheets from the previous date remain if loading fails.
        Cls.lstHojaRuta = Nothing
        Cls.CargarHojasRuta(dtpHojaRuta.Value)

        dgvhojaRuta.DataSource = New SortList(Of hoja_ruta)(Cls.lstHojaRuta)
        dgvClienteSCircuito.DataSource = Cls.ClientesSinHojaRuta(dtpHojaRuta.Value)

    End Sub


    Private Sub dgvhojaRuta_SelectionChanged(sender As Object, e As EventArgs) Handles dgvhojaRuta.SelectionChanged
        If dgvhojaRuta.SelectedRows.Count > 0 Then

            Cls.HojaDeRuta = Nothing
            ' The bound item of CurrentRow is used, which becomes the sheet that add and delete
            ' work on.
            Cls.HojaDeRuta = dgvhojaRuta.CurrentRow.DataBoundItem

            ' An empty list unbinds the line grid, and btnAgregarComprobante later rebuilds the
            ' source when it adds the first line.
            If Cls.HojaDeRuta.lstHojaRutaComprobante.Count > 0 Then
                bgsHojaRutaLineas.DataSource = New SortList(Of hoja_ruta_comprobante)(Cls.HojaDeRuta.lstHojaRutaComprobante)
            Else
                bgsHojaRutaLineas.DataSource = Nothing
            End If

            ' Applies the same pending rule as btnGenerar_Click: a sheet with lines whose first
            ' line has no remito.
            btnGenerar.Enabled = Cls.HojaDeRuta.lstHojaRutaComprobante.Count > 0 AndAlso Cls.HojaDeRuta.lstHojaRutaComprobante.First.remito_id = 0

        End If

        bgsHojaRutaLineas.ResetBindings(False)
    End Sub

    Private Sub cmsClientesAVisitar_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsClientesAVisitar.Opening
        If dgvHojaRutaLinea.SelectedRows.Count = 1 Then
            btnEliminarVisita.Enabled = True
        Else
            btnEliminarVisita.Enabled = False
        End If
    End Sub

    Private Sub btnAgregarComprobante_Click(sender As Object, e As EventArgs) Handles btnAgregarComprobante.Click
        Dim dlg As New DlgClienteSucursal

        If dlg.ShowDialog = DialogResult.OK Then
            ' The dialog returns the chosen client branch through Tag.
            Cls.ClienteSucursal = dlg.Tag

            ' Kept so that a failed save restores the previously selected line.
            Dim oAnterior = Cls.HojaRutaComprobante
            Cls.HojaRutaComprobante = New hoja_ruta_comprobante
            With Cls.HojaRutaComprobante
                .hoja_ruta_id = Cls.HojaDeRuta.id
                .cliente_sucursal_id = Cls.ClienteSucursal.id
                .Cliente_sucursal = Cls.ClienteSucursal
                ' Row state travels in EstadoFila: 'N' for this insert, 'D' in
                ' btnEliminarVisita_Click for deletion.
                .EstadoFila = "N"c
            End With


            Dim Resultado = False

            'GUARDAR
            Cls.IniciarTrn()

            Try
                Cls.PersistirComprobante()
                Cls.gettrn.Commit()
                Resultado = True

            Catch ex As Exception
                Cls.gettrn.Rollback()
                MessageBox.Show("Ha ocurrido un error. No se pudo guardar el nuevo comprobante" & vbNewLine & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Cls.HojaRutaComprobante = oAnterior
            End Try

            ' The item is added to the sheet's list only after the commit, so a rolled-back insert
            ' never appears in the grid.
            If Resultado Then
                Cls.HojaDeRuta.lstHojaRutaComprobante.Add(Cls.HojaRutaComprobante)
                If bgsHojaRutaLineas.DataSource Is Nothing Then bgsHojaRutaLineas.DataSource = New SortList(Of hoja_ruta_comprobante)(Cls.HojaDeRuta.lstHojaRutaComprobante)
                bgsHojaRutaLineas.ResetBindings(False)
                bgsHojaRutaLineas.MoveLast()
            End If


        End If
    End Sub

    Private Sub btnEliminarVisita_Click(sender As Object, e As EventArgs) Handles btnEliminarVisita.Click
        ' HojaRutaComprobante is set by the line grid's selection or by the most recent successful
        ' add.
        If Not Cls.HojaRutaComprobante Is Nothing Then

            'MARCO EL MOVIMIENTO COMO ELIMINADO
            Cls.HojaRutaComprobante.EstadoFila = "D"c
            Dim Resultado = False

            'GUARDAR
            Cls.IniciarTrn()

            Try
                Cls.PersistirComprobante()
                Cls.gettrn.Commit()
                Resultado = True

            Catch ex As Exception
                Cls.gettrn.Rollback()
                MessageBox.Show("Ha ocurrido un error. No se pudo eliminar el comprobante nº: " & Cls.HojaRutaComprobante.id & vbNewLine & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

            If Resultado Then
                ' Removal from the list and grid happens only after a successful commit.
                Cls.HojaDeRuta.lstHojaRutaComprobante.Remove(Cls.HojaRutaComprobante)
                bgsHojaRutaLineas.ResetBindings(False)
                bgsHojaRutaLineas.MoveLast()
            End If
        End If

    End Sub

    Private Sub dgvHojaRutaLinea_SelectionChanged(sender As Object, e As EventArgs) Handles dgvHojaRutaLinea.SelectionChanged
        ' Only a single selected row updates the current line, and its client branch is mirrored
        ' into Cls.
        If dgvHojaRutaLinea.SelectedRows.Count = 1 Then
            Cls.HojaRutaComprobante = dgvHojaRutaLinea.CurrentRow.DataBoundItem
            Cls.ClienteSucursal = Cls.HojaRutaComprobante.Cliente_sucursal
        End If
    End Sub

    Private Sub VerEnElMapaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerEnElMapaToolStripMenuItem.Click

        If dgvhojaRuta.SelectedRows.Count > 0 Then

            Dim oHr As hoja_ruta = dgvhojaRuta.CurrentRow.DataBoundItem
            ' Collects the client branch of every line on the current sheet, to be shown in the
            ' branch dialog.
            Dim olstCs As List(Of cliente_sucursal) = (From l In oHr.lstHojaRutaComprobante
                                                       Select l.Cliente_sucursal).ToList

            Dim dlg As New DlgClienteSucursal(olstCs, False)
            dlg.ShowDialog()
            oHr = Nothing

        End If

    End Sub

    Private Sub dgvClienteSCircuito_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvClienteSCircuito.DataBindingComplete
        ' The panel is hidden when no clients are unassigned. With 3 rows the title reads
        ' "Clientes Sin Reparto 3".
        SplitContainer2.Panel2Collapsed = dgvClienteSCircuito.Rows.Count = 0
        GroupBox3.Text = "Clientes Sin Reparto " & dgvClienteSCircuito.Rows.Count

    End Sub

    Private Sub GestionClienteToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub ExportarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportarToolStripMenuItem.Click
        ' Exports only the grid of clients without a route.
        modFunciones.FuncUtiles.DataGridView2Excel(dgvClienteSCircuito)
    End Sub
End Class
