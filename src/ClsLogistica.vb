' Loads invoices that are not yet on a route sheet into lstFacturaNoAsignadas, choosing the query
' by a company parameter, and measures distance between two points.
Imports modEntities

Partial Public Class ClsLogistica
    Inherits modEntities.ClsMain

#Region "Metodos"

    Public Function CalcularDistancia(punto1 As modEntities.punto, punto2 As modEntities.punto) As Double
        Return Punto.distance(punto1.latitud, punto1.longitud, punto2.latitud, punto2.longitud, "M"c)
    End Function

    Public Sub GetFacturas(Optional fDesde As Date? = Nothing, Optional fHasta As Date? = Nothing)
        ' When "USA PICKEO" is "1" (default "0"), the dates are ignored and the pending-route
        ' query is used.
        If "1" = parametro.GetValor("USA PICKEO", CStr(0), "Determina si la empresa usa Pickeo para determinar ciertos comportamientos relacionados a la misma") Then
            lstFacturaNoAsignadas.AddRange(From f In factura.FillListByPendienteHojaRuta(ClsVariablesSesion.Instancia.getConn) Select f)
        Else
            ' Both bounds are needed; if either is missing, the last month up to now is used.
            If fDesde.HasValue AndAlso fHasta.HasValue Then
                lstFacturaNoAsignadas.AddRange(From f In factura.FillListByNotHojaRuta(fDesde.Value, fHasta.Value, ClsVariablesSesion.Instancia.getConn) Select f)
            Else
                lstFacturaNoAsignadas.AddRange(From f In factura.FillListByNotHojaRuta(Now.AddMonths(-1), Now, ClsVariablesSesion.Instancia.getConn) Select f)
            End If
        End If

        PrecargarRelacionesParaGrid(lstFacturaNoAsignadas)
    End Sub

#End Region

End Class
