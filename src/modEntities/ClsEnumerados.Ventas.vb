''' <summary>Session lists of sales; each reloads on the next read after it is set to Nothing.</summary>
Partial Public Class ClsEnumerados

    ''' <summary>
    ''' Cache for Formas_Pago, filled on the first Get after it is Nothing.
    ''' </summary>
    Private _Formas_Pago As List(Of forma_pago)
    Public Property Formas_Pago As List(Of forma_pago)
        Get
            ' Reads every forma_pago row ordered by nombre, on the session connection and its
            ' current transaction. That transaction is Nothing when none is open, so the read then
            ' runs outside any transaction.
            If _Formas_Pago Is Nothing Then _Formas_Pago = EntidadBase.FillList(Of forma_pago)("SELECT * FROM forma_pago ORDER BY nombre", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
            Return _Formas_Pago
        End Get
        Set(value As List(Of forma_pago))
            _Formas_Pago = value
        End Set
    End Property

    ''' <summary>
    ''' Cache for lst_Deposito, separate from lst_DepositoSucursal: setting one to Nothing does not
    ''' reload the other.
    ''' </summary>
    Private _lst_Deposito As List(Of deposito)
    Public Property lst_Deposito As List(Of deposito)
        Get
            ' Loads every deposit of every branch, ordered by nombre.
            If _lst_Deposito Is Nothing Then _lst_Deposito = EntidadBase.FillList(Of deposito)("SELECT * FROM deposito ORDER BY nombre", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
            Return _lst_Deposito
        End Get
        Set(value As List(Of deposito))
            _lst_Deposito = value
        End Set
    End Property

    Private _lstServicio As List(Of servicio)
    Public Property lstServicio As List(Of servicio)
        Get
            ' Loads every servicio row ordered by nombre, on the session connection and
            ' transaction.
            If _lstServicio Is Nothing Then _lstServicio = EntidadBase.FillList(Of servicio)("SELECT * FROM servicio ORDER BY nombre", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
            Return _lstServicio
        End Get
        Set(value As List(Of servicio))
            _lstServicio = value
        End Set
    End Property

    ''' <summary>The deposits of the session's branch.</summary>
    Private _lst_DepositoSucursal As List(Of deposito)
    Public Property lst_DepositoSucursal As List(Of deposito)
        Get
            ' @p0 is bound to the session branch's id at load time, so the list keeps that
            ' branch's deposits until it is set to Nothing. If the session branch changes, this
            ' property must be reset or it returns the old branch's deposits.
            If _lst_DepositoSucursal Is Nothing Then _lst_DepositoSucursal = EntidadBase.FillList(Of deposito)("SELECT * FROM deposito WHERE sucursal_id = @p0 ORDER BY nombre", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, ClsVariablesSesion.Instancia.Sucursal.id)
            Return _lst_DepositoSucursal
        End Get
        Set(value As List(Of deposito))
            _lst_DepositoSucursal = value
        End Set
    End Property

    ''' <summary>The points of sale of the session's branch.</summary>
    Private _lstPtoVtaSucursal As List(Of pto_vta)
    Public Property lstPtoVtaSucursal As List(Of pto_vta)
        Get
            ' Ordered by nro, not by name, and filtered by the session branch's id when first
            ' read. Like lst_DepositoSucursal, it must be set to Nothing when the branch changes.
            If _lstPtoVtaSucursal Is Nothing Then _lstPtoVtaSucursal = EntidadBase.FillList(Of pto_vta)("SELECT * FROM pto_vta WHERE sucursal_id = @p0 ORDER BY nro", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, ClsVariablesSesion.Instancia.Sucursal.id)
            Return _lstPtoVtaSucursal
        End Get
        Set(value As List(Of pto_vta))
            _lstPtoVtaSucursal = value
        End Set
    End Property

End Class
