Imports MySql.Data.MySqlClient

''' <summary>The link of an equipment state to the quote or work order it was taken for.</summary>
Public Class equipo_estado_operacion
    Inherits EntidadBase

    Public Property id As Integer
    Public Property equipo_estado_id As Integer
    Public Property presupuesto_id As Integer
    Public Property orden_id As Integer

    ''' <summary>Nothing until someone marks the link to be saved (the order and quote saves test it).</summary>
    Public Sub New()
        EstadoFila = Nothing
    End Sub

    ''' <summary>Once saved the link is left unmarked again, so a save that walks several lines writes it once.</summary>
    Public Overrides Function Insert(conn As MySqlConnection, trn As MySqlTransaction) As Integer
        Dim id = MyBase.Insert(conn, trn)
        EstadoFila = Nothing
        Return id
    End Function

    Private _Equipo_estado As equipo_estado
    Public Property Equipo_estado As equipo_estado
        Get
            If _Equipo_estado Is Nothing Then _Equipo_estado = PorId(Of equipo_estado)(equipo_estado_id)
            Return _Equipo_estado
        End Get
        Set(value As equipo_estado)
            _Equipo_estado = value
        End Set
    End Property

    Private _Presupuesto As presupuesto
    Public Property Presupuesto As presupuesto
        Get
            If _Presupuesto Is Nothing Then _Presupuesto = PorId(Of presupuesto)(presupuesto_id)
            Return _Presupuesto
        End Get
        Set(value As presupuesto)
            _Presupuesto = value
            If value IsNot Nothing Then presupuesto_id = value.id
        End Set
    End Property

    Public Function FillByPresupuesto(presupuesto_id As Integer, conn As MySqlConnection) As Boolean
        _Equipo_estado = Nothing
        Return Llenar("SELECT * FROM equipo_estado_operacion WHERE presupuesto_id = @p0 ORDER BY id DESC", conn, ClsVariablesSesion.Instancia.getTrn, presupuesto_id)
    End Function

End Class
