Imports MySql.Data.MySqlClient

''' <summary>A customer's order taken by a salesperson; one without lines is a visit. latitud/longitud: where it was taken (0: no GPS).</summary>
Public Class pedido
    Inherits EntidadBase

    Public Property id As Integer
    Public Property cliente_sucursal_id As Integer
    Public Property nro As String = ""
    Public Property fechahora As DateTime
    Public Property vendedor_id As Integer
    Public Property latitud As Double
    Public Property longitud As Double
    Public Property entrada_salida As String = ""

    Private _ClienteSucursal As cliente_sucursal
    Public Property ClienteSucursal As cliente_sucursal
        Get
            ' Cached on first read without comparing ids, so changing cliente_sucursal_id
            ' afterwards keeps the old branch.
            If _ClienteSucursal Is Nothing Then _ClienteSucursal = PorId(Of cliente_sucursal)(cliente_sucursal_id)
            Return _ClienteSucursal
        End Get
        Set(value As cliente_sucursal)
            _ClienteSucursal = value
        End Set
    End Property

    Private _Vendedor As usuario
    Public Property Vendedor As usuario
        Get
            ' Cached the same way; a later change of vendedor_id is not seen.
            If _Vendedor Is Nothing Then _Vendedor = PorId(Of usuario)(vendedor_id)
            Return _Vendedor
        End Get
        Set(value As usuario)
            _Vendedor = value
        End Set
    End Property

    Private _lst_Pedido_linea As List(Of pedido_linea)
    Public Property lst_Pedido_linea As List(Of pedido_linea)
        Get
            ' Read once with the session's connection and transaction by this order's id. An
            ' unsaved order (id 0) queries with 0. Assigning a list replaces it.
            If _lst_Pedido_linea Is Nothing Then _lst_Pedido_linea = FillList(Of pedido_linea)("SELECT * FROM pedido_linea WHERE pedido_id = @p0", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, id)
            Return _lst_Pedido_linea
        End Get
        Set(value As List(Of pedido_linea))
            _lst_Pedido_linea = value
        End Set
    End Property

    ''' <summary>Checked in the grid of orders (its branch's address is drawn on the map).</summary>
    Public Property v_Seleccionado As Boolean

    Public ReadOnly Property tienePunto As Boolean
        Get
            ' A point counts when either coordinate is non-zero; (0, 0) means no GPS.
            Return latitud <> 0 OrElse longitud <> 0
        End Get
    End Property

    Public ReadOnly Property vPunto As punto
        Get
            Return New punto(latitud, longitud)
        End Get
    End Property

    ''' <summary>"E" for a check-in, "S" for a check-out, "" otherwise.</summary>
    Public ReadOnly Property v_entradaSalida As String
        Get
            Return entrada_salida
        End Get
    End Property

    Public ReadOnly Property v_VendedorAyN As String
        Get
            Return Vendedor.AyN
        End Get
    End Property

    Public ReadOnly Property v_ClienteAyn As String
        Get
            Return ClienteSucursal.vClienteAyN
        End Get
    End Property

    Public ReadOnly Property vClienteSucursalNombreDireccion As String
        Get
            Return ClienteSucursal.v_NombreDireccion
        End Get
    End Property

    Public ReadOnly Property vLatLongPedido As String
        Get
            ' InvariantCulture keeps a dot as the decimal separator whatever the locale: −34.6 and
            ' −58.4 give "-34.6, -58.4". The result is "" without a point.
            Return If(tienePunto, latitud.ToString(Globalization.CultureInfo.InvariantCulture) & ", " & longitud.ToString(Globalization.CultureInfo.InvariantCulture), "")
        End Get
    End Property

    Public ReadOnly Property v_Zona As String
        Get
            ' Loads the branch and its zone on the way.
            Return ClienteSucursal.Zona.nombre
        End Get
    End Property

    Public ReadOnly Property vTotalArticulos As Decimal
        Get
            ' A visit without lines sums to 0.
            Return lst_Pedido_linea.Sum(Function(x) x.cantidad)
        End Get
    End Property

    Public ReadOnly Property vTotalPedido As Decimal
        Get
            ' Quantity times price per line, summed: 2 × 150 + 1 × 40 = 340.
            Return lst_Pedido_linea.Sum(Function(x) x.cantidad * x.precio)
        End Get
    End Property

    ''' <summary>The orders and visits taken between the two days (both included), of the salesperson given or all (0).</summary>
    Public Shared Function FillListByDesdeHastaUsuario(desde As Date, hasta As Date, usuarioId As Integer, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of pedido)
        ' The range runs from midnight of desde up to, but not including, midnight after hasta, so
        ' all of hasta's day counts whatever time the arguments carry. usuarioId 0 makes "@p2 = 0"
        ' true and drops the salesperson filter.
        Return FillList(Of pedido)("SELECT * FROM pedido WHERE fechahora >= @p0 AND fechahora < @p1 AND (@p2 = 0 OR vendedor_id = @p2) ORDER BY fechahora",
                                   conn, trn, desde.Date, hasta.Date.AddDays(1), usuarioId)
    End Function

End Class
