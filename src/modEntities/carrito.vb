Imports MySql.Data.MySqlClient

''' <summary>An online shop cart; factura_id and nro_comprobante are set when it is invoiced.</summary>
Public Class carrito
    Inherits EntidadBase

    Public Property id As Integer
    Public Property entidad_id As Integer
    Public Property sucursal_id As Integer
    Public Property nro_comprobante As String = ""
    Public Property fechahora As DateTime
    Public Property tipo As String = ""
    Public Property adicionales As String = ""
    Public Property factura_id As Integer

    Private _Entidad As entidad
    Public Property Entidad As entidad
        Get
            ' Uno runs only when Recargar returns True for the cached entity and entidad_id;
            ' otherwise the cached object is returned as is.
            If Recargar(_Entidad, entidad_id) Then _Entidad = Uno(Of entidad)(entidad_id)
            Return _Entidad
        End Get
        Set(value As entidad)
            ' Setting the object leaves entidad_id unchanged, so keep the two in step.
            _Entidad = value
        End Set
    End Property

    Private _Sucursal As sucursal
    Public Property Sucursal As sucursal
        Get
            ' Same reload rule as Entidad, keyed on sucursal_id.
            If Recargar(_Sucursal, sucursal_id) Then _Sucursal = Uno(Of sucursal)(sucursal_id)
            Return _Sucursal
        End Get
        Set(value As sucursal)
            _Sucursal = value
        End Set
    End Property

    Private _lstCarritoFormaPago As List(Of carrito_forma_pago)
    Public Property lstCarritoFormaPago As List(Of carrito_forma_pago)
        Get
            ' Hijos runs only while the field is Nothing, so the payment lines are read once per
            ' cart object; assigning Nothing makes the next read query by carrito_id again.
            If _lstCarritoFormaPago Is Nothing Then _lstCarritoFormaPago = Hijos(Of carrito_forma_pago)("carrito_id", id)
            Return _lstCarritoFormaPago
        End Get
        Set(value As List(Of carrito_forma_pago))
            _lstCarritoFormaPago = value
        End Set
    End Property

    Public Shared Function FillById(conn As MySqlConnection, id As Integer) As List(Of carrito)
        ' Uses the shared Trn rather than a transaction passed in by the caller.
        Return FillList(Of carrito)("SELECT * FROM carrito WHERE id = @p0", conn, Trn, id)
    End Function

End Class
