''' <summary>The zone a point falls in.</summary>
Partial Public Class zona

    ''' <summary>The first active zone whose polygon holds the point; an empty zone (id 0) when none does.</summary>
    Public Shared Function getZona(lat As Double, lng As Double) As zona
        Dim p As New punto(lat, lng)
        Return If(FillListZonas(ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, False).FirstOrDefault(Function(z) p.inZona(z)), New zona)
    End Function

End Class
