''' <summary>A client: its id is its entity's id.</summary>
Public Class cliente
    Inherits EntidadBase

    ''' <summary>
    ''' Also stands in for the entity id when entidad_id is 0 (see Entidad, lst_Telefono and
    ''' lstEntidadCaracteristica).
    ''' </summary>
    Public Property id As Integer
    Public Property ApeyNom As String = ""
    Public Property nro_documento As String = ""

    Public Overrides Function ToString() As String
        Return ApeyNom
    End Function

    Public Property entidad_id As Integer
    Public Property lista_precio_id As Integer
    ''' <summary>
    ''' The 1900-01-01 default marks an active client; v_Baja is True only for a later date.
    ''' </summary>
    Public Property baja_cliente As DateTime = #1/1/1900#

    Private _lstEntidadCaracteristica As List(Of entidad_caracteristica)
    Public Property lstEntidadCaracteristica As List(Of entidad_caracteristica)
        Get
            ' Characteristics hang off the entity, so they are read by entidad_id, or by id when
            ' entidad_id is not positive.
            If _lstEntidadCaracteristica Is Nothing Then _lstEntidadCaracteristica = Hijos(Of entidad_caracteristica)("entidad_id", If(entidad_id > 0, entidad_id, id))
            Return _lstEntidadCaracteristica
        End Get
        Set(value As List(Of entidad_caracteristica))
            _lstEntidadCaracteristica = value
        End Set
    End Property

    ''' <summary>The client as its entity (the screens that take an entidad).</summary>
    Public Shared Widening Operator CType(c As cliente) As entidad
        ' Nothing maps to Nothing; an entity whose id is 0 is swapped for a new one carrying the
        ' client's id and name, so a client with no entity row still converts to an entity with
        ' its id and name.
        Return If(c Is Nothing, Nothing, If(c.Entidad.id > 0, c.Entidad, New entidad With {.id = c.id, .ApeyNom = c.ApeyNom}))
    End Operator

    Private _lst_Cliente_sucursal As List(Of cliente_sucursal)
    Public Property lst_Cliente_sucursal As List(Of cliente_sucursal)
        Get
            ' Branches are read by cliente_id once and kept until the property is set to Nothing.
            If _lst_Cliente_sucursal Is Nothing Then _lst_Cliente_sucursal = Hijos(Of cliente_sucursal)("cliente_id", id)
            Return _lst_Cliente_sucursal
        End Get
        Set(value As List(Of cliente_sucursal))
            _lst_Cliente_sucursal = value
        End Set
    End Property

    Private _Entidad As entidad
    Public Property Entidad As entidad
        Get
            ' Uno runs when Recargar returns True for the cached entity and the entity key, which
            ' is entidad_id, or id when entidad_id is 0.
            If Recargar(_Entidad, If(entidad_id = 0, id, entidad_id)) Then
                _Entidad = Uno(Of entidad)(If(entidad_id = 0, id, entidad_id))
                ' An entity that is not found comes back with id 0; it is replaced by a new one
                ' with the client's id and name, so callers get those rather than an empty entity.
                If _Entidad.id = 0 Then _Entidad = New entidad With {.id = id, .ApeyNom = ApeyNom}
            End If
            Return _Entidad
        End Get
        Set(value As entidad)
            _Entidad = value
        End Set
    End Property

    Private _lst_ClienteUsuarioSucursal As List(Of cliente_usuario_sucursal)
    Public Property lst_ClienteUsuarioSucursal As List(Of cliente_usuario_sucursal)
        Get
            ' Assignments of users to this client, read once by cliente_id like the other child
            ' lists.
            If _lst_ClienteUsuarioSucursal Is Nothing Then _lst_ClienteUsuarioSucursal = Hijos(Of cliente_usuario_sucursal)("cliente_id", id)
            Return _lst_ClienteUsuarioSucursal
        End Get
        Set(value As List(Of cliente_usuario_sucursal))
            _lst_ClienteUsuarioSucursal = value
        End Set
    End Property

    Private _lst_Telefono As List(Of telefono)
    ''' <summary>The phones of the client's entity; set to Nothing to read them again.</summary>
    Public Property lst_Telefono As List(Of telefono)
        Get
            ' Same fallback key as lstEntidadCaracteristica: entidad_id when positive, else id.
            If _lst_Telefono Is Nothing Then _lst_Telefono = Hijos(Of telefono)("entidad_id", If(entidad_id > 0, entidad_id, id))
            Return _lst_Telefono
        End Get
        Set(value As List(Of telefono))
            _lst_Telefono = value
        End Set
    End Property

    Private _lstClienteVehiculo As List(Of cliente_vehiculo)
    Public Property lstClienteVehiculo As List(Of cliente_vehiculo)
        Get
            ' Read by cliente_id on first use and kept; lstClienteEquipo below follows the same
            ' rule.
            If _lstClienteVehiculo Is Nothing Then _lstClienteVehiculo = Hijos(Of cliente_vehiculo)("cliente_id", id)
            Return _lstClienteVehiculo
        End Get
        Set(value As List(Of cliente_vehiculo))
            _lstClienteVehiculo = value
        End Set
    End Property

    Private _lstClienteEquipo As List(Of cliente_equipo)
    Public Property lstClienteEquipo As List(Of cliente_equipo)
        Get
            If _lstClienteEquipo Is Nothing Then _lstClienteEquipo = Hijos(Of cliente_equipo)("cliente_id", id)
            Return _lstClienteEquipo
        End Get
        Set(value As List(Of cliente_equipo))
            _lstClienteEquipo = value
        End Set
    End Property

End Class
