Partial Public Class usuario
    ''' <summary>True when the session's branch has a cash box (a point of sale) the user's collections can go to; else, if asked, says so.</summary>
    Public Function CajaValida(mostrarMensaje As Boolean) As Boolean
        Dim s = ClsVariablesSesion.Instancia
        Dim n = CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM pto_vta WHERE sucursal_id = @p0", s.getConn, s.getTrn, s.Sucursal.id))
        If n = 0 AndAlso mostrarMensaje Then MessageBox.Show("No hay una caja (punto de venta) válida en la sucursal para el usuario " & ApeyNom & ".", "Caja", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return n > 0
    End Function
End Class
