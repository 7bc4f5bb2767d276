Imports MySql.Data.MySqlClient

''' <summary>The link of a quote to the vehicle check-in ("vuelta al auto") it was made with.</summary>
Public Class vehiculo_estado_presupuesto
    Inherits EntidadBase

    Public Property id As Integer
    Public Property vehiculo_estado_id As Integer
    Public Property presupuesto_id As Integer

    Private _Vehiculo_estado As vehiculo_estado
    Public Property Vehiculo_estado As vehiculo_estado
        Get
            If _Vehiculo_estado Is Nothing Then
                ' Loaded on first read with the session's connection; a zero id skips the query.
                If vehiculo_estado_id > 0 Then _Vehiculo_estado = FillOne(Of vehiculo_estado)("SELECT * FROM vehiculo_estado WHERE id = @p0", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, vehiculo_estado_id)
                ' When nothing is found, an empty check-in is cached instead, so this getter never
                ' returns Nothing; it stays cached even if vehiculo_estado_id changes later, until
                ' the property is set again.
                If _Vehiculo_estado Is Nothing Then _Vehiculo_estado = New vehiculo_estado
            End If
            Return _Vehiculo_estado
        End Get
        Set(value As vehiculo_estado)
            _Vehiculo_estado = value
            ' Keeps the foreign key in step with the object; assigning Nothing clears the cache
            ' but leaves vehiculo_estado_id as it was, so the next read loads by that id.
            If value IsNot Nothing Then vehiculo_estado_id = value.id
        End Set
    End Property

    Private _Presupuesto As presupuesto
    Public Property Presupuesto As presupuesto
        Get
            If _Presupuesto Is Nothing Then
                If presupuesto_id > 0 Then _Presupuesto = presupuesto.FillById(presupuesto_id, ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
                ' Same rule as the check-in: an unknown or zero presupuesto_id yields an empty
                ' quote, cached until the property is set.
                If _Presupuesto Is Nothing Then _Presupuesto = New presupuesto
            End If
            Return _Presupuesto
        End Get
        Set(value As presupuesto)
            _Presupuesto = value
            If value IsNot Nothing Then presupuesto_id = value.id
        End Set
    End Property

End Class
