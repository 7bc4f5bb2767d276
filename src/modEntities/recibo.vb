Imports MySql.Data.MySqlClient

''' <summary>A receipt of a client's payments.</summary>
Public Class recibo
    Inherits EntidadBase

    Public Property id As Integer
    Public Property cliente_id As Integer
    Public Property fechahora As DateTime
    Public Property sucursal_id As Integer
    Public Property observaciones As String = ""
    Public Property usuario_id As Integer
    Public Property tipo_recibo As String = ""
    Public Property tipo As String = ""
    Public Property conciliado As Boolean
    ''' <summary>
    ''' pto_vta_id and conciliado together pick the numbering sequence that ReturnLastNro reads.
    ''' </summary>
    Public Property pto_vta_id As Integer
    Public Property nro_recibo As String = ""
    Public Property proceso_id As Integer

    Private _Cliente As cliente
    Public Property Cliente As cliente
        Get
            ' Loaded by cliente_id when Recargar asks for it; Sucursal, Usuario and PtoVta below
            ' follow the same pattern with their ids, and their setters leave the id fields
            ' unchanged.
            If Recargar(_Cliente, cliente_id) Then _Cliente = Uno(Of cliente)(cliente_id)
            Return _Cliente
        End Get
        Set(value As cliente)
            _Cliente = value
        End Set
    End Property

    Private _Sucursal As sucursal
    Public Property Sucursal As sucursal
        Get
            If Recargar(_Sucursal, sucursal_id) Then _Sucursal = Uno(Of sucursal)(sucursal_id)
            Return _Sucursal
        End Get
        Set(value As sucursal)
            _Sucursal = value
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

    Private _PtoVta As pto_vta
    Public Property PtoVta As pto_vta
        Get
            If Recargar(_PtoVta, pto_vta_id) Then _PtoVta = Uno(Of pto_vta)(pto_vta_id)
            Return _PtoVta
        End Get
        Set(value As pto_vta)
            _PtoVta = value
        End Set
    End Property

    Private _lst_ReciboLinea As List(Of recibo_linea)
    Public Property lst_ReciboLinea As List(Of recibo_linea)
        Get
            ' Read once by recibo_id and cached, so rows added to the database later are not seen
            ' until the list is set again.
            If _lst_ReciboLinea Is Nothing Then _lst_ReciboLinea = Hijos(Of recibo_linea)("recibo_id", id)
            Return _lst_ReciboLinea
        End Get
        Set(value As List(Of recibo_linea))
            _lst_ReciboLinea = value
        End Set
    End Property

    Private _lst_Pago As List(Of pago)
    Public Property lst_Pago As List(Of pago)
        Get
            ' Same caching as the lines; vDetallePagos reads this list and skips payments whose
            ' EstadoFila is "D".
            If _lst_Pago Is Nothing Then _lst_Pago = Hijos(Of pago)("recibo_id", id)
            Return _lst_Pago
        End Get
        Set(value As List(Of pago))
            _lst_Pago = value
        End Set
    End Property

    ''' <summary>The next receipt number of its point of sale.</summary>
    Public Function ReturnLastNro() As Integer
        ' Takes the text after the last hyphen of each nro_recibo as an unsigned number, within
        ' the same point of sale and conciliado flag: stored "0001-00000041" and "0001-00000042"
        ' give 42.
        Dim v = Escalar("SELECT MAX(CAST(SUBSTRING_INDEX(nro_recibo, '-', -1) AS UNSIGNED)) FROM recibo WHERE pto_vta_id = @p0 AND conciliado = @p1", Conn, Trn, pto_vta_id, conciliado)
        ' No receipts yet gives DBNull, so numbering starts at 1; otherwise the maximum plus one,
        ' 43 in the example.
        Return If(IsDBNull(v) OrElse v Is Nothing, 0, CInt(v)) + 1
    End Function

End Class
