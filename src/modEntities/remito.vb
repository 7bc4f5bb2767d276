Imports MySql.Data.MySqlClient

''' <summary>A delivery note.</summary>
Public Class remito
    Inherits EntidadBase

    Public Property id As Integer
    Public Property num_remito As String = ""
    Public Property fecha As DateTime
    Public Property tipo As String = ""
    ''' <summary>
    ''' pertenece is the kind FillListByRemitosVNLSinHRC filters on, "VNL" by default.
    ''' </summary>
    Public Property pertenece As String = ""
    Public Property sucursal_id As Integer
    Public Property sucursal_destino_id As Integer
    Public Property entidad_destino_id As Integer
    ''' <summary>
    ''' A cliente_sucursal_id above 0 means the note goes to a client's branch; otherwise the grid
    ''' properties use sucursal_destino_id.
    ''' </summary>
    Public Property cliente_sucursal_id As Integer
    Public Property observaciones As String = ""
    Public Property anulado As Boolean
    ''' <summary>
    ''' Holds extra keyed values read through adicional.getValor, such as orden_visita.
    ''' </summary>
    Public Property adicionales As String = ""

    Private _lst_RemitoLinea As List(Of remito_linea), _EntidadDestino As entidad, _ClienteSucursal As cliente_sucursal
    Private _ListaHojaRutaComprobante As List(Of hoja_ruta_comprobante), _Sucursal_destino As sucursal
    Public Property lst_RemitoLinea As List(Of remito_linea)
        Get
            If _lst_RemitoLinea Is Nothing Then
                ' An unsaved note (id 0) starts with an empty list instead of a query.
                _lst_RemitoLinea = If(id > 0, Hijos(Of remito_linea)("remito_id", id), New List(Of remito_linea))
                ' Each loaded line points back to this note; a list given through the setter gets
                ' no such link.
                _lst_RemitoLinea.ForEach(Sub(l) l.Remito = Me)
            End If
            Return _lst_RemitoLinea
        End Get
        Set(value As List(Of remito_linea))
            _lst_RemitoLinea = value
        End Set
    End Property
    Public Property EntidadDestino As entidad
        Get
            ' Cached once; a later change of entidad_destino_id does not reload it, and the same
            ' holds for ClienteSucursal and Sucursal_destino.
            If _EntidadDestino Is Nothing Then _EntidadDestino = Uno(Of entidad)(entidad_destino_id)
            Return _EntidadDestino
        End Get
        Set(value As entidad)
            _EntidadDestino = value
        End Set
    End Property
    Public Property ClienteSucursal As cliente_sucursal
        Get
            If _ClienteSucursal Is Nothing Then _ClienteSucursal = Uno(Of cliente_sucursal)(cliente_sucursal_id)
            Return _ClienteSucursal
        End Get
        Set(value As cliente_sucursal)
            _ClienteSucursal = value
        End Set
    End Property
    Public Property Sucursal_destino As sucursal
        Get
            If _Sucursal_destino Is Nothing Then _Sucursal_destino = Uno(Of sucursal)(sucursal_destino_id)
            Return _Sucursal_destino
        End Get
        Set(value As sucursal)
            _Sucursal_destino = value
        End Set
    End Property
    Public Property ListaHojaRutaComprobante As List(Of hoja_ruta_comprobante)
        Get
            ' The route-sheet entries holding this note; empty for an unsaved note.
            If _ListaHojaRutaComprobante Is Nothing Then _ListaHojaRutaComprobante = If(id > 0, Hijos(Of hoja_ruta_comprobante)("remito_id", id), New List(Of hoja_ruta_comprobante))
            Return _ListaHojaRutaComprobante
        End Get
        Set(value As List(Of hoja_ruta_comprobante))
            _ListaHojaRutaComprobante = value
        End Set
    End Property

    ''' <summary>
    ''' Kept only in memory; nothing here reads or saves it.
    ''' </summary>
    Public Property v_Seleccionada As Boolean
    Public Property vAdicOrdenVisita As Integer
        Get
            ' Val reads the leading number of the stored text, so a missing or non-numeric
            ' orden_visita gives 0; the setter writes through setAdicional.
            Return CInt(Val(adicional.getValor(adicionales, "orden_visita")))
        End Get
        Set(value As Integer)
            setAdicional("orden_visita", value)
        End Set
    End Property

    ''' <summary>
    ''' The route planner's grid: the note, where it goes (the client's branch, else another branch of ours),
    ''' its address and zone (for another branch, the zone whose area holds it, as the planner's zone filter
    ''' matches it) and the goods' quantity.
    ''' </summary>
    Public ReadOnly Property vNroComprobante As String
        Get
            Return num_remito
        End Get
    End Property
    Public ReadOnly Property vStrSucursalCliente As String
        Get
            ' Client branch: its client or supplier name; otherwise the destination branch's name.
            Return If(cliente_sucursal_id > 0, ClienteSucursal.vClienteProveedorApeyNom, Sucursal_destino.nombre)
        End Get
    End Property
    Public ReadOnly Property vDireccion As String
        Get
            Return If(cliente_sucursal_id > 0, ClienteSucursal.direccion, Sucursal_destino.direccion)
        End Get
    End Property
    Public ReadOnly Property vZona As String
        Get
            If cliente_sucursal_id > 0 Then Return ClienteSucursal.Zona.nombre
            ' The point takes the destination branch's latitude and longitude, tested against each
            ' zone's polygon in the order of ClsEnumerados' zone list.
            Dim p As New punto(Sucursal_destino.latitud, Sucursal_destino.longitud)
            ' The first zone holding the point names it; when none holds it the result is an empty
            ' string, and a zone with fewer than three live vertices never matches.
            Return If(ClsEnumerados.Instancia.lstZona.Find(Function(z) p.inZona(z))?.nombre, "")
        End Get
    End Property
    Public ReadOnly Property vCant As Decimal
        Get
            Return lst_RemitoLinea.Sum(Function(l) l.cantidad)
        End Get
    End Property

    ''' <summary>The bags of the note (distinct bag codes of its lines).</summary>
    Public ReadOnly Property vCantBultos As Integer
        Get
            ' Lines without a bag code are left out: lines with bags "B1", "B1" and "B2" count 2.
            Return lst_RemitoLinea.Where(Function(l) Not String.IsNullOrEmpty(l.bolsa)).Select(Function(l) l.bolsa).Distinct.Count
        End Get
    End Property

    Public Function Clone() As remito
        Dim r = CType(MemberwiseClone(), remito)
        ' MemberwiseClone shares every reference, so the lines are cloned one by one to give the
        ' copy its own list; other cached objects stay shared.
        r._lst_RemitoLinea = If(_lst_RemitoLinea Is Nothing, Nothing, _lst_RemitoLinea.Select(Function(l) l.Clone).ToList)
        Return r
    End Function

    ''' <summary>The next note number of the session's branch.</summary>
    Public Function ReturnLastNro() As Integer
        Dim s = ClsVariablesSesion.Instancia
        ' Reads num_remito from its sixth character on as a number, for the session's branch
        ' rather than the note's own sucursal_id: "0003-00000125" gives 125.
        Dim v = Escalar("SELECT MAX(CAST(SUBSTRING(num_remito, 6) AS UNSIGNED)) FROM remito WHERE sucursal_id = @p0", s.getConn, s.getTrn, s.Sucursal.id)
        ' With no notes the result is 1, otherwise the maximum plus one, 126 here.
        Return If(IsDBNull(v) OrElse v Is Nothing, 0, CInt(v)) + 1
    End Function

    ''' <summary>The delivery notes of the kind given ("VNL") that are on no route sheet.</summary>
    Public Shared Function FillListByRemitosVNLSinHRC(Optional pertenece As String = "VNL") As List(Of remito)
        ' Notes of the kind that are not annulled and that no hoja_ruta_comprobante row
        ' references, lowest id first.
        Return FillList(Of remito)("SELECT r.* FROM remito r WHERE r.pertenece = @p0 AND r.anulado = 0 AND NOT EXISTS (SELECT 1 FROM hoja_ruta_comprobante h WHERE h.remito_id = r.id) ORDER BY r.id",
                                   ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, pertenece)
    End Function

    Public Shared Function FillListByIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of remito)
        Return FillListIn(Of remito)("id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function

End Class
