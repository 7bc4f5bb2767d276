Imports MySql.Data.MySqlClient

''' <summary>A delivery order of invoiced products.</summary>
Public Class orden_entrega
    Inherits EntidadBase

    Public Property id As Integer
    Public Property entidad_id As Integer
    Public Property nro_factura As String = ""
    Public Property usuario_id As Integer
    Public Property nro_orden As String = ""
    Public Property sucursal_id As Integer
    Public Property fechahora As DateTime
    Public Property fecha_entrega As DateTime
    Public Property tipo As String = ""
    Public Property estado As String = ""
    ''' <summary>
    ''' Date.MinValue means not annulled; any later value makes vEstaAnulada true.
    ''' </summary>
    Public Property anulada As DateTime
    Public Property cerrada As Boolean

    Private _Entidad As entidad
    Public Property Entidad As entidad
        Get
            ' The entity is looked up by entidad_id only when Recargar returns True; otherwise the
            ' cached object is returned.
            If Recargar(_Entidad, entidad_id) Then _Entidad = Uno(Of entidad)(entidad_id)
            Return _Entidad
        End Get
        Set(value As entidad)
            ' Stores the object only; entidad_id is left as it was.
            _Entidad = value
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

    Public ReadOnly Property vEstaAnulada As Boolean
        Get
            Return anulada > Date.MinValue
        End Get
    End Property

    Private _lstOrdenEntregaLinea As List(Of orden_entrega_linea)
    ''' <summary>Set to Nothing to read the lines again.</summary>
    Public Property lstOrdenEntregaLinea As List(Of orden_entrega_linea)
        Get
            ' Lazy: the lines are read by this order's id on first access and cached; assigning
            ' Nothing makes the next read query them again.
            If _lstOrdenEntregaLinea Is Nothing Then _lstOrdenEntregaLinea = Hijos(Of orden_entrega_linea)("orden_entrega_id", id)
            Return _lstOrdenEntregaLinea
        End Get
        Set(value As List(Of orden_entrega_linea))
            _lstOrdenEntregaLinea = value
        End Set
    End Property

    ''' <summary>The next order number of the branch.</summary>
    Public Shared Function ReturnLastNro(sucursalId As Integer) As Integer
        ' Takes the part of nro_orden after the last '-' as an unsigned number and finds the
        ' branch's maximum; e.g. '0003-000127' yields 127, so the function returns 128.
        Dim v = Escalar("SELECT MAX(CAST(SUBSTRING_INDEX(nro_orden, '-', -1) AS UNSIGNED)) FROM orden_entrega WHERE sucursal_id = @p0", Conn, Trn, sucursalId)
        ' With no orders for the branch MAX gives NULL, so numbering starts at 1.
        Return If(IsDBNull(v) OrElse v Is Nothing, 0, CInt(v)) + 1
    End Function

    Public Shared Function FillListByIds(ids As IEnumerable(Of Integer), conn As MySqlConnection, Optional conLineas As Boolean = False) As List(Of orden_entrega)
        ' Selects the orders whose id is in ids, using the session transaction Trn.
        Return FillListIn(Of orden_entrega)("id", ids, conn, Trn)
    End Function

End Class
