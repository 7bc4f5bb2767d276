Imports MySql.Data.MySqlClient

''' <summary>A delivery/visit zone: its data, its colour, its vendor and driver, its polygon and its visit schedule.</summary>
Public Class zona
    Inherits EntidadBase

    Public Property id As Integer
    Public Property codigo As String = ""
    Public Property nombre As String = ""
    Public Property descripcion As String = ""
    Public Property importe As Decimal
    ''' <summary>ARGB hex without "#", e.g. "FFFF8000".</summary>
    Public Property color As String = "FF808080"
    Public Property usuario_id As Integer
    Public Property usuario_chofer_id As Integer
    Public Property baja As Date?
    Public Property adicionales As String = ""

    Private _json As String = ""
    Private _lstFrecuencia As npJsonFrecuenciaVisita.ListaFrecuenciaVisitas
    Public Property json As String
        Get
            Return _json
        End Get
        Set(value As String)
            If value <> _json Then _lstFrecuencia = Nothing
            _json = value
        End Set
    End Property

    ''' <summary>The schedule parsed once from json; edits to its list are kept until getJson writes them back.</summary>
    Public ReadOnly Property vListaFrecuenciaVisita As npJsonFrecuenciaVisita.ListaFrecuenciaVisitas
        Get
            If _lstFrecuencia Is Nothing Then _lstFrecuencia = New npJsonFrecuenciaVisita.ListaFrecuenciaVisitas(_json)
            Return _lstFrecuencia
        End Get
    End Property

    ''' <summary>"#RRGGBB" without the alpha byte.</summary>
    Public ReadOnly Property HtmlColor As String
        Get
            Dim c = If(color, "").Trim
            If c.Length < 6 Then Return "#" & c.PadLeft(6, "0"c)
            Return "#" & c.Substring(c.Length - 6)
        End Get
    End Property

    Public ReadOnly Property vEsBaja As Boolean
        Get
            Return baja.HasValue
        End Get
    End Property

    Public ReadOnly Property vEsZonaDefecto As Boolean
        Get
            Return getAdicional("zona_defecto") = "1"
        End Get
    End Property

    Public ReadOnly Property v_CodNombre As String
        Get
            Return codigo & " - " & nombre
        End Get
    End Property

    Public ReadOnly Property vChoferApeyNom As String
        Get
            If usuario_chofer_id = 0 Then Return ""
            Dim u = ClsEnumerados.Instancia.lst_Usuario.Find(Function(x) x.id = usuario_chofer_id)
            Return If(u Is Nothing, "", u.ApeyNom)
        End Get
    End Property

    Private _lstZonaPunto As List(Of zona_punto)
    ''' <summary>The polygon's vertices in order (read on first use).</summary>
    Public Property lstZonaPunto As List(Of zona_punto)
        Get
            If _lstZonaPunto Is Nothing Then
                _lstZonaPunto = If(id = 0, New List(Of zona_punto),
                    FillList(Of zona_punto)("SELECT * FROM zona_punto WHERE zona_id = @p0 ORDER BY id", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, id))
            End If
            Return _lstZonaPunto
        End Get
        Set(value As List(Of zona_punto))
            _lstZonaPunto = value
        End Set
    End Property

    Private _lstClienteSucursal As List(Of cliente_sucursal)
    ''' <summary>The customer branches of the zone (read on first use).</summary>
    Public Property lstClienteSucursal As List(Of cliente_sucursal)
        Get
            If _lstClienteSucursal Is Nothing Then _lstClienteSucursal = cliente_sucursal.FillListByZona(id, False, ClsVariablesSesion.Instancia.getConn)
            Return _lstClienteSucursal
        End Get
        Set(value As List(Of cliente_sucursal))
            _lstClienteSucursal = value
        End Set
    End Property

    ''' <summary>All the customer branches of the zone, also those given low (read anew on each use).</summary>
    Public ReadOnly Property lstClienteSucursalTodos As List(Of cliente_sucursal)
        Get
            Return cliente_sucursal.FillListByZona(id, True, ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
        End Get
    End Property

    ''' <summary>The zone is ticked on a screen (its polygon is drawn).</summary>
    Public Property vSeleccionada As Boolean

    Public Sub DeleteZonaPuntos(conn As MySqlConnection, trn As MySqlTransaction)
        Ejecutar("DELETE FROM zona_punto WHERE zona_id = @p0", conn, trn, id)
    End Sub

    Public Overrides Function ToString() As String
        Return v_CodNombre
    End Function

    Public Shared Function FillListZonas(conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing, Optional conBajas As Boolean = True) As List(Of zona)
        Return FillList(Of zona)("SELECT * FROM zona" & If(conBajas, "", " WHERE baja IS NULL") & " ORDER BY codigo, nombre", conn, trn)
    End Function

End Class
