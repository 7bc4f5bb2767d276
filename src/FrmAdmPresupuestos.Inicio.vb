Imports modEntities
Imports modPermisos

''' <summary>
''' The vehicle quotes screen as the menu opens it: "Presupuesto" opens a new vehicle quote and "Facturar Trámite"
''' invoices each selected quote of a procedure to its client.
''' </summary>
Public Class FrmAdmPresupuestosVehiculosInicio
    Inherits FrmAdmPresupuestosVehiculos

    ''' <summary>
    ''' The click of btnFacturarTramite is attached here with AddHandler, so the override below is
    ''' what runs when that button is pressed.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        AddHandler btnFacturarTramite.Click, AddressOf btnFacturarTramite_Click
    End Sub

    Protected Overrides Sub btnPresupNuevo_Click(sender As Object, e As EventArgs)
        Dim frm = ClsPermisos.loadForm(New FrmPresupuestoVehiculoInicio, False)
        ' A form cannot be shown modally while it is an MDI child, so MdiParent is cleared before
        ' ShowDialog, and the list is reloaded only when the new quote dialog returns OK.
        frm.MdiParent = Nothing
        If frm.ShowDialog = DialogResult.OK Then RefrescarPresupuestos()
    End Sub

    Protected Overrides Sub btnFacturarTramite_Click(sender As Object, e As EventArgs)
        Dim s = ClsVariablesSesion.Instancia
        ' Uses the conciliado point of sale of the session's branch with the lowest id. When there
        ' is none, an in-memory pto_vta with only nro set to the branch number is used, so
        ' numbering still gets that prefix.
        Dim pv = If(EntidadBase.FillOne(Of pto_vta)("SELECT * FROM pto_vta WHERE sucursal_id = @p0 AND conciliado = 1 ORDER BY id LIMIT 1", s.getConn, s.getTrn, s.Sucursal.id), New pto_vta With {.nro = s.Sucursal.nro})
        ' One transaction covers every quote in the batch, so a failure on any of them rolls back
        ' the invoices already built for the others.
        s.IniciarTrn()
        Try
            ' ToList loops over a copy, so the loop does not fail if lst_Presupuesto changes while
            ' the quotes are invoiced.
            For Each p In Cls.lst_Presupuesto.ToList
                Dim cf As New ClsFacturaVta With {.Presupuesto = p}
                cf.PresupuestoDeTramiteClienteAFactura()
                With cf.Factura
                    .pto_vta_id = pv.id
                    .usuario_id = s.Usuario.id
                    .fecha = s.FechaHoy
                    ' Takes the first type that getTipoDeFactura returns for the company's and the
                    ' client's VAT conditions. First throws when the list is empty, which rolls
                    ' back the whole batch.
                    .tipo = factura.getTipoDeFactura(s.Empresa.condicion_iva, .Entidad.iva, False, False, False, False).First
                    ' CerosAIzq pads with "0": the point of sale to 4 characters and the value
                    ' from ReturnLastNro to 8, joined by a dash. For example, point of sale 3
                    ' gives "0003-" before the number.
                    .nro_factura = CerosAIzq(pv.nro, 4, "0", True) & "-" & CerosAIzq(.ReturnLastNro(s.Sucursal.id, .tipo, .conciliado, pv.id), 8, "0", True)
                End With
                cf.PersistirFacturaVenta(False)
                ' The quote is marked invoiced inside the same transaction as its invoice, so both
                ' are saved together or neither is.
                cf.UpdatePresupuestoFacturado()
            Next
            s.getTrn.Commit()
        Catch ex As Exception
            ' The null-conditional call skips the rollback when getTrn returns Nothing, and the
            ' message is still shown.
            s.getTrn?.Rollback()
            MessageBox.Show(My.Resources.Resources.ERROR_GUARDAR & ControlChars.NewLine & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try
        ' The list is refreshed only after a successful commit. On error, the method has already
        ' returned.
        RefrescarPresupuestos()
    End Sub

End Class

''' <summary>The equipment quotes screen as the menu opens it: "Presupuesto" opens a new equipment quote, with or without amounts.</summary>
Public Class FrmAdmPresupuestosEquiposInicio
    Inherits FrmAdmPresupuestosEquipos

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub btnPresupNuevo_Click(sender As Object, e As EventArgs)
        NuevoPresupuesto(New FrmPresupuestoEquipo)
    End Sub

    Protected Overrides Sub btnPresupuestoSinImporte_Click(sender As Object, e As EventArgs)
        NuevoPresupuesto(New FrmPresupuestoEquipo(False))
    End Sub

    ''' <summary>
    ''' Shared by both new-quote buttons: the form is loaded with permissions, taken out of MDI so
    ''' it can be modal, and the list is refreshed only on OK.
    ''' </summary>
    Private Sub NuevoPresupuesto(frmNuevo As Form)
        Dim frm = ClsPermisos.loadForm(frmNuevo, False)
        frm.MdiParent = Nothing
        If frm.ShowDialog = DialogResult.OK Then RefrescarPresupuestos()
    End Sub

End Class
