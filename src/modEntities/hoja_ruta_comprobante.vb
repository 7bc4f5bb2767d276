Imports MySql.Data.MySqlClient

''' <summary>A stop of a route sheet: an invoice, a delivery note, a receipt or a client visit.</summary>
Public Class hoja_ruta_comprobante
    Inherits EntidadBase

    Public Property id As Integer
    Public Property hoja_ruta_id As Integer
    ''' <summary>
    ''' The getters below check factura_id, then remito_id, then recibo_id; the first one above 0
    ''' picks the kind of stop, and with all three at 0 the stop counts as a visit.
    ''' </summary>
    Public Property factura_id As Integer
    Public Property remito_id As Integer
    Public Property nota_credito_id As Integer
    Public Property recibo_id As Integer
    Public Property cliente_sucursal_id As Integer
    ''' <summary>
    ''' New stops start as PENDIENTE.
    ''' </summary>
    Public Property estado As String = "PENDIENTE"
    ''' <summary>
    ''' Named extra values kept in one text, read and written only through adicional.getValor and
    ''' adicional.setValor.
    ''' </summary>
    Public Property adicionales As String = ""

    ''' <summary>
    ''' Each backing field is filled on the first read of its property and then kept, so changing an
    ''' id afterwards still returns the object already loaded until the setter replaces it.
    ''' </summary>
    Private _Hoja_ruta As hoja_ruta, _Factura As factura, _Nota_Credito As factura, _Remito As remito, _Recibo As recibo, _Cliente_sucursal As cliente_sucursal
    Public Property Hoja_ruta As hoja_ruta
        Get
            ' Loaded by hoja_ruta_id on the first read, then reused.
            If _Hoja_ruta Is Nothing Then _Hoja_ruta = Uno(Of hoja_ruta)(hoja_ruta_id)
            Return _Hoja_ruta
        End Get
        Set(value As hoja_ruta)
            _Hoja_ruta = value
        End Set
    End Property
    Public Property Factura As factura
        Get
            If _Factura Is Nothing Then _Factura = Uno(Of factura)(factura_id)
            Return _Factura
        End Get
        Set(value As factura)
            _Factura = value
        End Set
    End Property
    Public Property Nota_Credito As factura
        Get
            ' A credit note is also a factura, loaded by nota_credito_id rather than factura_id.
            If _Nota_Credito Is Nothing Then _Nota_Credito = Uno(Of factura)(nota_credito_id)
            Return _Nota_Credito
        End Get
        Set(value As factura)
            _Nota_Credito = value
        End Set
    End Property
    Public Property Remito As remito
        Get
            If _Remito Is Nothing Then _Remito = Uno(Of remito)(remito_id)
            Return _Remito
        End Get
        Set(value As remito)
            _Remito = value
        End Set
    End Property
    Public Property Recibo As recibo
        Get
            If _Recibo Is Nothing Then _Recibo = Uno(Of recibo)(recibo_id)
            Return _Recibo
        End Get
        Set(value As recibo)
            _Recibo = value
        End Set
    End Property
    Public Property Cliente_sucursal As cliente_sucursal
        Get
            If _Cliente_sucursal Is Nothing Then _Cliente_sucursal = Uno(Of cliente_sucursal)(cliente_sucursal_id)
            Return _Cliente_sucursal
        End Get
        Set(value As cliente_sucursal)
            _Cliente_sucursal = value
        End Set
    End Property

    ''' <summary>Sets an extra value; a stored row becomes modified ("U").</summary>
    Public Sub setAdicional(nombre As String, valor As Object)
        ' A Date value is stored as text in the yyyy-MM-dd HH:mm:ss pattern, so it reads back the
        ' same under any culture; any other value is handed to setValor unchanged.
        adicionales = adicional.setValor(adicionales, nombre, If(TypeOf valor Is Date, CDate(valor).ToString("yyyy-MM-dd HH:mm:ss"), valor))
        ' Only a stop that is already stored (id above 0) and still unchanged ("N") becomes "U"; a
        ' stop with id 0, or in any other state, keeps its EstadoFila.
        If id > 0 AndAlso EstadoFila = "N" Then EstadoFila = "U"
    End Sub

    ''' <summary>The stop's position on the sheet (extra value "nro_orden"), 0 when unset.</summary>
    Public ReadOnly Property vOrdenAdic As Integer
        Get
            ' Val then CInt: "3" gives 3, a missing value gives 0, and "2.5" gives 2 because CInt
            ' rounds halves to the even number.
            Return CInt(Val(adicional.getValor(adicionales, "nro_orden")))
        End Get
    End Property

    ''' <summary>The branch the stop goes to: its own, else its invoice's.</summary>
    Private ReadOnly Property SucursalDestino As cliente_sucursal
        Get
            ' The stop's own branch wins, then the invoice's branch, then the delivery note's; the
            ' last line returns the stop's own relation even when its id is 0.
            If cliente_sucursal_id > 0 Then Return Cliente_sucursal
            If factura_id > 0 AndAlso Factura.cliente_sucursal_id > 0 Then Return Factura.ClienteSucursal
            If remito_id > 0 AndAlso Remito.cliente_sucursal_id > 0 Then Return Remito.ClienteSucursal
            Return Cliente_sucursal
        End Get
    End Property

    ''' <summary>Loaded on the truck: every line of its delivery note has a delivery date.</summary>
    Public ReadOnly Property vCargada As Boolean
        Get
            ' A stop without a delivery note is never loaded, and a delivery note with no lines
            ' counts as loaded, because All is True on an empty list.
            Return remito_id > 0 AndAlso Remito.lst_RemitoLinea.All(Function(l) l.vCargada)
        End Get
    End Property

    Public ReadOnly Property v_Comprobante As String
        Get
            ' An invoice takes precedence, then a delivery note, then a receipt; for example
            ' num_remito 12 gives "REMITO 12".
            If factura_id > 0 Then Return Factura.vNroComprobante
            If remito_id > 0 Then Return "REMITO " & Remito.num_remito
            If recibo_id > 0 Then Return "RECIBO " & Recibo.nro_recibo
            Return "VISITA"
        End Get
    End Property
    ''' <summary>
    ''' Same text as v_Comprobante.
    ''' </summary>
    Public ReadOnly Property vStrComprobante As String
        Get
            Return v_Comprobante
        End Get
    End Property
    Public ReadOnly Property vNroRemito As String
        Get
            ' Empty when the stop has no delivery note.
            Return If(remito_id > 0, Remito.num_remito, "")
        End Get
    End Property
    Public ReadOnly Property vNroOE As String
        Get
            Return If(factura_id > 0, Factura.vNroOE, "")
        End Get
    End Property

    Public ReadOnly Property v_ClienteAyN As String
        Get
            ' A delivery note without a destination entity falls through to the receipt check and
            ' then to the client of the stop's own branch.
            If factura_id > 0 Then Return Factura.Entidad.ApeyNom
            If remito_id > 0 AndAlso Remito.entidad_destino_id > 0 Then Return Remito.EntidadDestino.ApeyNom
            If recibo_id > 0 Then Return Recibo.Cliente.Entidad.ApeyNom
            Return Cliente_sucursal.Cliente.Entidad.ApeyNom
        End Get
    End Property
    Public ReadOnly Property vDireccCliente As String
        Get
            Dim cs = SucursalDestino
            ' When no branch resolves (id 0) but there is a delivery note, the address comes from
            ' its destination entity.
            If cs.id = 0 AndAlso remito_id > 0 Then Return Remito.EntidadDestino.direccion
            Return cs.direccion
        End Get
    End Property
    Public ReadOnly Property vDestino As String
        Get
            ' Same text as vDireccCliente.
            Return vDireccCliente
        End Get
    End Property
    Public ReadOnly Property horario As String
        Get
            ' The opening hours come from the same branch that SucursalDestino picks for the
            ' address.
            Return SucursalDestino.horario
        End Get
    End Property
    Public ReadOnly Property v_Zona As String
        Get
            Return SucursalDestino.Zona.nombre
        End Get
    End Property

    Public ReadOnly Property v_TotalComprobante As Decimal
        Get
            ' Receipts add up their line amounts; delivery notes and visits give 0.
            If factura_id > 0 Then Return Factura.v_TotalFactura
            If recibo_id > 0 Then Return Recibo.lst_ReciboLinea.Sum(Function(l) l.importe)
            Return 0
        End Get
    End Property
    Public ReadOnly Property vCantProductos As Decimal
        Get
            If factura_id > 0 Then Return Factura.vCantProductos
            ' Without an invoice, this adds up the quantities on the delivery note's lines.
            Return Remito.lst_RemitoLinea.Sum(Function(l) l.cantidad)
        End Get
    End Property
    Public ReadOnly Property vCantBultos As Integer
        Get
            ' Here the delivery note comes before the invoice, the reverse of the other getters.
            If remito_id > 0 Then Return Remito.vCantBultos
            Return If(factura_id > 0, Factura.vCantBultos, 0)
        End Get
    End Property
    Public ReadOnly Property vStrFechaEntrega As String
        Get
            Return If(factura_id > 0, Factura.vStrFechaEntregaOE, "")
        End Get
    End Property

    ''' <summary>The payment methods of the invoice.</summary>
    Public ReadOnly Property vFormaPago As String
        Get
            If factura_id = 0 Then Return ""
            ' Each payment method name appears once, in order of first appearance; for example,
            ' payments A, A, B give "A, B".
            Return String.Join(", ", Factura.lst_Pago.Select(Function(p) p.Forma_pago.nombre).Distinct)
        End Get
    End Property
    ''' <summary>The credit note given for what came back, and its amount.</summary>
    Public ReadOnly Property vDevComprobantes As String
        Get
            Return If(nota_credito_id > 0, Nota_Credito.vNroComprobante, "")
        End Get
    End Property
    Public ReadOnly Property vDevImporte As Decimal
        Get
            ' 0 when there is no credit note.
            Return If(nota_credito_id > 0, Nota_Credito.v_TotalFactura, 0D)
        End Get
    End Property
    ''' <summary>Set on settlement when the client takes the stop on account.</summary>
    Public Property v_ACtaCte As Boolean
    ''' <summary>
    ''' Read from the invoice's marcado flag, separately from v_ACtaCte; a stop without an invoice
    ''' gives False.
    ''' </summary>
    Public ReadOnly Property v_EnCtaCte As Boolean
        Get
            Return factura_id > 0 AndAlso Factura.marcado
        End Get
    End Property

    Public Shared Function FillListByHRIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of hoja_ruta_comprobante)
        ' Loads the stops of all the given sheets in a single query, inside the session's current
        ' transaction.
        Return FillListIn(Of hoja_ruta_comprobante)("hoja_ruta_id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function

    Public Shared Function FillListByRemitoIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of hoja_ruta_comprobante)
        ' Same as FillListByHRIds, but matches on the delivery note ids.
        Return FillListIn(Of hoja_ruta_comprobante)("remito_id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function

End Class
