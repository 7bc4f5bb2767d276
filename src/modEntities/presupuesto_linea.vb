Imports MySql.Data.MySqlClient

''' <summary>A line of a quote: a job, a product, or a free promotion (discount) line.</summary>
Partial Public Class presupuesto_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property presupuesto_id As Integer
    Public Property cantidad As Decimal
    Public Property precio As Decimal
    ''' <summary>Amount off the whole line: above 0 a discount, below 0 a surcharge.</summary>
    Public Property descuento As Decimal
    Public Property descripcion As String = ""
    Public Property trabajo_precio_id As Integer
    Public Property producto_id As Integer
    Public Property promocion_linea_id As Integer
    ''' <summary>
    ''' Keyed extra values read through getAdicional, such as nro_orden.
    ''' </summary>
    Public Property adicionales As String = ""

    ''' <summary>
    ''' Taken from the session on every read, so the lazy loads join its current transaction.
    ''' </summary>
    Private Shared ReadOnly Property Conn As MySqlConnection
        Get
            Return ClsVariablesSesion.Instancia.getConn
        End Get
    End Property

    Private Shared ReadOnly Property Trn As MySqlTransaction
        Get
            Return ClsVariablesSesion.Instancia.getTrn
        End Get
    End Property

    Private _Presupuesto As presupuesto
    Public Property Presupuesto As presupuesto
        Get
            ' Uses FillById, which can return Nothing. The next line then substitutes a new quote,
            ' so this getter never returns Nothing. Lines loaded by presupuesto already have it
            ' set and skip the query.
            If _Presupuesto Is Nothing Then _Presupuesto = If(presupuesto_id > 0, presupuesto.FillById(presupuesto_id, Conn, Trn), Nothing)
            If _Presupuesto Is Nothing Then _Presupuesto = New presupuesto
            Return _Presupuesto
        End Get
        Set(value As presupuesto)
            _Presupuesto = value
        End Set
    End Property

    Private _PromocionLinea As promocion_linea
    Public Property PromocionLinea As promocion_linea
        Get
            ' Reloads on an id mismatch only while promocion_linea_id is above 0. Setting the id
            ' back to 0 keeps whatever promotion is already cached.
            If _PromocionLinea Is Nothing OrElse (_PromocionLinea.id <> promocion_linea_id AndAlso promocion_linea_id > 0) Then
                _PromocionLinea = If(promocion_linea_id > 0, FillOne(Of promocion_linea)("SELECT * FROM promocion_linea WHERE id = @p0", Conn, Trn, promocion_linea_id), Nothing)
                If _PromocionLinea Is Nothing Then _PromocionLinea = New promocion_linea
            End If
            Return _PromocionLinea
        End Get
        Set(value As promocion_linea)
            _PromocionLinea = value
        End Set
    End Property

    Public ReadOnly Property vTotalSinPromo As Decimal
        Get
            Return cantidad * precio
        End Get
    End Property

    Public ReadOnly Property vTotalLinea As Decimal
        Get
            ' 3 × 200 with descuento 50 gives 550. A descuento of −50 gives 650.
            Return vTotalSinPromo - descuento
        End Get
    End Property

    Public ReadOnly Property vDescuentoUnitario As Decimal
        Get
            ' Quantity 0 returns the whole discount, which avoids a division by zero. Otherwise 50
            ' over 4 units gives 12.5.
            Return If(cantidad = 0, descuento, descuento / cantidad)
        End Get
    End Property

    ''' <summary>The unit price without the VAT of the product or job (general rate when it has none).</summary>
    Public ReadOnly Property vPrecioSinIva As Decimal
        Get
            ' The rate comes from the parameter "PORCENTAJE IVA GENERAL", with 21 as the default.
            ' Val turns text without a leading number into 0, which leaves the price unchanged.
            Dim iva As Decimal = CDec(Val(parametro.GetValor("PORCENTAJE IVA GENERAL", 21, "Alícuota de IVA incluida en los precios de venta.")))
            ' With a rate of 21, a price of 121 becomes 121 / 1.21 = 100.00. Math.Round on Decimal
            ' rounds midpoints to even.
            Return Math.Round(precio / (1 + iva / 100), 2)
        End Get
    End Property

    ''' <summary>The position of the line in the quote (adicional "nro_orden").</summary>
    Public ReadOnly Property vOrdenAdic As Integer
        Get
            ' Val reads the leading number of the text, so an empty or missing key gives 0.
            Return CInt(Val(getAdicional("nro_orden")))
        End Get
    End Property

    ''' <summary>The stock units reserved for the line by ClsPresupuesto.CargarProductoStock.</summary>
    Public Property v_lstProductoStock As New List(Of producto_stk)

    Partial Private Sub Reiniciar()
    End Sub

    Public Function Clone() As presupuesto_linea
        ' Shallow copy: lists such as v_lstProductoStock and the cached relations are shared with
        ' the original.
        Dim l = CType(MemberwiseClone(), presupuesto_linea)
        ' Clears the cached work order so the copy works it out again.
        l.Reiniciar()
        Return l
    End Function

End Class
