Imports modEntities

''' <summary>The state ClsLogistica works on. Object and list properties create an empty instance when read
''' while unset; setting Nothing resets them.</summary>
Partial Public Class ClsLogistica
    Inherits ClsMain

    ''' <summary>
    ''' Backing field for lstClienteSucursal. ClientesSinHojaRuta replaces it with the branches due
    ''' a visit on the given day that no sheet of that day carries.
    ''' </summary>
    Private _lstClienteSucursal As List(Of cliente_sucursal)
    Private _AgendaRuta As agenda_ruta, _lstAgendaRuta As List(Of agenda_ruta)

    ''' <summary>The zone being worked on, held by a ClsZona (the class that already keeps it).</summary>
    Private ReadOnly ClsZon As New ClsZona
    ''' <summary>
    ''' Reads and writes go straight to ClsZon, and there is no lazy default here, so whether this
    ''' can return Nothing depends on ClsZona.Zona. Because ClsZon is ReadOnly, the same ClsZona
    ''' instance holds the zone for the object's whole lifetime.
    ''' </summary>
    Public Property Zona As zona
        Get
            Return ClsZon.Zona
        End Get
        Set(value As zona)
            ClsZon.Zona = value
        End Set
    End Property

    ''' <summary>
    ''' Usuario and Punto are plain auto-properties. Unlike the lazy properties below, they return
    ''' Nothing until they are assigned.
    ''' </summary>
    Public Property Usuario As usuario
    Public Property Punto As punto

    Public Property lstClienteSucursal As List(Of cliente_sucursal)
        Get
            ' Once the list is created, each later read returns that same list, so items added
            ' through the getter stay in it.
            If _lstClienteSucursal Is Nothing Then _lstClienteSucursal = New List(Of cliente_sucursal)
            Return _lstClienteSucursal
        End Get
        Set(value As List(Of cliente_sucursal))
            _lstClienteSucursal = value
        End Set
    End Property

    Public Property AgendaRuta As agenda_ruta
        Get
            If _AgendaRuta Is Nothing Then _AgendaRuta = New agenda_ruta
            Return _AgendaRuta
        End Get
        Set(value As agenda_ruta)
            _AgendaRuta = value
        End Set
    End Property

    Public Property lstAgendaRuta As List(Of agenda_ruta)
        Get
            If _lstAgendaRuta Is Nothing Then _lstAgendaRuta = New List(Of agenda_ruta)
            Return _lstAgendaRuta
        End Get
        Set(value As List(Of agenda_ruta))
            _lstAgendaRuta = value
        End Set
    End Property

    ''' <summary>The route planner: the delivery note of the current row.</summary>
    Private _Remito As remito
    Public Property Remito As remito
        Get
            If _Remito Is Nothing Then _Remito = New remito
            Return _Remito
        End Get
        Set(value As remito)
            _Remito = value
        End Set
    End Property

    ''' <summary>Settlement: the credit note being saved, the invoice and credit link being edited, and the invoice lines dragged to the credit note.</summary>
    Private _FacturaNC As factura, _Factura As factura, _CredDebito As cred_deb, _lstFacturaLineaANotaCredito As List(Of factura_linea)
    Public Property FacturaNC As factura
        Get
            ' The credit note and the invoice have separate backing fields, so reading one never
            ' creates or changes the other.
            If _FacturaNC Is Nothing Then _FacturaNC = New factura
            Return _FacturaNC
        End Get
        Set(value As factura)
            _FacturaNC = value
        End Set
    End Property
    Public Property Factura As factura
        Get
            If _Factura Is Nothing Then _Factura = New factura
            Return _Factura
        End Get
        Set(value As factura)
            _Factura = value
        End Set
    End Property
    Public Property CredDebito As cred_deb
        Get
            If _CredDebito Is Nothing Then _CredDebito = New cred_deb
            Return _CredDebito
        End Get
        Set(value As cred_deb)
            _CredDebito = value
        End Set
    End Property
    Public Property lstFacturaLineaANotaCredito As List(Of factura_linea)
        Get
            ' Invoice lines collected for the credit note build up in this single list until the
            ' property is assigned a new value.
            If _lstFacturaLineaANotaCredito Is Nothing Then _lstFacturaLineaANotaCredito = New List(Of factura_linea)
            Return _lstFacturaLineaANotaCredito
        End Get
        Set(value As List(Of factura_linea))
            _lstFacturaLineaANotaCredito = value
        End Set
    End Property

    Private _HojaDeRuta As hoja_ruta, _HojaRutaComprobante As hoja_ruta_comprobante, _ClienteSucursal As cliente_sucursal
    Private _lstFacturaNoAsignadas As List(Of factura), _lstRemitos As List(Of remito), _lstHojaRuta As List(Of hoja_ruta)
    Private _OrdenProduccion As orden_produccion

    ''' <summary>
    ''' If nothing has been assigned, CargarBindings and AgregarComprobanteEnHojaRuta work on a
    ''' newly created sheet. The stops they add take whatever id that new sheet has as their
    ''' hoja_ruta_id.
    ''' </summary>
    Public Property HojaDeRuta As hoja_ruta
        Get
            If _HojaDeRuta Is Nothing Then _HojaDeRuta = New hoja_ruta
            Return _HojaDeRuta
        End Get
        Set(value As hoja_ruta)
            _HojaDeRuta = value
        End Set
    End Property

    ''' <summary>
    ''' This property has no lazy default. It returns Nothing until a stop is assigned, so callers
    ''' must check it before using it.
    ''' </summary>
    Public Property HojaRutaComprobante As hoja_ruta_comprobante
        Get
            Return _HojaRutaComprobante
        End Get
        Set(value As hoja_ruta_comprobante)
            _HojaRutaComprobante = value
        End Set
    End Property

    Public Property ClienteSucursal As cliente_sucursal
        Get
            If _ClienteSucursal Is Nothing Then _ClienteSucursal = New cliente_sucursal
            Return _ClienteSucursal
        End Get
        Set(value As cliente_sucursal)
            _ClienteSucursal = value
        End Set
    End Property

    ''' <summary>
    ''' Invoices move between this list and the stops of HojaDeRuta. AgregarComprobanteEnHojaRuta
    ''' removes an invoice from it. QuitarComprobanteDeHojaDeRuta adds one back only when no invoice
    ''' with that id is already present, so removing the same stop twice adds no duplicate.
    ''' FacturasDeLaZona reads this list to fill the unassigned grid.
    ''' </summary>
    Public Property lstFacturaNoAsignadas As List(Of factura)
        Get
            If _lstFacturaNoAsignadas Is Nothing Then _lstFacturaNoAsignadas = New List(Of factura)
            Return _lstFacturaNoAsignadas
        End Get
        Set(value As List(Of factura))
            _lstFacturaNoAsignadas = value
        End Set
    End Property

    ''' <summary>
    ''' Delivery notes move in and out of this list the same way the invoices move through
    ''' lstFacturaNoAsignadas, matched by remito id.
    ''' </summary>
    Public Property lstRemitos As List(Of remito)
        Get
            If _lstRemitos Is Nothing Then _lstRemitos = New List(Of remito)
            Return _lstRemitos
        End Get
        Set(value As List(Of remito))
            _lstRemitos = value
        End Set
    End Property

    ''' <summary>
    ''' CargarHojasRuta assigns the list built by a ClsHojaRuta. The setter stores a reference to
    ''' that list, not a copy of it.
    ''' </summary>
    Public Property lstHojaRuta As List(Of hoja_ruta)
        Get
            If _lstHojaRuta Is Nothing Then _lstHojaRuta = New List(Of hoja_ruta)
            Return _lstHojaRuta
        End Get
        Set(value As List(Of hoja_ruta))
            _lstHojaRuta = value
        End Set
    End Property

    Public Property OrdenProduccion As orden_produccion
        Get
            ' The default order gets FechaHoy as its date when it is first read. Later reads
            ' return that same instance, so its date stays the one from the first read until the
            ' property is set again.
            If _OrdenProduccion Is Nothing Then _OrdenProduccion = New orden_produccion With {.fecha = FechaHoy}
            Return _OrdenProduccion
        End Get
        Set(value As orden_produccion)
            _OrdenProduccion = value
        End Set
    End Property

    Private _Recibo As recibo, _lstReciboLinea As List(Of recibo_linea)
    Private _lst_LibroDiario As List(Of libro_diario), _lst_LibroDiarioBlack As List(Of libro_diario)

    ''' <summary>
    ''' Vehiculo is an auto-property like Usuario and Punto, so it can be Nothing.
    ''' </summary>
    Public Property Vehiculo As vehiculo

    Public Property Recibo As recibo
        Get
            If _Recibo Is Nothing Then _Recibo = New recibo
            Return _Recibo
        End Get
        Set(value As recibo)
            _Recibo = value
        End Set
    End Property

    Public Property lstReciboLinea As List(Of recibo_linea)
        Get
            ' Receipt lines are kept in a field separate from Recibo, so replacing Recibo leaves
            ' this list as it was.
            If _lstReciboLinea Is Nothing Then _lstReciboLinea = New List(Of recibo_linea)
            Return _lstReciboLinea
        End Get
        Set(value As List(Of recibo_linea))
            _lstReciboLinea = value
        End Set
    End Property

    ''' <summary>The client's open installments (CargarCuotas).</summary>
    Public Property lst_LibroDiario As List(Of libro_diario)
        Get
            If _lst_LibroDiario Is Nothing Then _lst_LibroDiario = New List(Of libro_diario)
            Return _lst_LibroDiario
        End Get
        Set(value As List(Of libro_diario))
            _lst_LibroDiario = value
        End Set
    End Property

    ''' <summary>Installments already taken, left out of lst_LibroDiario.</summary>
    Public Property lst_LibroDiarioBlack As List(Of libro_diario)
        Get
            ' This list has its own backing field, apart from lst_LibroDiario, so resetting one
            ' list leaves the contents of the other in place.
            If _lst_LibroDiarioBlack Is Nothing Then _lst_LibroDiarioBlack = New List(Of libro_diario)
            Return _lst_LibroDiarioBlack
        End Get
        Set(value As List(Of libro_diario))
            _lst_LibroDiarioBlack = value
        End Set
    End Property

End Class
