''' <summary>A date and time as the database keeps it (whole seconds).</summary>
Partial Public Class ClsMain
    Public Shared Function FechaHoraDB(fecha As Date) As DateTime
        Return New DateTime(fecha.Year, fecha.Month, fecha.Day, fecha.Hour, fecha.Minute, fecha.Second)
    End Function
End Class
