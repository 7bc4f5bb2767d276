' Holds the working state for building and editing route sheets: lists of pending home-delivery
' orders, vehicles, drivers, zones, delivery notes, receipts and invoices, plus the selected
' sheet, vehicle, driver and date. Each property of reference type creates an empty instance on
' first read and keeps it, so callers can add to lists or set fields without null checks;
' assigning Nothing makes the next read create a fresh one. The public loaders fill these lists
' through the session connection or the shared enumerations. Pending orders are loaded twice as
' separate clones, one to work on and one that keeps the loaded state, and the invoice loader
' reads the comprobante list of whatever sheet is currently in hojaDeRuta.
Imports modEntities
Imports MySql.Data.MySqlClient
Partial Public Class ClsHojaRuta
    Inherits modEntities.ClsMain

#Region "Atributos"

    Private _ordenDeEntrega As modEntities.orden_entrega
    Private _ordenEntregaLinea As orden_entrega_linea
    Private _remito As modEntities.remito
    Private _remitoLinea As modEntities.remito_linea
    ''' <summary>
    ''' Working list of pending home-delivery orders; each order carries only its own pending lines,
    ''' attached by CargarLstOrdenesDeEntregaPendientesParaDomicilio.
    ''' </summary>
    Private _lstOrdenesDeEntregaPendientesParaDomicilio As List(Of modEntities.orden_entrega)
    Private _lstOrdenesDeEntregaAsignadas As List(Of modEntities.orden_entrega)
    ''' <summary>
    ''' Second set of clones of the same orders and lines, built from the same query results but as
    ''' separate objects, so edits to the working list's orders or line lists do not show up here.
    ''' </summary>
    Private _lstOrdenesDeEntregaPendientesParaDomicilioOriginal As List(Of modEntities.orden_entrega)
    Private _lstVehiculos As List(Of modEntities.vehiculo)
    Private _lstProductos As List(Of modEntities.producto_cantidad)
    Private _lstResumenProductos As List(Of modLogistica.resumen_producto)
    Private _lstRemitos As List(Of modEntities.remito)
    Private _lstRemitosAAnular As List(Of modEntities.remito)
    Private _lstRemitosExternos As List(Of modEntities.remito)
    Private _lstChoferes As List(Of modEntities.personal)
    Private _lstRecibos As List(Of modEntities.recibo)
    Private _lstCobranzas As List(Of modTesoreria.ClsCobranzas)
    Private _lstFacturasEnCtaCte As List(Of modEntities.factura)
    Private _lstZonas As List(Of modEntities.zona)
    Private _lst_ClienteSucursal As List(Of modEntities.cliente_sucursal)
    ''' <summary>
    ''' Value-type field, so it has no lazy default and holds the default Date value until assigned.
    ''' </summary>
    Private _fecha As Date
    Private _vehiculo As modEntities.vehiculo
    Private _chofer As modEntities.personal
    Private _hojaDeRuta As modEntities.hoja_ruta
    Private _HojaRutaComprobante As modEntities.hoja_ruta_comprobante
    Private _lstHojaRuta As List(Of modEntities.hoja_ruta)
    Private _modificarHojaDeRuta As Boolean

#End Region

#Region "Propiedades"

    Property OrdenDeEntrega As orden_entrega
        Get
            ' On first read an empty order is created and stored, so every later read returns that
            ' same instance until a setter replaces it; the other object and list properties below
            ' follow the same pattern.
            If _ordenDeEntrega Is Nothing Then
                _ordenDeEntrega = New orden_entrega
            End If
            Return _ordenDeEntrega
        End Get
        Set(value As orden_entrega)
            _ordenDeEntrega = value
        End Set
    End Property

    Property ordenEntregaLinea As orden_entrega_linea
        Get
            If _ordenEntregaLinea Is Nothing Then
                _ordenEntregaLinea = New orden_entrega_linea
            End If
            Return _ordenEntregaLinea
        End Get
        Set(value As orden_entrega_linea)
            _ordenEntregaLinea = value
        End Set
    End Property

    Property Remito As modEntities.remito
        Get
            If _remito Is Nothing Then
                _remito = New modEntities.remito
            End If
            Return _remito
        End Get
        Set(value As modEntities.remito)
            _remito = value
        End Set
    End Property

    Property RemitoLinea As modEntities.remito_linea
        Get
            If _remitoLinea Is Nothing Then
                _remitoLinea = New modEntities.remito_linea
            End If
            Return _remitoLinea
        End Get
        Set(value As modEntities.remito_linea)
            _remitoLinea = value
        End Set
    End Property

    Public Property lstVehiculos() As List(Of modEntities.vehiculo)
        Get
            If _lstVehiculos Is Nothing Then
                _lstVehiculos = New List(Of modEntities.vehiculo)
            End If
            Return _lstVehiculos
        End Get
        Set(ByVal value As List(Of modEntities.vehiculo))
            _lstVehiculos = value
        End Set
    End Property

    Public Property lstOrdenesDeEntregaAsignadas() As List(Of modEntities.orden_entrega)
        Get
            If _lstOrdenesDeEntregaAsignadas Is Nothing Then
                _lstOrdenesDeEntregaAsignadas = New List(Of modEntities.orden_entrega)
            End If
            Return _lstOrdenesDeEntregaAsignadas
        End Get
        Set(ByVal value As List(Of modEntities.orden_entrega))
            _lstOrdenesDeEntregaAsignadas = value
        End Set
    End Property

    Public Property lstOrdenesDeEntregaPendientesParaDomicilio() As List(Of modEntities.orden_entrega)
        Get
            If _lstOrdenesDeEntregaPendientesParaDomicilio Is Nothing Then
                _lstOrdenesDeEntregaPendientesParaDomicilio = New List(Of modEntities.orden_entrega)
            End If
            Return _lstOrdenesDeEntregaPendientesParaDomicilio
        End Get
        Set(ByVal value As List(Of modEntities.orden_entrega))
            _lstOrdenesDeEntregaPendientesParaDomicilio = value
        End Set
    End Property

    Public Property lstOrdenesDeEntregaPendientesParaDomicilioOriginal() As List(Of modEntities.orden_entrega)
        Get
            If _lstOrdenesDeEntregaPendientesParaDomicilioOriginal Is Nothing Then
                _lstOrdenesDeEntregaPendientesParaDomicilioOriginal = New List(Of modEntities.orden_entrega)
            End If
            Return _lstOrdenesDeEntregaPendientesParaDomicilioOriginal
        End Get
        Set(ByVal value As List(Of modEntities.orden_entrega))
            _lstOrdenesDeEntregaPendientesParaDomicilioOriginal = value
        End Set
    End Property

    Public Property lstProductos() As List(Of modEntities.producto_cantidad)
        Get
            If _lstProductos Is Nothing Then
                _lstProductos = New List(Of modEntities.producto_cantidad)
            End If
            Return _lstProductos
        End Get
        Set(ByVal value As List(Of modEntities.producto_cantidad))
            _lstProductos = value
        End Set
    End Property

    Public Property lstResumenProductos() As List(Of modLogistica.resumen_producto)
        Get
            If _lstResumenProductos Is Nothing Then
                _lstResumenProductos = New List(Of modLogistica.resumen_producto)
            End If
            Return _lstResumenProductos
        End Get
        Set(ByVal value As List(Of modLogistica.resumen_producto))
            _lstResumenProductos = value
        End Set
    End Property

    Public Property lstRemitos() As List(Of modEntities.remito)
        Get
            If _lstRemitos Is Nothing Then
                _lstRemitos = New List(Of modEntities.remito)
            End If
            Return _lstRemitos
        End Get
        Set(ByVal value As List(Of modEntities.remito))
            _lstRemitos = value
        End Set
    End Property

    Public Property lstRemitosAAnular() As List(Of modEntities.remito)
        Get
            If _lstRemitosAAnular Is Nothing Then
                _lstRemitosAAnular = New List(Of modEntities.remito)
            End If
            Return _lstRemitosAAnular
        End Get
        Set(ByVal value As List(Of modEntities.remito))
            _lstRemitosAAnular = value
        End Set
    End Property

    Public Property lstRemitosExternos() As List(Of modEntities.remito)
        Get
            If _lstRemitosExternos Is Nothing Then
                _lstRemitosExternos = New List(Of modEntities.remito)
            End If
            Return _lstRemitosExternos
        End Get
        Set(ByVal value As List(Of modEntities.remito))
            _lstRemitosExternos = value
        End Set
    End Property

    Public Property lstChoferes() As List(Of modEntities.personal)
        Get
            If _lstChoferes Is Nothing Then
                _lstChoferes = New List(Of modEntities.personal)
            End If
            Return _lstChoferes
        End Get
        Set(ByVal value As List(Of modEntities.personal))
            _lstChoferes = value
        End Set
    End Property

    Public Property lstRecibos() As List(Of modEntities.recibo)
        Get
            If _lstRecibos Is Nothing Then
                _lstRecibos = New List(Of modEntities.recibo)
            End If
            Return _lstRecibos
        End Get
        Set(ByVal value As List(Of modEntities.recibo))
            _lstRecibos = value
        End Set
    End Property

    Public Property lst_ClienteSucursal() As List(Of modEntities.cliente_sucursal)
        Get
            If _lst_ClienteSucursal Is Nothing Then
                _lst_ClienteSucursal = New List(Of modEntities.cliente_sucursal)
            End If
            Return _lst_ClienteSucursal
        End Get
        Set(ByVal value As List(Of modEntities.cliente_sucursal))
            _lst_ClienteSucursal = value
        End Set
    End Property

    Public Property lstFacturasEnCtaCte() As List(Of modEntities.factura)
        Get
            If _lstFacturasEnCtaCte Is Nothing Then
                _lstFacturasEnCtaCte = New List(Of modEntities.factura)
            End If
            Return _lstFacturasEnCtaCte
        End Get
        Set(ByVal value As List(Of modEntities.factura))
            _lstFacturasEnCtaCte = value
        End Set
    End Property

    Public Property lstZonas() As List(Of modEntities.zona)
        Get
            If _lstZonas Is Nothing Then
                _lstZonas = New List(Of modEntities.zona)
            End If
            Return _lstZonas
        End Get
        Set(ByVal value As List(Of modEntities.zona))
            _lstZonas = value
        End Set
    End Property

    ''' <summary>
    ''' Plain pass-through; unlike the object properties, nothing is created on read.
    ''' </summary>
    Property fecha As Date
        Get
            Return _fecha
        End Get
        Set(value As Date)
            _fecha = value
        End Set
    End Property

    Property vehiculo As modEntities.vehiculo
        Get
            If _vehiculo Is Nothing Then
                _vehiculo = New modEntities.vehiculo
            End If
            Return _vehiculo
        End Get
        Set(value As modEntities.vehiculo)
            _vehiculo = value
        End Set
    End Property

    Property chofer As modEntities.personal
        Get
            If _chofer Is Nothing Then
                _chofer = New modEntities.personal
            End If
            Return _chofer
        End Get
        Set(value As modEntities.personal)
            _chofer = value
        End Set
    End Property

    Property hojaDeRuta As hoja_ruta
        Get
            If _hojaDeRuta Is Nothing Then
                _hojaDeRuta = New hoja_ruta
            End If
            Return _hojaDeRuta
        End Get
        Set(value As hoja_ruta)
            _hojaDeRuta = value
        End Set
    End Property

    Property HojaRutaComprobante As hoja_ruta_comprobante
        Get
            If _HojaRutaComprobante Is Nothing Then
                _HojaRutaComprobante = New modEntities.hoja_ruta_comprobante
            End If
            Return _HojaRutaComprobante
        End Get
        Set(value As hoja_ruta_comprobante)
            _HojaRutaComprobante = value
        End Set
    End Property

    ''' <summary>
    ''' Plain Boolean that is False until a caller sets it.
    ''' </summary>
    Property ModificarHojaDeRuta() As Boolean
        Get
            Return _modificarHojaDeRuta
        End Get
        Set(ByVal value As Boolean)
            _modificarHojaDeRuta = value
        End Set
    End Property

    Public Property lstHojaRuta As List(Of hoja_ruta)
        Get
            If _lstHojaRuta Is Nothing Then
                _lstHojaRuta = New List(Of hoja_ruta)
            End If
            Return _lstHojaRuta
        End Get
        Set(value As List(Of hoja_ruta))
            _lstHojaRuta = value
        End Set
    End Property
#End Region

#Region "Metodos Publicos"

    Public Sub CargarLstOrdenesDeEntregaPendientesParaDomicilio(ByVal desde As DateTime, ByVal hasta As DateTime, ByVal sucId As Integer, Optional ByVal lstZonasIds As List(Of Integer) = Nothing)
        ' A new empty list is assigned here, so reloading the pending orders also drops any orders
        ' that were assigned before the reload.
        Me.lstOrdenesDeEntregaAsignadas = New List(Of orden_entrega)
        Dim lstOel As New List(Of modEntities.orden_entrega_linea)
        ' Pending lines are fetched for the date range and branch, filtered to the delivery type
        ' text "ENTREGA A DOMICILIO"; when lstZonasIds is omitted, Nothing is passed on as the
        ' zone filter.
        lstOel = modEntities.orden_entrega_linea.FillListByPendientes(modEntities.ClsVariablesSesion.Instancia.getConn, desde, hasta, sucId, "ENTREGA A DOMICILIO", lstZonasIds, 0)
        Dim lstIds As List(Of Integer)
        Dim lstOE As New List(Of modEntities.orden_entrega)
        ' Several pending lines can share one order, so the ids are made distinct before the order
        ' query; lines with order ids 5, 5 and 8 give the list 5, 8, and each order is fetched
        ' once.
        lstIds = lstOel.Select(Function(oel) oel.orden_entrega_id).Distinct.ToList
        lstOE = modEntities.orden_entrega.FillListByIds(lstIds, modEntities.ClsVariablesSesion.Instancia.getConn, True)
        ' The working list holds clones of the fetched orders, not the fetched objects themselves.
        Me.lstOrdenesDeEntregaPendientesParaDomicilio = lstOE.Select(Function(oe) oe.Clone).ToList
        For Each oe In Me.lstOrdenesDeEntregaPendientesParaDomicilio
            ' Each order's line list is replaced with clones of only the pending lines whose
            ' orden_entrega_id matches it; if order 5 had lines a and b pending, it ends up with
            ' exactly those two.
            oe.lstOrdenEntregaLinea = lstOel.Where(Function(oel) oel.orden_entrega_id = oe.id).Select(Function(oel) oel.Clone).ToList
        Next
        ' The same orders and lines are cloned a second time from lstOE and lstOel, so this list
        ' shares no order or line objects with the working list filled above.
        Me.lstOrdenesDeEntregaPendientesParaDomicilioOriginal = lstOE.Select(Function(oe) oe.Clone).ToList
        For Each oe In Me.lstOrdenesDeEntregaPendientesParaDomicilioOriginal
            oe.lstOrdenEntregaLinea = lstOel.Where(Function(oel) oel.orden_entrega_id = oe.id).Select(Function(oel) oel.Clone).ToList
        Next

    End Sub

    Public Sub CargarLstFacturasEnCtaCte()
        ' Setting Nothing makes the getter create a fresh empty list on the next read, so the loop
        ' below starts from an empty list and earlier results are not kept.
        Me.lstFacturasEnCtaCte = Nothing
        ' Reads the comprobantes of the current hojaDeRuta, so that sheet and its comprobante list
        ' must be loaded before this call.
        For Each hp In Me.hojaDeRuta.lstHojaRutaComprobante
            ' Comprobantes whose factura_id is zero or negative are skipped before Factura is
            ' touched, so only entries that point to an invoice are examined.
            If hp.factura_id > 0 Then
                ' Of the linked invoices, only those with marcado set to True are collected;
                ' unmarked ones are left out.
                If hp.Factura.marcado Then
                    Me.lstFacturasEnCtaCte.Add(hp.Factura)
                End If
            End If
        Next
    End Sub

    Public Sub CargarVehiculos()
        ' The whole vehicle list is replaced by the query result, so anything added to it earlier
        ' is dropped.
        Me.lstVehiculos = modEntities.vehiculo.FillList(modEntities.ClsVariablesSesion.Instancia.getConn)
    End Sub

    Public Sub CargarChoferes()
        ' The driver category id is looked up by the exact name "CHOFER" in the shared category
        ' enumeration, so a category with that name must exist; the loader then fetches all staff
        ' in that category.
        Dim choferId As Integer = modEntities.ClsEnumerados.Instancia.Personal_Categorias.Find(Function(x) x.nombre = "CHOFER").id
        Me.lstChoferes = modEntities.personal.FillListByPersonal_categoria(choferId, modEntities.ClsVariablesSesion.Instancia.getConn)
    End Sub

    Public Sub CargarZonas()
        ' Zones come from the shared in-memory enumeration rather than a database query, as in the
        ' other loaders.
        Me.lstZonas.Clear()
        Me.lstZonas = modEntities.ClsEnumerados.Instancia.lstZona
    End Sub


    Public Sub CargarHojas(ByVal desde As DateTime, ByVal hasta As DateTime, ByVal LtsEstado As List(Of String), Optional ByVal precargarDetalle As Boolean = True)
        ' Sheets are filtered by the date range and by the list of state names passed in, and the
        ' result replaces any sheets loaded before.
        Me.lstHojaRuta = modEntities.hoja_ruta.FillListByFilters(desde, hasta, LtsEstado, getConn)
        ' precargarDetalle defaults to True; passing False loads the sheets without the related
        ' data that PrecargarRelaciones adds.
        If precargarDetalle Then
            Me.PrecargarRelaciones(Me.lstHojaRuta)
        End If
        ' Runs whatever precargarDetalle is, so the user and vehicle data the grid needs is
        ' preloaded on every call.
        Me.PrecargarUsuariosYVehiculosParaGrid(Me.lstHojaRuta)
    End Sub
#End Region

End Class
