Imports MySql.Data.MySqlClient

''' <summary>A product; es_producto_stk marks the serialized ones (each unit a producto_stk).</summary>
Public Class producto
    Inherits EntidadBase

    Public Property id As Integer
    Public Property descripcion As String = ""
    Public Property cod_bar As String = ""
    Public Property magnitud As String = ""
    Public Property es_producto_stk As Boolean
    Public Property rubro_id As Integer
    ''' <summary>
    ''' New products start at 21, the value ObtenerIVA returns until a load or a caller sets
    ''' another.
    ''' </summary>
    Public Property iva As Decimal = 21
    Public Property costo As Decimal
    Public Property precio As Decimal

    Private _Rubro As rubro
    Public Property Rubro As rubro
        Get
            ' Reads the rubro by rubro_id when Recargar asks for it; the setter caches the given
            ' object and leaves rubro_id as it is.
            If Recargar(_Rubro, rubro_id) Then _Rubro = Uno(Of rubro)(rubro_id)
            Return _Rubro
        End Get
        Set(value As rubro)
            _Rubro = value
        End Set
    End Property

    Public ReadOnly Property vCodDesc As String
        Get
            ' Trim drops the joining space when a part is empty: an empty cod_bar with descripcion
            ' "Tornillo" gives "Tornillo".
            Return (cod_bar & " " & descripcion).Trim
        End Get
    End Property

    Public ReadOnly Property v_CodigoBarra As String
        Get
            Return cod_bar
        End Get
    End Property

    ''' <summary>The cost without taxes.</summary>
    Public ReadOnly Property vCostoBruto As Decimal
        Get
            Return costo
        End Get
    End Property

    ''' <summary>The product's calculation rows for the session's company (the IVA applies from the product itself).</summary>
    Private _lstProductoCalculo As List(Of producto_calculo)
    Public Property lstProductoCalculo As List(Of producto_calculo)
        Get
            ' Queried once on first read and then kept; an unsaved product (id 0) gets an empty
            ' list without a query, and FillListByProductoIds drops rows of other companies.
            If _lstProductoCalculo Is Nothing Then _lstProductoCalculo = If(id > 0, producto_calculo.FillListByProductoIds(New List(Of Integer) From {id}, Conn, ClsVariablesSesion.Instancia.Empresa.id), New List(Of producto_calculo))
            Return _lstProductoCalculo
        End Get
        Set(value As List(Of producto_calculo))
            _lstProductoCalculo = value
        End Set
    End Property

    ''' <summary>The IVA rate of the product.</summary>
    Public Function ObtenerIVA(lstCalc As Object, venta As Boolean, listaId As Integer, fecha As Date, a As Decimal, b As Decimal) As Decimal
        ' Every argument is ignored; the result is the product's own iva field.
        Return iva
    End Function

    Public Overrides Function ToString() As String
        Return descripcion
    End Function

End Class
