Imports MySql.Data.MySqlClient

''' <summary>Members of factura that the route-sheet screens use.</summary>
Partial Public Class factura

    ''' <summary>
    ''' Both caches are declared on one line; _vLstOrdenEntrega can be filled from outside through
    ''' setVLstOrdenEntrega.
    ''' </summary>
    Private _ClienteSucursal As cliente_sucursal, _vLstOrdenEntrega As List(Of orden_entrega)
    Public Property ClienteSucursal As cliente_sucursal
        Get
            ' The branch is read again whenever nothing is cached or the cached id differs from
            ' cliente_sucursal_id, so changing the id is picked up on the next read.
            If _ClienteSucursal Is Nothing OrElse _ClienteSucursal.id <> cliente_sucursal_id Then _ClienteSucursal = Uno(Of cliente_sucursal)(cliente_sucursal_id)
            Return _ClienteSucursal
        End Get
        Set(value As cliente_sucursal)
            _ClienteSucursal = value
        End Set
    End Property

    ''' <summary>Marked on a route sheet to go on the client's account.</summary>
    Public Property marcado As Boolean

    ''' <summary>
    ''' Lets a caller put in delivery orders it has already read, for example for several invoices
    ''' at once, so vLstOrdenEntrega does not query per invoice. A list given here is used as is,
    ''' with no filtering of voided orders.
    ''' </summary>
    Public WriteOnly Property setVLstOrdenEntrega As List(Of orden_entrega)
        Set(value As List(Of orden_entrega))
            _vLstOrdenEntrega = value
        End Set
    End Property
    ''' <summary>The delivery orders of the invoice's lines.</summary>
    Public ReadOnly Property vLstOrdenEntrega As List(Of orden_entrega)
        Get
            ' On first use, reads this invoice's delivery orders on the session connection and
            ' drops those where vEstaAnulada is true.
            If _vLstOrdenEntrega Is Nothing Then _vLstOrdenEntrega = orden_entrega.FillListByFacturaIds(New List(Of Integer) From {id}, ClsVariablesSesion.Instancia.getConn).Where(Function(o) Not o.vEstaAnulada).ToList
            Return _vLstOrdenEntrega
        End Get
    End Property

    Public ReadOnly Property vNroOE As String
        Get
            ' Order numbers joined with ", "; an invoice with no orders gives an empty string.
            Return String.Join(", ", vLstOrdenEntrega.Select(Function(o) o.nro_orden))
        End Get
    End Property
    ''' <summary>The first delivery date of its delivery orders, else the invoice date.</summary>
    Public ReadOnly Property vFechaEntrega As DateTime
        Get
            ' For example, orders due on day 5 and day 3 give day 3. With no orders, the invoice's
            ' fecha is used.
            Return If(vLstOrdenEntrega.Count > 0, vLstOrdenEntrega.Min(Function(o) o.fecha_entrega), fecha)
        End Get
    End Property
    Public ReadOnly Property vStrFechaEntregaOE As String
        Get
            ' Empty when there are no orders, even though vFechaEntrega then falls back to the
            ' invoice date.
            Return If(vLstOrdenEntrega.Count > 0, vFechaEntrega.ToString("dd/MM/yyyy HH:mm"), "")
        End Get
    End Property
    Public ReadOnly Property vCantProductos As Decimal
        Get
            ' Adds cantidad over every loaded line, whatever its EstadoFila.
            Return lst_FacturaLinea.Sum(Function(l) l.cantidad)
        End Get
    End Property
    ''' <summary>The bags its goods travel in (distinct bag codes of its delivery-note lines).</summary>
    Public ReadOnly Property vCantBultos As Integer
        Get
            ' For example, delivery-note lines with bags "B1", "B1", "B2" and one with no bag
            ' count 2 bags.
            Return lst_FacturaLinea.SelectMany(Function(l) l.lst_Remito_Linea).Where(Function(r) Not String.IsNullOrEmpty(r.bolsa)).Select(Function(r) r.bolsa).Distinct.Count
        End Get
    End Property
    Public ReadOnly Property vEntidadApeYNom As String
        Get
            Return Entidad.ApeyNom
        End Get
    End Property
    Public ReadOnly Property vDireccCliente As String
        Get
            ' Uses the client branch's address when the invoice names a branch, and the entity's
            ' address otherwise.
            Return If(cliente_sucursal_id > 0, ClienteSucursal.direccion, Entidad.direccion)
        End Get
    End Property
    Public ReadOnly Property vZonaCliente As String
        Get
            ' Always reads the zone through ClienteSucursal, even when cliente_sucursal_id is 0.
            Return ClienteSucursal.Zona.nombre
        End Get
    End Property
    Public ReadOnly Property v_Zona As String
        Get
            Return vZonaCliente
        End Get
    End Property
    ''' <summary>The route planner's grid: the client, the address, the zone and the goods' quantity.</summary>
    Public ReadOnly Property vStrSucursalCliente As String
        Get
            ' Along with the three properties below, this passes through to the v properties above
            ' under the names the route planner's grid binds to.
            Return vEntidadApeYNom
        End Get
    End Property
    Public ReadOnly Property vDireccion As String
        Get
            Return vDireccCliente
        End Get
    End Property
    Public ReadOnly Property vZona As String
        Get
            Return vZonaCliente
        End Get
    End Property
    Public ReadOnly Property vCant As Decimal
        Get
            Return vCantProductos
        End Get
    End Property
    Public Property vAdicOrdenVisita As Integer
        Get
            ' The visit order is kept in adicionales. Val gives 0 for a missing or non-numeric
            ' value, so invoices that were never ordered read 0.
            Return CInt(Val(getAdicional("orden_visita")))
        End Get
        Set(value As Integer)
            setAdicional("orden_visita", value)
        End Set
    End Property

    ''' <summary>
    ''' Starts with " AND" because it is appended after a WHERE condition, and it needs the alias f.
    ''' It leaves out voided invoices, credit notes and any invoice already on a route sheet.
    ''' </summary>
    Private Const SinAnular As String = " AND f.anulado = 0 AND f.tipo_factura <> 'NOTA DE CREDITO' AND NOT EXISTS (SELECT 1 FROM hoja_ruta_comprobante hrc WHERE hrc.factura_id = f.id)"

    ''' <summary>Invoices of the branch, in the date range, not voided and on no route sheet.</summary>
    Public Shared Function FillListByNotHojaRuta(desde As DateTime, hasta As DateTime, conn As MySqlConnection) As List(Of factura)
        ' Compares against the day after hasta, so all of hasta's day is included. For desde day D
        ' and hasta day D+2, fecha runs from D at 00:00 to just before D+3. The branch is the
        ' session's.
        Return FillList(Of factura)("SELECT f.* FROM factura f WHERE f.sucursal_id = @p0 AND f.fecha >= @p1 AND f.fecha < @p2" & SinAnular & " ORDER BY f.nro_factura",
                                    conn, ClsVariablesSesion.Instancia.getTrn, ClsVariablesSesion.Instancia.Sucursal.id, desde.Date, hasta.Date.AddDays(1))
    End Function

    ''' <summary>Invoices of the branch on no route sheet with home-delivery lines still pending.</summary>
    Public Shared Function FillListByPendienteHojaRuta(conn As MySqlConnection) As List(Of factura)
        ' An invoice is pending when some home-delivery order line that is not voided has more
        ' quantity than its pickups add up to; COALESCE counts lines with no pickups as 0. For
        ' example, 5 ordered and 3 picked up is pending, while 5 and 5 is not.
        Return FillList(Of factura)("SELECT f.* FROM factura f WHERE f.sucursal_id = @p0" & SinAnular &
                                    " AND EXISTS (SELECT 1 FROM factura_linea fl JOIN orden_entrega_linea oel ON oel.factura_linea_id = fl.id WHERE fl.factura_id = f.id AND oel.tipo_entrega = 'ENTREGA A DOMICILIO' AND oel.anulada IS NULL" &
                                    " AND oel.cantidad > COALESCE((SELECT SUM(r.cantidad) FROM orden_entrega_retiro_linea r WHERE r.orden_entrega_linea_id = oel.id), 0)) ORDER BY f.nro_factura",
                                    conn, ClsVariablesSesion.Instancia.getTrn, ClsVariablesSesion.Instancia.Sucursal.id)
    End Function

End Class
