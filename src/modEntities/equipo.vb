Imports MySql.Data.MySqlClient

''' <summary>An item of equipment (code, description, model, capacity) that clients bring in for service.</summary>
Public Class equipo
    Inherits EntidadBase

    Public Property id As Integer
    Public Property codigo As String = ""
    Public Property descripcion As String = ""
    Public Property capacidad As String = ""
    Public Property modelo_id As Integer
    ''' <summary>
    ''' FillListProximosServicios only takes states of items where activo is 1.
    ''' </summary>
    Public Property activo As Boolean = True
    Public Property adicionales As String = ""

    Private _Modelo As modelo
    Public Property Modelo As modelo
        Get
            ' Once cached, the model is not read again when modelo_id changes. Only Limpiar
            ' (through FillByCodigo or FillByequipo) or the setter replaces it.
            If _Modelo Is Nothing Then _Modelo = PorId(Of modelo)(modelo_id)
            Return _Modelo
        End Get
        Set(value As modelo)
            _Modelo = value
        End Set
    End Property

    Public ReadOnly Property vMarcaModelo As String
        Get
            ' The brand description and the model name are joined with a space and trimmed, so a
            ' blank brand gives just the model name and no leading space.
            Return (Modelo.Marca.descripcion & " " & Modelo.nombre).Trim
        End Get
    End Property

    Public ReadOnly Property vCodigoMarcaModelo As String
        Get
            Return (codigo & " " & vMarcaModelo).Trim
        End Get
    End Property

    Public ReadOnly Property vDescripcionModelo As String
        Get
            Return (descripcion & " " & vMarcaModelo).Trim
        End Get
    End Property

    ''' <summary>The item has what an order or quote needs: a code and a model.</summary>
    Public ReadOnly Property vDatosCargados As Boolean
        Get
            ' For example, a saved item whose code is only spaces, or whose modelo_id is 0, counts
            ' as not loaded.
            Return id > 0 AndAlso codigo.Trim.Length > 0 AndAlso modelo_id > 0
        End Get
    End Property

    Private _lstClienteEquipo As List(Of cliente_equipo)
    Public Property lstClienteEquipo As List(Of cliente_equipo)
        Get
            If _lstClienteEquipo Is Nothing Then
                Dim s = ClsVariablesSesion.Instancia
                ' The client links are read once, with the session's connection and transaction,
                ' and kept until Limpiar or the setter resets them.
                _lstClienteEquipo = FillList(Of cliente_equipo)("SELECT * FROM cliente_equipo WHERE equipo_id = @p0", s.getConn, s.getTrn, id)
            End If
            Return _lstClienteEquipo
        End Get
        Set(value As List(Of cliente_equipo))
            _lstClienteEquipo = value
        End Set
    End Property

    Private _lstEquipoEstado As List(Of equipo_estado)
    Public Property lstEquipoEstado As List(Of equipo_estado)
        Get
            If _lstEquipoEstado Is Nothing Then
                Dim s = ClsVariablesSesion.Instancia
                ' States come newest first, which ClienteActivo callers and screens rely on for
                ' the latest state.
                _lstEquipoEstado = FillList(Of equipo_estado)("SELECT * FROM equipo_estado WHERE equipo_id = @p0 ORDER BY fechahora DESC", s.getConn, s.getTrn, id)
                ' Each state is pointed back at this object, so equipo_estado.Equipo and vCliente
                ' don't read the item again.
                _lstEquipoEstado.ForEach(Sub(x) x.Equipo = Me)
            End If
            Return _lstEquipoEstado
        End Get
        Set(value As List(Of equipo_estado))
            _lstEquipoEstado = value
        End Set
    End Property

    ''' <summary>The client the item is linked to now (an empty one when none).</summary>
    Public ReadOnly Property ClienteActivo As cliente
        Get
            ' Among the links that are not vDadoDeBaja, the one with the latest alta wins. With
            ' none left, an empty cliente is returned.
            Dim ce = lstClienteEquipo.Where(Function(x) Not x.vDadoDeBaja).OrderByDescending(Function(x) x.alta).FirstOrDefault
            Return If(ce Is Nothing, New cliente, ce.Cliente)
        End Get
    End Property

    ''' <summary>Another item already has the code.</summary>
    Public Function ExisteCodigo(codigo As String) As Boolean
        Dim s = ClsVariablesSesion.Instancia
        ' The item's own id is left out of the count, so saving an item that keeps its own code
        ' does not count as a clash. The code is trimmed before it is compared.
        Return CInt(Escalar("SELECT COUNT(*) FROM equipo WHERE codigo = @p0 AND id <> @p1", s.getConn, s.getTrn, codigo.Trim, id)) > 0
    End Function

    Public Function FillByCodigo(codigo As String, conn As MySqlConnection) As Boolean
        ' Limpiar runs first so the model and lists of the previously loaded item are not kept on
        ' the new one.
        Limpiar()
        ' A Nothing code is searched as an empty string. The Boolean returned is whatever Llenar
        ' reports.
        Return Llenar("SELECT * FROM equipo WHERE codigo = @p0", conn, ClsVariablesSesion.Instancia.getTrn, If(codigo, "").Trim)
    End Function

    Public Function FillByequipo(id As Integer, conn As MySqlConnection) As Boolean
        Limpiar()
        ' Same reset-then-fill sequence as FillByCodigo, keyed on id.
        Return Llenar("SELECT * FROM equipo WHERE id = @p0", conn, ClsVariablesSesion.Instancia.getTrn, id)
    End Function

    Private Sub Limpiar()
        ' Clears all three caches, so the next access reads them for the current ids.
        _Modelo = Nothing : _lstClienteEquipo = Nothing : _lstEquipoEstado = Nothing
    End Sub

    ''' <summary>Items whose code, description, brand or model contain the text; with a client, only the ones linked to it.</summary>
    Public Shared Function FillListbyFilter(conn As MySqlConnection, texto As String, cliente_id As Integer) As List(Of equipo)
        ' CONCAT_WS joins the four fields with spaces and skips NULLs, so an item with no model or
        ' brand can still match on its code or description. A cliente_id of 0 makes @p1 = 0 true
        ' and turns off the client filter. For example, texto "bomba" with cliente_id 0 gives
        ' every item containing "bomba", ordered by code.
        Return FillList(Of equipo)("SELECT e.* FROM equipo e LEFT JOIN modelo mo ON mo.id = e.modelo_id LEFT JOIN marca ma ON ma.id = mo.marca_id " &
            "WHERE CONCAT_WS(' ', e.codigo, e.descripcion, ma.descripcion, mo.nombre) LIKE @p0 " &
            "AND (@p1 = 0 OR EXISTS (SELECT 1 FROM cliente_equipo ce WHERE ce.equipo_id = e.id AND ce.cliente_id = @p1)) ORDER BY e.codigo",
            conn, ClsVariablesSesion.Instancia.getTrn, "%" & If(texto, "").Trim & "%", cliente_id)
    End Function

    Public Overloads Shared Function FillList(conn As MySqlConnection) As List(Of equipo)
        ' Overloads the inherited generic FillList by name and returns every item, ordered by
        ' code.
        Return FillList(Of equipo)("SELECT * FROM equipo ORDER BY codigo", conn, ClsVariablesSesion.Instancia.getTrn)
    End Function

    Public Overrides Function ToString() As String
        ' Lists show the code, brand and model, for example the code followed by the brand and
        ' model name.
        Return vCodigoMarcaModelo
    End Function

End Class
