Imports MySql.Data.MySqlClient

''' <summary>A sales document: invoice ("VENTA"), credit note ("NOTA DE CREDITO") and the like.</summary>
Public Class factura
    Inherits EntidadBase

    Public Property id As Integer
    Public Property entidad_id As Integer
    Public Property cliente_sucursal_id As Integer
    Public Property sucursal_id As Integer
    Public Property usuario_id As Integer
    Public Property proceso_id As Integer
    Public Property pto_vta_id As Integer
    ''' <summary>
    ''' tipo_factura is the kind of document, while tipo holds the letter that ReturnLastNro numbers
    ''' by and vNroComprobante prints.
    ''' </summary>
    Public Property tipo_factura As String = "VENTA"
    Public Property tipo As String = ""
    Public Property conciliado As Boolean
    ''' <summary>
    ''' An Integer; the route-sheet queries treat 0 as not voided.
    ''' </summary>
    Public Property anulado As Integer
    ''' <summary>
    ''' fecha and vencimiento both default to the day the object is created.
    ''' </summary>
    Public Property fecha As Date = Date.Today
    Public Property vencimiento As Date = Date.Today
    Public Property nro_factura As String = ""
    Public Property observacion As String = ""
    ''' <summary>
    ''' Holds the keyed extras that getAdicional and setAdicional read and write, such as
    ''' orden_visita, cliente_sucursal_id, responsable and delicoins_actualizados.
    ''' </summary>
    Public Property adicionales As String = ""

    Private _Entidad As entidad
    Public Property Entidad As entidad
        Get
            ' Read lazily with Recargar and Uno; the other single relations below follow the same
            ' pattern.
            If Recargar(_Entidad, entidad_id) Then _Entidad = Uno(Of entidad)(entidad_id)
            Return _Entidad
        End Get
        Set(value As entidad)
            _Entidad = value
        End Set
    End Property

    ''' <summary>The client of the invoice's entity (a client's id is its entity's id).</summary>
    Private _Cliente As cliente
    Public Property Cliente As cliente
        Get
            If Recargar(_Cliente, entidad_id) Then
                _Cliente = Uno(Of cliente)(entidad_id)
                ' When no client row exists for the entity, the empty object is given the entity's
                ' id as both id and entidad_id, so it still points at the entity. Both statements
                ' after Then belong to the If.
                If _Cliente.id = 0 Then _Cliente.id = entidad_id : _Cliente.entidad_id = entidad_id
            End If
            Return _Cliente
        End Get
        Set(value As cliente)
            _Cliente = value
        End Set
    End Property

    Private _Sucursal As sucursal
    Public Property Sucursal As sucursal
        Get
            If Recargar(_Sucursal, sucursal_id) Then _Sucursal = Uno(Of sucursal)(sucursal_id)
            Return _Sucursal
        End Get
        Set(value As sucursal)
            _Sucursal = value
        End Set
    End Property

    Private _Usuario As usuario
    Public Property Usuario As usuario
        Get
            If Recargar(_Usuario, usuario_id) Then _Usuario = Uno(Of usuario)(usuario_id)
            Return _Usuario
        End Get
        Set(value As usuario)
            _Usuario = value
        End Set
    End Property

    Private _Proceso As proceso
    Public Property Proceso As proceso
        Get
            If Recargar(_Proceso, proceso_id) Then _Proceso = Uno(Of proceso)(proceso_id)
            Return _Proceso
        End Get
        Set(value As proceso)
            _Proceso = value
        End Set
    End Property

    Private _Pto_vta As pto_vta
    ''' <summary>Set to Nothing to read it again from pto_vta_id.</summary>
    Public Property Pto_vta As pto_vta
        Get
            ' Because it uses Recargar, setting the property to Nothing makes the next read load
            ' the point of sale from pto_vta_id.
            If Recargar(_Pto_vta, pto_vta_id) Then _Pto_vta = Uno(Of pto_vta)(pto_vta_id)
            Return _Pto_vta
        End Get
        Set(value As pto_vta)
            _Pto_vta = value
        End Set
    End Property

    Private _lst_FacturaLinea As List(Of factura_linea)
    Public Property lst_FacturaLinea As List(Of factura_linea)
        Get
            If _lst_FacturaLinea Is Nothing Then
                ' Lines are read once by factura_id; an unsaved invoice queries with id 0.
                _lst_FacturaLinea = Hijos(Of factura_linea)("factura_id", id)
                ' Each line is pointed back at this invoice so it can reach the header without
                ' reading it again.
                _lst_FacturaLinea.ForEach(Sub(x) x.Factura = Me)
            End If
            Return _lst_FacturaLinea
        End Get
        Set(value As List(Of factura_linea))
            _lst_FacturaLinea = value
        End Set
    End Property

    Private _lst_FacturaImpuesto As List(Of factura_impuesto)
    Public Property lst_FacturaImpuesto As List(Of factura_impuesto)
        Get
            ' Taxes are read once and are not pointed back at the invoice.
            If _lst_FacturaImpuesto Is Nothing Then _lst_FacturaImpuesto = Hijos(Of factura_impuesto)("factura_id", id)
            Return _lst_FacturaImpuesto
        End Get
        Set(value As List(Of factura_impuesto))
            _lst_FacturaImpuesto = value
        End Set
    End Property

    Private _lst_Pago As List(Of pago)
    Public Property lst_Pago As List(Of pago)
        Get
            If _lst_Pago Is Nothing Then
                _lst_Pago = Hijos(Of pago)("factura_id", id)
                ' Payments are pointed back at this invoice, the same way the lines are.
                _lst_Pago.ForEach(Sub(x) x.Factura = Me)
            End If
            Return _lst_Pago
        End Get
        Set(value As List(Of pago))
            _lst_Pago = value
        End Set
    End Property

    Public Property v_Seleccionada As Boolean

    Public ReadOnly Property v_TotalFactura As Decimal
        Get
            ' Lines whose EstadoFila is "D" are left out of the total, which sums v_Subtotal of
            ' the rest.
            Return lst_FacturaLinea.Where(Function(x) x.EstadoFila <> "D").Sum(Function(x) x.v_Subtotal)
        End Get
    End Property

    Public ReadOnly Property v_TotalBonificacion As Decimal
        Get
            ' Leaves out "D" lines just as v_TotalFactura does, and sums their discount.
            Return lst_FacturaLinea.Where(Function(x) x.EstadoFila <> "D").Sum(Function(x) x.v_bonificacion)
        End Get
    End Property

    Public ReadOnly Property vNroComprobante As String
        Get
            ' For example, tipo "A" and nro_factura "0001-00000123" give "A 0001-00000123". Trim
            ' drops the space when tipo is empty.
            Return (tipo & " " & nro_factura).Trim
        End Get
    End Property

    ''' <summary>A payment order pays this (purchase) invoice.</summary>
    Public ReadOnly Property v_TieneOrdenDePago As Boolean
        Get
            ' AndAlso skips the query for an unsaved invoice, which then reports False.
            Return id > 0 AndAlso CInt(Escalar("SELECT COUNT(*) FROM orden_pago_linea WHERE factura_id = @p0", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, id)) > 0
        End Get
    End Property

    Public ReadOnly Property AyNentidad As String
        Get
            Return Entidad.ApeyNom
        End Get
    End Property

    ''' <summary>1 once the document's points were moved at the web shop.</summary>
    Public Property vDelicoinsActualizadosAdic As Integer
        Get
            ' Kept in adicionales; a missing value reads as 0.
            Return CInt(Val(getAdicional("delicoins_actualizados")))
        End Get
        Set(value As Integer)
            setAdicional("delicoins_actualizados", value)
        End Set
    End Property

    ''' <summary>Forgets the loaded relations so they are read again.</summary>
    Public Sub Refresh()
        ' Sucursal and Usuario are not cleared here, so they stay cached across a Refresh.
        _lst_FacturaLinea = Nothing : _lst_Pago = Nothing : _lst_FacturaImpuesto = Nothing
        _Entidad = Nothing : _Cliente = Nothing : _Proceso = Nothing : _Pto_vta = Nothing
    End Sub

    ''' <summary>A new document (id 0) with the same header and a clone of each line and payment.</summary>
    Public Function Clone() As factura
        ' MemberwiseClone copies every field, including adicionales and the cached Entidad,
        ' Cliente and other references, which the copy shares with the original.
        Dim f = CType(MemberwiseClone(), factura)
        f.id = 0
        ' id 0 and EstadoFila "I" make the copy a new document for the next save.
        f.EstadoFila = "I"
        ' Reading lst_FacturaLinea here loads the original's lines if they are not loaded yet. The
        ' clones get a new list, so the original's list is left as it was.
        f._lst_FacturaLinea = lst_FacturaLinea.Select(Function(x) x.Clone).ToList
        f._lst_FacturaLinea.ForEach(Sub(x) x.Factura = f)
        f._lst_Pago = lst_Pago.Select(Function(x) x.Clone).ToList
        f._lst_Pago.ForEach(Sub(x) x.Factura = f)
        ' Taxes start empty on the copy instead of being cloned.
        f._lst_FacturaImpuesto = New List(Of factura_impuesto)
        Return f
    End Function

    ''' <summary>The next number of the point of sale for the branch, letter and conciliation given.</summary>
    Public Function ReturnLastNro(sucursalId As Integer, tipoFact As String, concil As Boolean, ptoVtaId As Integer) As Integer
        ' Takes the part of nro_factura after the last "-" as an unsigned number, and uses the
        ' largest one for the same branch, letter, conciliation and point of sale.
        Dim v = Escalar("SELECT MAX(CAST(SUBSTRING_INDEX(nro_factura, '-', -1) AS UNSIGNED)) FROM factura WHERE sucursal_id = @p0 AND tipo = @p1 AND conciliado = @p2 AND pto_vta_id = @p3",
                        Conn, Trn, sucursalId, tipoFact, concil, ptoVtaId)
        ' With no matching rows, MAX gives NULL, which reads as 0, so the first number is 1. For
        ' example, a highest number of "0003-00000041" gives 42.
        Return If(IsDBNull(v) OrElse v Is Nothing, 0, CInt(v)) + 1
    End Function

    ''' <summary>
    ''' The letters the company may issue to the client, the usual one first: a registered company gives "A" to
    ''' registered clients and "B" to the rest; any other company gives "C". Export gives "E"; a ticket adds "T".
    ''' </summary>
    Public Shared Function getTipoDeFactura(condIvaEmpresa As String, ivaEntidad As String, exportacion As Boolean, ticket As Boolean, electronica As Boolean, conNotas As Boolean) As List(Of String)
        Dim lst As New List(Of String)
        ' Export wins over both VAT conditions. Otherwise UCase makes the comparisons
        ' case-insensitive: a registered company gets "A" for a registered client and "B" for,
        ' say, a final consumer, and any other company gets "C".
        If exportacion Then
            lst.Add("E")
        ElseIf UCase(condIvaEmpresa) = "RESPONSABLE INSCRIPTO" Then
            lst.Add(If(UCase(ivaEntidad) = "RESPONSABLE INSCRIPTO", "A", "B"))
        Else
            lst.Add("C")
        End If
        ' "T" is always added after the usual letter, so the list holds one or two letters.
        If ticket Then lst.Add("T")
        Return lst
    End Function

    Public Shared Function FillById(id As Integer, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As factura
        ' Gives whatever FillOne returns for the id, on the given connection and the optional
        ' transaction.
        Return FillOne(Of factura)("SELECT * FROM factura WHERE id = @p0", conn, trn, id)
    End Function

    Public Shared Function FillListByIds(ids As IEnumerable(Of Integer), conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of factura)
        ' Invoices whose id is in ids, read through FillListIn.
        Return FillListIn(Of factura)("id", ids, conn, trn)
    End Function

    Public Shared Function FillListByProcesoIds(ids As IEnumerable(Of Integer), conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of factura)
        ' Invoices whose proceso_id is in ids, read through FillListIn.
        Return FillListIn(Of factura)("proceso_id", ids, conn, trn)
    End Function

End Class
