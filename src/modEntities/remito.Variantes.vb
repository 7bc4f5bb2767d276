Imports MySql.Data.MySqlClient

''' <summary>Members of remito that the route-sheet variants (delivery notes of other branches) read.</summary>
Partial Public Class remito

    ''' <summary>The branch that issued the note.</summary>
    Public ReadOnly Property sucursal_origen_id As Integer
        Get
            Return sucursal_id
        End Get
    End Property

    ''' <summary>The numbers of the delivery orders whose lines the note picks up.</summary>
    Public ReadOnly Property v_NroOrdenEntrega As String
        Get
            If id = 0 Then Return ""
            Dim t = LlenarTabla("SELECT DISTINCT oe.nro_orden FROM remito_linea rl JOIN orden_entrega_retiro_linea r ON r.remito_linea_id = rl.id " &
                                "JOIN orden_entrega_linea oel ON oel.id = r.orden_entrega_linea_id JOIN orden_entrega oe ON oe.id = oel.orden_entrega_id WHERE rl.remito_id = @p0",
                                ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, id)
            Return String.Join(", ", t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        End Get
    End Property

    Public ReadOnly Property v_EntidadDestino_AyN As String
        Get
            Return EntidadDestino.ApeyNom
        End Get
    End Property

    Public ReadOnly Property v_DireccionDestinoDelCliente As String
        Get
            Return If(cliente_sucursal_id > 0, ClienteSucursal.direccion, EntidadDestino.direccion)
        End Get
    End Property

    Public ReadOnly Property v_SucursalEmpresaOrigen As String
        Get
            Return Uno(Of sucursal)(sucursal_id).v_EmpresaSucursal
        End Get
    End Property

    ''' <summary>The weight and volume the note loads on the vehicle.</summary>
Public ReadOnly Property vTotalPropPeso As Decimal
        Get
            Return lst_RemitoLinea.Sum(Function(l) l.Producto.peso * l.cantidad)
        End Get
    End Property
    Public ReadOnly Property vTotalPropVolumen As Decimal
        Get
            Return lst_RemitoLinea.Sum(Function(l) l.Producto.volumen * l.cantidad)
        End Get
    End Property

    ''' <summary>The notes of a branch of the delivery type given, dated in the range, not annulled and on no route sheet.</summary>
    Public Shared Function FillListBySucursal(sucursalId As Integer, desde As Date, hasta As Date, tipo As String) As List(Of remito)
        Return FillList(Of remito)("SELECT r.* FROM remito r WHERE r.sucursal_id = @p0 AND r.tipo = @p1 AND r.fecha >= @p2 AND r.fecha < @p3 AND r.anulado = 0 " &
                                   "AND NOT EXISTS (SELECT 1 FROM hoja_ruta_comprobante h WHERE h.remito_id = r.id) ORDER BY r.num_remito",
                                   ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, sucursalId, tipo, desde.Date, hasta.Date.AddDays(1))
    End Function

End Class
