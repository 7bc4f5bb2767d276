Imports MySql.Data.MySqlClient

''' <summary>A job line of a work order.</summary>
Public Class orden_trabajo
    Inherits EntidadBase

    Public Property id As Integer
    Public Property orden_id As Integer
    Public Property trabajo_precio_id As Integer
    Public Property usuario_id As Integer
    Public Property promocion_linea_cliente_id As Integer
    Public Property presupuesto_linea_id As Integer
    Public Property bonificacion_cliente As Decimal
    Public Property precio_pactado As Decimal
    Public Property observacion As String = ""
    ''' <summary>
    ''' 1/1/1900 marks a line that is not voided; vAnulado is true only for a later date.
    ''' </summary>
    Public Property anulado As DateTime = #1/1/1900#
    Public Property adicionales As String = ""

    Private _Trabajo_precio As trabajo_precio
    Public Property Trabajo_precio As trabajo_precio
        Get
            ' The cached price is read again whenever its id differs from trabajo_precio_id.
            If _Trabajo_precio Is Nothing OrElse _Trabajo_precio.id <> trabajo_precio_id Then _Trabajo_precio = PorId(Of trabajo_precio)(trabajo_precio_id)
            Return _Trabajo_precio
        End Get
        Set(value As trabajo_precio)
            _Trabajo_precio = value
            ' Setting Nothing keeps trabajo_precio_id, so the next read loads the old price again.
            If value IsNot Nothing Then trabajo_precio_id = value.id
        End Set
    End Property

    Private _Usuario As usuario
    Public Property Usuario As usuario
        Get
            If _Usuario Is Nothing OrElse _Usuario.id <> usuario_id Then _Usuario = PorId(Of usuario)(usuario_id)
            Return _Usuario
        End Get
        Set(value As usuario)
            _Usuario = value
            ' Setting Nothing resets usuario_id to 0.
            usuario_id = If(value Is Nothing, 0, value.id)
        End Set
    End Property

    Private _Promocion As promocion_linea
    Public Property PromocionLineaCliente As promocion_linea
        Get
            ' Backed by _Promocion and keyed by promocion_linea_cliente_id, reloaded when the two
            ' ids differ.
            If _Promocion Is Nothing OrElse _Promocion.id <> promocion_linea_cliente_id Then _Promocion = PorId(Of promocion_linea)(promocion_linea_cliente_id)
            Return _Promocion
        End Get
        Set(value As promocion_linea)
            _Promocion = value
            promocion_linea_cliente_id = If(value Is Nothing, 0, value.id)
        End Set
    End Property

    Private _PresupuestoLinea As presupuesto_linea
    Public Property PresupuestoLinea As presupuesto_linea
        Get
            If _PresupuestoLinea Is Nothing OrElse _PresupuestoLinea.id <> presupuesto_linea_id Then _PresupuestoLinea = PorId(Of presupuesto_linea)(presupuesto_linea_id)
            Return _PresupuestoLinea
        End Get
        Set(value As presupuesto_linea)
            _PresupuestoLinea = value
            ' Setting Nothing resets presupuesto_linea_id to 0.
            presupuesto_linea_id = If(value Is Nothing, 0, value.id)
        End Set
    End Property

    ''' <summary>The agreed price in pesos (prices are kept in pesos).</summary>
    Public ReadOnly Property vPrecioPactadoPesos As Decimal
        Get
            Return precio_pactado
        End Get
    End Property

    Public ReadOnly Property vAnulado As Boolean
        Get
            Return anulado > #1/1/1900#
        End Get
    End Property

    Public ReadOnly Property vSubTotalPrecio As Decimal
        Get
            ' A job has no quantity, so the discount is taken from the single price: 500 minus 50
            ' gives 450.
            Return precio_pactado - bonificacion_cliente
        End Get
    End Property

    Public ReadOnly Property vDescripcionOriginal As String
        Get
            ' Reading this loads Trabajo_precio; "" when its description is Nothing.
            Return If(Trabajo_precio.descripcion, "")
        End Get
    End Property

    ''' <summary>The description the order shows: the line's own text when it has one.</summary>
    Public ReadOnly Property v_trabajoObservacion As String
        Get
            Return If(observacion <> "", observacion, vDescripcionOriginal)
        End Get
    End Property

    Public ReadOnly Property vCodDescripcion As String
        Get
            ' Joins the job number and the shown text with a space. Trim drops the stray space
            ' when either is empty, so number "T12" with an empty text gives "T12".
            Return (Trabajo_precio.nro_trabajo & " " & v_trabajoObservacion).Trim
        End Get
    End Property

    ''' <summary>The line's place among the order's lines (kept in adicionales).</summary>
    Public Property vOrdenAdic As Integer
        Get
            ' Val turns a missing or non-numeric "nro_orden" into 0.
            Return CInt(Val(Me.getAdicional("nro_orden")))
        End Get
        Set(value As Integer)
            Me.setAdicional("nro_orden", value)
        End Set
    End Property

    Public Function Clone() As orden_trabajo
        ' A shallow copy: it keeps the id and shares the cached price, user, promotion and budget
        ' line.
        Return DirectCast(MemberwiseClone(), orden_trabajo)
    End Function

    Public Sub FillByOrden_trabajo(id As Integer, conn As MySqlConnection)
        ' Overwrites this instance's fields, through Copiar, with the row of that id read in Trn.
        Copiar(FillOne(Of orden_trabajo)("SELECT * FROM orden_trabajo WHERE id = @p0", conn, Trn, id), Me)
    End Sub

End Class
