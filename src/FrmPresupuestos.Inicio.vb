Imports modEntities

''' <summary>
''' The vehicle quote as the menu opens it: "Estado de cuenta" shows the client's account statement, and "Ir a Gestion
''' Cliente" opens the orders of the client of the recent order selected (the orders screen in client mode) on that order.
''' </summary>
Public Class FrmPresupuestoVehiculoInicio
    Inherits FrmPresupuestoVehiculo

    Public Sub New()
        MyBase.New()
        BotonFueraDelPanel(btnEstadoCuenta, pnlDatosCliente)
    End Sub

    Protected Overrides Sub btnEstadoCuenta_Click(sender As Object, e As EventArgs)
        Call New modTesoreria.FrmEstadoCuentaCliente(Cls.Presupuesto.Cliente).Show()
    End Sub

    Protected Overrides Sub btnGestionClienteOT_Click(sender As Object, e As EventArgs)
        Dim o = TryCast(dgvOrdenesTrabajo.CurrentRow?.DataBoundItem, orden)
        If o Is Nothing Then Return
        Dim frm As New FrmAdmOrdenesTrabajoVenta(o.Cliente)
        frm.Show()
        frm.UbicarOrden(o)
    End Sub

End Class

''' <summary>The equipment quote as the menu opens it: "Estado de cuenta" shows the client's account statement.</summary>
Public Class FrmPresupuestoEquipoInicio
    Inherits FrmPresupuestoEquipo

    Public Sub New()
        MyBase.New()
        BotonFueraDelPanel(btnEstadoCuenta, pnlDatosCliente)
    End Sub

    Protected Overrides Sub btnEstadoCuenta_Click(sender As Object, e As EventArgs)
        Call New modTesoreria.FrmEstadoCuentaCliente(Cls.Presupuesto.Cliente).Show()
    End Sub

End Class

Friend Module PresupuestosInicio
    ''' <summary>The editors' MostrarCliente empties the client panel, the account button too: the button goes beside it, on its top right.</summary>
    Friend Sub BotonFueraDelPanel(btn As Button, pnl As Panel)
        btn.Parent = pnl.Parent
        btn.Location = New Point(pnl.Right - btn.Width - 20, pnl.Top + 3)
        btn.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btn.BringToFront()
    End Sub
End Module
