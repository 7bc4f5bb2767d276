Imports MySql.Data.MySqlClient

''' <summary>A branch (delivery address) of a customer, with its location, zone and visit schedule.</summary>
Public Class cliente_sucursal
    Inherits EntidadBase

    Public Property id As Integer
    Public Property cliente_id As Integer
    Public Property zona_id As Integer
    Public Property nombre As String = ""
    Public Property direccion As String = ""
    Public Property radio As Double
    Public Property observaciones As String = ""
    Public Property orden_reparto As Integer
    ''' <summary>
    ''' Coordinates live in punto; latitud and longitud below only forward to it, so both views hold
    ''' one value.
    ''' </summary>
    Public Property punto As New punto

    Public Property latitud As Double
        Get
            Return punto.latitud
        End Get
        Set(value As Double)
            punto.latitud = value
        End Set
    End Property

    Public Property longitud As Double
        Get
            Return punto.longitud
        End Get
        Set(value As Double)
            punto.longitud = value
        End Set
    End Property

    Private _json As String = ""
    ''' <summary>
    ''' Parsed cache of _json, built by vListaFrecuenciaVisita and cleared by the json setter.
    ''' </summary>
    Private _lstFrecuencia As npJsonFrecuenciaVisita.ListaFrecuenciaVisitas
    Public Property json As String
        Get
            Return _json
        End Get
        Set(value As String)
            ' The cache is dropped only when the text changes, so assigning the same json keeps
            ' unsaved edits in the parsed list; a new text is parsed again on the next read.
            If value <> _json Then _lstFrecuencia = Nothing
            _json = value
        End Set
    End Property

    ''' <summary>The schedule parsed once from json; edits to its list are kept until getJson writes them back.</summary>
    Public ReadOnly Property vListaFrecuenciaVisita As npJsonFrecuenciaVisita.ListaFrecuenciaVisitas
        Get
            ' Parsing happens on the first read after json changes, not in the setter.
            If _lstFrecuencia Is Nothing Then _lstFrecuencia = New npJsonFrecuenciaVisita.ListaFrecuenciaVisitas(_json)
            Return _lstFrecuencia
        End Get
    End Property

    Private _Cliente As cliente
    Public Property Cliente As cliente
        Get
            ' PorId runs only while the field is Nothing; a later change of cliente_id does not
            ' refresh it.
            If _Cliente Is Nothing Then _Cliente = PorId(Of cliente)(cliente_id)
            Return _Cliente
        End Get
        Set(value As cliente)
            _Cliente = value
        End Set
    End Property

    Private _Zona As zona
    ''' <summary>The zone, the same instance as in ClsEnumerados.lstZonaTodas.</summary>
    Public Property Zona As zona
        Get
            ' The lookup repeats whenever zona_id no longer matches the cached zone; an id not in
            ' the list gives an empty New zona, so Zona is never Nothing.
            If _Zona Is Nothing OrElse _Zona.id <> zona_id Then _Zona = If(ClsEnumerados.Instancia.lstZonaTodas.Find(Function(z) z.id = zona_id), New zona)
            Return _Zona
        End Get
        Set(value As zona)
            _Zona = value
            ' Setting a zone also moves zona_id; setting Nothing leaves zona_id as it was, and the
            ' next read looks that id up again.
            If value IsNot Nothing Then zona_id = value.id
        End Set
    End Property

    ''' <summary>The client's code: its id.</summary>
    Public ReadOnly Property vClienteCodigo As Integer
        Get
            Return cliente_id
        End Get
    End Property

    Public ReadOnly Property vClienteAyN As String
        Get
            Return Cliente.ApeyNom
        End Get
    End Property

    Public ReadOnly Property vZonaNombre As String
        Get
            ' zona_id 0 gives an empty text without searching the zone list.
            Return If(zona_id = 0, "", Zona.v_CodNombre)
        End Get
    End Property

    Public ReadOnly Property v_NombreDireccion As String
        Get
            ' nombre "Centro" and direccion "Av. 1 100" give "Centro - Av. 1 100".
            Return nombre & " - " & direccion
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return nombre
    End Function

    Public Shared Function FillListByIds(ids As IEnumerable(Of Integer), conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of cliente_sucursal)
        Return FillListIn(Of cliente_sucursal)("id", ids, conn, trn)
    End Function

    ''' <summary>The branches of a zone in delivery order.</summary>
    Public Shared Function FillListByZona(zonaId As Integer, conBajas As Boolean, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of cliente_sucursal)
        ' Ties in orden_reparto are broken by nombre.
        Return FillList(Of cliente_sucursal)("SELECT * FROM cliente_sucursal WHERE zona_id = @p0 ORDER BY orden_reparto, nombre", conn, trn, zonaId)
    End Function

    ''' <summary>Branches whose name, address or customer's name contains the text, in one zone or (zonaId 0) in all.</summary>
    Public Shared Function FillListByTextoZona(texto As String, zonaId As Integer, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of cliente_sucursal)
        ' An empty texto makes the first condition true for every row; otherwise it is wrapped in
        ' % for a contains match. zonaId 0 skips the zone filter, and the LEFT JOIN keeps branches
        ' whose client row is missing. Example: texto "San" with zonaId 3 matches a branch at "Av.
        ' San Juan 50" in zone 3.
        Return FillList(Of cliente_sucursal)("SELECT cs.* FROM cliente_sucursal cs LEFT JOIN cliente c ON c.id = cs.cliente_id " &
            "WHERE (@p0 = '' OR cs.nombre LIKE @p1 OR cs.direccion LIKE @p1 OR c.ApeyNom LIKE @p1) AND (@p2 = 0 OR cs.zona_id = @p2) ORDER BY cs.nombre",
            conn, trn, texto, "%" & texto & "%", zonaId)
    End Function

End Class
