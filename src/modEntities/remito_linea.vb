Imports MySql.Data.MySqlClient

''' <summary>A line of a delivery note; its bag code says which bag it travels in, fecha_entrega when it was loaded.</summary>
Public Class remito_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property remito_id As Integer
    Public Property factura_linea_id As Integer
    Public Property producto_id As Integer
    Public Property descripcion As String = ""
    Public Property cantidad As Decimal
    Public Property faltante_acumulado As Decimal
    Public Property bolsa As String = ""
    ''' <summary>
    ''' vCargada treats the line as loaded only when this is later than
    ''' dbCOLUMNS.getDefaultValue(GetType(Date)), so leaving it at its default means "not loaded".
    ''' </summary>
    Public Property fecha_entrega As DateTime

    ''' <summary>A bag, by its code.</summary>
    Public Class ClsBolsa
        Public Property vCodigo As String
    End Class

    ''' <summary>
    ''' A new ClsBolsa is built on each read, so setting vCodigo on the returned object never
    ''' changes bolsa.
    ''' </summary>
    Public ReadOnly Property vBolsa As ClsBolsa
        Get
            Return New ClsBolsa With {.vCodigo = vNroCodBolsa}
        End Get
    End Property
    Public ReadOnly Property vNroCodBolsa As String
        Get
            ' bolsa starts as "" but can still be assigned Nothing; this turns that into "" so
            ' vBolsa and callers never get Nothing.
            Return If(bolsa, "")
        End Get
    End Property
    Public ReadOnly Property vCargada As Boolean
        Get
            Return fecha_entrega > dbCOLUMNS.getDefaultValue(GetType(Date))
        End Get
    End Property

    ''' <summary>
    ''' Each cache is filled on the first read of its property, from the id at that moment. Changing
    ''' remito_id, factura_linea_id or producto_id afterwards does not reload it; assign Nothing to
    ''' the property to force a fresh read.
    ''' </summary>
    Private _Remito As remito, _Factura_Linea As factura_linea, _Producto As producto
    Public Property Remito As remito
        Get
            If _Remito Is Nothing Then _Remito = Uno(Of remito)(remito_id)
            Return _Remito
        End Get
        Set(value As remito)
            _Remito = value
        End Set
    End Property
    Public Property Factura_Linea As factura_linea
        Get
            If _Factura_Linea Is Nothing Then _Factura_Linea = Uno(Of factura_linea)(factura_linea_id)
            Return _Factura_Linea
        End Get
        Set(value As factura_linea)
            _Factura_Linea = value
        End Set
    End Property
    Public Property Producto As producto
        Get
            If _Producto Is Nothing Then _Producto = Uno(Of producto)(producto_id)
            Return _Producto
        End Get
        Set(value As producto)
            _Producto = value
        End Set
    End Property

    ''' <summary>
    ''' MemberwiseClone is shallow: the copy shares the cached Remito, Factura_Linea and Producto
    ''' objects with the original, while value fields and strings are independent.
    ''' </summary>
    Public Function Clone() As remito_linea
        Return CType(MemberwiseClone(), remito_linea)
    End Function

    ''' <summary>
    ''' These three helpers differ only in the column passed to FillListIn, which is matched against
    ''' the given ids. Each runs on the connection passed in, within the session's current
    ''' transaction.
    ''' </summary>
    Public Shared Function FillListByRemitoIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of remito_linea)
        Return FillListIn(Of remito_linea)("remito_id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function
    Public Shared Function FillListByFacturaLineaIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of remito_linea)
        Return FillListIn(Of remito_linea)("factura_linea_id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function
    Public Shared Function FillListByIds(ids As List(Of Integer), conn As MySqlConnection) As List(Of remito_linea)
        Return FillListIn(Of remito_linea)("id", ids, conn, ClsVariablesSesion.Instancia.getTrn)
    End Function

End Class
