Partial Public Class ClsEnumerados

    ''' <summary>Why a screen that embeds the orders list asks its host to refresh.</summary>
    Public Enum MotivoRefresh
        REFRESCAR = 0
        INSERT
        UPDATE
        NuevaOrden
        ModificarOrden
        AnulaFinalizaOrden
        CopiaObjeto
        ModificacionObjeto
        PresupuestoCreado
        PresupuestoDuplicado
        REFRESCAR_RESPONSABLES
    End Enum

    ''' <summary>The row states of EntidadBase.EstadoFila under their names.</summary>
    Public NotInheritable Class EstadoFila
        Public Const SinCambios As String = "N"
        Public Const Nueva As String = "I"
        Public Const Modificada As String = "U"
        Public Const Eliminada As String = "D"
    End Class

    ''' <summary>The states of a work order, in the order they follow.</summary>
    Public ReadOnly Property lst_Orden_Estado As New List(Of String) From {"INGRESADA", "EN ESPERA", "EN CURSO", "FINALIZADA", "SUPERVISADA", "ENTREGADA"}

    Private _lst_Rubro As List(Of rubro)
    Public Property lst_Rubro As List(Of rubro)
        Get
            If _lst_Rubro Is Nothing Then _lst_Rubro = EntidadBase.FillList(Of rubro)("SELECT * FROM rubro ORDER BY descripcion", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
            Return _lst_Rubro
        End Get
        Set(value As List(Of rubro))
            _lst_Rubro = value
        End Set
    End Property

End Class
