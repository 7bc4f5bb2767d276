Imports MySql.Data.MySqlClient

''' <summary>A vehicle (plate, model, year); weight and volume go in its adicionales.</summary>
Public Class vehiculo
    Inherits EntidadBase

    Public Property id As Integer
    Public Property chapa As String = ""
    Public Property modelo_id As Integer
    Public Property anio As Integer
    Public Property descripcion As String = ""
    Public Property activo As Boolean = True
    Public Property pertenece As String = "CLIENTE"
    Public Property adicionales As String = ""

    Private _Modelo As modelo
    Public Property Modelo As modelo
        Get
            ' Loaded by modelo_id on first read and cached; FillByvehiculo clears the cache so a
            ' vehicle refilled with another id reads its own model again.
            If _Modelo Is Nothing Then _Modelo = PorId(Of modelo)(modelo_id)
            Return _Modelo
        End Get
        Set(value As modelo)
            _Modelo = value
        End Set
    End Property

    Public Property vAdicPeso As Decimal
        Get
            ' Weight is stored as text in adicionales under the key "peso" and converted on every
            ' read.
            Return Numero(getAdicional("peso"))
        End Get
        Set(value As Decimal)
            setAdicional("peso", value)
        End Set
    End Property

    Public Property vAdicVolumen As Decimal
        Get
            Return Numero(getAdicional("volumen"))
        End Get
        Set(value As Decimal)
            setAdicional("volumen", value)
        End Set
    End Property

    ''' <summary>
    ''' Val reads the leading number of the text with a dot as decimal separator, so "12.5 kg" gives
    ''' 12.5, "1,5" gives 1 and an empty or non-numeric value gives 0.
    ''' </summary>
    Private Shared Function Numero(v As String) As Decimal
        Return CDec(Val(v))
    End Function

    Public ReadOnly Property vMarcaModelo As String
        Get
            ' Trim drops the leading space when the brand has no description, so a model "Hilux"
            ' without brand gives "Hilux".
            Return (Modelo.Marca.descripcion & " " & Modelo.nombre).Trim
        End Get
    End Property

    Public ReadOnly Property vChapaMarcaModelo As String
        Get
            Return (chapa & " " & vMarcaModelo).Trim
        End Get
    End Property

    Public ReadOnly Property v_Descripcion As String
        Get
            Return vChapaMarcaModelo
        End Get
    End Property

    ''' <summary>The vehicle has what an order or quote needs: a plate and a model.</summary>
    Public ReadOnly Property vDatosCargados As Boolean
        Get
            ' id > 0 also requires the vehicle to be saved already, not only filled in.
            Return id > 0 AndAlso chapa.Trim.Length > 0 AndAlso modelo_id > 0
        End Get
    End Property

    Private _lstClienteVehiculo As List(Of cliente_vehiculo)
    Public Property lstClienteVehiculo As List(Of cliente_vehiculo)
        Get
            ' Read once, with the session's connection and transaction, then cached; assign
            ' Nothing to force a new read.
            If _lstClienteVehiculo Is Nothing Then
                Dim s = ClsVariablesSesion.Instancia
                _lstClienteVehiculo = FillList(Of cliente_vehiculo)("SELECT * FROM cliente_vehiculo WHERE vehiculo_id = @p0", s.getConn, s.getTrn, id)
            End If
            Return _lstClienteVehiculo
        End Get
        Set(value As List(Of cliente_vehiculo))
            _lstClienteVehiculo = value
        End Set
    End Property

    Private _lstVehiculoEstado As List(Of vehiculo_estado)
    Public Property lstVehiculoEstado As List(Of vehiculo_estado)
        Get
            If _lstVehiculoEstado Is Nothing Then
                Dim s = ClsVariablesSesion.Instancia
                ' Newest check-in first, so item 0 is the latest.
                _lstVehiculoEstado = FillList(Of vehiculo_estado)("SELECT * FROM vehiculo_estado WHERE vehiculo_id = @p0 ORDER BY fechahora DESC", s.getConn, s.getTrn, id)
                ' Each check-in gets this instance as its vehicle, so reading its Vehiculo does
                ' not query the database again.
                _lstVehiculoEstado.ForEach(Sub(x) x.Vehiculo = Me)
            End If
            Return _lstVehiculoEstado
        End Get
        Set(value As List(Of vehiculo_estado))
            _lstVehiculoEstado = value
        End Set
    End Property

    ''' <summary>Another vehicle (or, with incluirEste, any one) already has the plate.</summary>
    Public Function ExistePatente(patente As String, Optional excluirEste As Boolean = True) As Boolean
        Dim s = ClsVariablesSesion.Instancia
        ' With excluirEste the vehicle's own id is left out, so editing a vehicle does not find
        ' its own plate; otherwise the filter is id <> 0. The text is only trimmed, so inner
        ' spaces still count, unlike FillByPatente.
        Return CInt(Escalar("SELECT COUNT(*) FROM vehiculo WHERE chapa = @p0 AND id <> @p1", s.getConn, s.getTrn, patente.Trim, If(excluirEste, id, 0))) > 0
    End Function

    ''' <summary>
    ''' LEFT JOINs keep vehicles without model or brand in the results; their brand and model
    ''' columns are NULL.
    ''' </summary>
    Private Const SqlBusqueda As String = "SELECT v.* FROM vehiculo v LEFT JOIN modelo mo ON mo.id = v.modelo_id LEFT JOIN marca ma ON ma.id = mo.marca_id "

    ''' <summary>Vehicles whose plate, description, brand or model contain the text; with a client, only the ones linked to it; never those in blackIds.</summary>
    Public Shared Function FillListbyFilter(conn As MySqlConnection, texto As String, cliente_id As Integer, Optional blackIds As List(Of Integer) = Nothing) As List(Of vehiculo)
        ' CONCAT_WS skips NULL values, so a missing brand does not empty the searched text; texto
        ' "abc" becomes the pattern "%abc%", and an empty text matches every vehicle. A cliente_id
        ' of 0 turns the client filter off; otherwise only links whose baja is 1900-01-01 count.
        Dim lst = FillList(Of vehiculo)(SqlBusqueda & "WHERE CONCAT_WS(' ', v.chapa, v.descripcion, ma.descripcion, mo.nombre) LIKE @p0 " &
            "AND (@p1 = 0 OR EXISTS (SELECT 1 FROM cliente_vehiculo cv WHERE cv.vehiculo_id = v.id AND cv.cliente_id = @p1 AND cv.baja = '1900-01-01')) ORDER BY v.chapa",
            conn, ClsVariablesSesion.Instancia.getTrn, "%" & If(texto, "").Trim & "%", cliente_id)
        ' Excluded ids are removed in memory after the query, so the SQL returns them first.
        If blackIds IsNot Nothing Then lst.RemoveAll(Function(x) blackIds.Contains(x.id))
        Return lst
    End Function

    ''' <summary>The vehicles with exactly that plate.</summary>
    Public Shared Function FillListbyUnVehiculo(conn As MySqlConnection, texto As String) As List(Of vehiculo)
        Return FillList(Of vehiculo)("SELECT * FROM vehiculo WHERE chapa = @p0", conn, ClsVariablesSesion.Instancia.getTrn, If(texto, "").Trim)
    End Function

    Public Overloads Shared Function FillList(conn As MySqlConnection) As List(Of vehiculo)
        Return FillList(Of vehiculo)("SELECT * FROM vehiculo ORDER BY chapa", conn, ClsVariablesSesion.Instancia.getTrn)
    End Function

    Public Function FillByvehiculo(id As Integer, conn As MySqlConnection) As Boolean
        ' Caches are cleared before loading, even when no row matches, so the lazy properties
        ' reload for the new id.
        _Modelo = Nothing : _lstClienteVehiculo = Nothing : _lstVehiculoEstado = Nothing
        Return Llenar("SELECT * FROM vehiculo WHERE id = @p0", conn, ClsVariablesSesion.Instancia.getTrn, id)
    End Function

    Public Overrides Function ToString() As String
        Return vChapaMarcaModelo
    End Function

End Class
