Imports MySql.Data.MySqlClient

''' <summary>A heading of products, with its ledger account.</summary>
Public Class rubro
    Inherits EntidadBase

    Public Property id As Integer
    Public Property descripcion As String = ""
    Public Property cuenta_id As Integer

    Private _Cuenta As cuenta
    Public Property Cuenta As cuenta
        Get
            ' Unlike the Nothing-only caches elsewhere, the decision to reload is left to
            ' Recargar, given both the cached account and cuenta_id.
            If Recargar(_Cuenta, cuenta_id) Then _Cuenta = Uno(Of cuenta)(cuenta_id)
            Return _Cuenta
        End Get
        Set(value As cuenta)
            _Cuenta = value
        End Set
    End Property

    ''' <summary>The ids of the category line (the category itself).</summary>
    Public ReadOnly Property lstLineaVerticalIds As List(Of Integer)
        Get
            ' An unsaved heading (id 0) yields an empty list rather than {0}, so filters built
            ' from it match no category.
            Return If(id = 0, New List(Of Integer), New List(Of Integer) From {id})
        End Get
    End Property

    Public Class NombresRubro
        Public Const Notas_de_Credito As String = "NOTAS DE CREDITO"
    End Class

End Class
