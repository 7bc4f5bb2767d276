Imports MySql.Data.MySqlClient

''' <summary>A ledger row.</summary>
Public Class libro_diario
    Inherits EntidadBase

    Public Property id As Integer
    Public Property proceso_id As Integer
    Public Property cuenta_id As Integer
    Public Property debe As Decimal
    Public Property haber As Decimal
    Public Property conciliado As Boolean
    Public Property vencimiento As Date
    Public Property entidad_id As Integer
    Public Property moneda_id As Integer = 1
    Public Property sucursal_id As Integer
    Public Property comprobante As String = ""
    Public Property cuota As Integer
    Public Property cuotas As Integer
    Public Property fecha As Date = Date.Today

    Public Sub New()
    End Sub

    Public Sub New(cuenta_id As Integer, debe As Decimal, haber As Decimal, conciliado As Boolean, vencimiento As Date, proceso_id As Integer, entidad_id As Integer,
                   moneda_id As Integer, deLaSucursal As Boolean, comprobante As String, cuota As Integer, cuotas As Integer)
        Me.cuenta_id = cuenta_id : Me.debe = debe : Me.haber = haber : Me.conciliado = conciliado : Me.vencimiento = vencimiento
        Me.proceso_id = proceso_id : Me.entidad_id = entidad_id : Me.moneda_id = moneda_id : Me.comprobante = comprobante
        Me.cuota = cuota : Me.cuotas = cuotas
        If deLaSucursal Then Me.sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
    End Sub

    Public Function Clone() As libro_diario
        Dim c = CType(MemberwiseClone(), libro_diario)
        c.id = 0
        Return c
    End Function

    ''' <summary>Posts an entry: inserts its rows (rows with neither debit nor credit are left out).</summary>
    Public Shared Sub AsientoContable(lst As List(Of libro_diario), conn As MySqlConnection, trn As MySqlTransaction)
        For Each ld In lst.Where(Function(x) x.debe <> 0 OrElse x.haber <> 0)
            If ld.sucursal_id = 0 Then ld.sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
            ld.Insert(conn, trn)
        Next
    End Sub


    ''' <summary>
    ''' A client's open account installments: its ledger rows with a due installment (cuota > 0) on the debit side,
    ''' without those in excluirIds, by due date. The other arguments of the callers' shape narrow nothing here.
    ''' </summary>
    Public Shared Function FillListByCuotasCliente(conn As MySqlConnection, clienteId As Integer, excluirIds As List(Of Integer), b1 As Boolean, s As String,
                                                   o1 As Object, o2 As Object, o3 As Object, o4 As Object, n As Integer, b2 As Boolean, b3 As Boolean) As List(Of libro_diario)
        Dim lst = FillList(Of libro_diario)("SELECT * FROM libro_diario WHERE entidad_id = @p0 AND cuota > 0 AND debe > 0 ORDER BY vencimiento, id", conn, ClsVariablesSesion.Instancia.getTrn, clienteId)
        If excluirIds IsNot Nothing Then lst.RemoveAll(Function(x) excluirIds.Contains(x.id))
        Return lst
    End Function
End Class
