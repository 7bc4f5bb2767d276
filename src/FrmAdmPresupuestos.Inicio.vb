Imports modEntities
Imports modPermisos

''' <summary>
''' The vehicle quotes screen as the menu opens it: "Presupuesto" opens a new vehicle quote and "Facturar Trámite"
''' invoices each selected quote of a procedure to its client.
''' </summary>
Public Class FrmAdmPresupuestosVehiculosInicio
    Inherits FrmAdmPresupuestosVehiculos

    Public Sub New()
        MyBase.New()
        AddHandler btnFacturarTramite.Click, AddressOf btnFacturarTramite_Click
    End Sub

    Protected Overrides Sub btnPresupNuevo_Click(sender As Object, e As EventArgs)
        Dim frm = ClsPermisos.loadForm(New FrmPresupuestoVehiculo, False)
        frm.MdiParent = Nothing
        If frm.ShowDialog = DialogResult.OK AndAlso TypeOf frm.Tag Is presupuesto Then RefrescarPresupuestos(CType(frm.Tag, presupuesto))
    End Sub

    Protected Overrides Sub btnFacturarTramite_Click(sender As Object, e As EventArgs)
        Dim cf As New ClsFacturaVta
        cf.IniciarTrn()
        Try
            For Each p In Cls.lst_Presupuesto.ToList
                cf.Factura = Nothing
                cf.Presupuesto = p
                cf.PresupuestoDeTramiteClienteAFactura()
                cf.PersistirFacturaVenta(False)
                cf.UpdatePresupuestoFacturado()
            Next
            cf.gettrn.Commit()
        Catch ex As Exception
            cf.gettrn.Rollback()
            MessageBox.Show(My.Resources.Resources.ERROR_GUARDAR & ControlChars.NewLine & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try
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

    Private Sub NuevoPresupuesto(frmNuevo As Form)
        Dim frm = ClsPermisos.loadForm(frmNuevo, False)
        frm.MdiParent = Nothing
        If frm.ShowDialog = DialogResult.OK Then RefrescarPresupuestos()
    End Sub

End Class
