Imports MySql.Data.MySqlClient

''' <summary>A point of sale of a branch; fiscal ones print on a fiscal printer or go to the electronic-invoice web service.</summary>
Public Class pto_vta
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nro As Integer
    Public Property sucursal_id As Integer
    Public Property conciliado As Boolean
    Public Property fiscal As Boolean
    Public Property fe_web_service As Boolean
    Public Property nombre As String = ""

    Private _Sucursal As sucursal
    Public Property Sucursal As sucursal
        Get
            ' When the point belongs to the session's branch, that already loaded sucursal object
            ' is reused instead of querying; if the session or its branch is Nothing, the test is
            ' not true and Uno loads it.
            If Recargar(_Sucursal, sucursal_id) Then _Sucursal = If(sucursal_id = ClsVariablesSesion.Instancia?.Sucursal?.id, ClsVariablesSesion.Instancia.Sucursal, Uno(Of sucursal)(sucursal_id))
            Return _Sucursal
        End Get
        Set(value As sucursal)
            _Sucursal = value
        End Set
    End Property

    Public ReadOnly Property vNro As String
        Get
            ' Pads to four digits: nro 7 gives "0007", while 12345 keeps all five.
            Return nro.ToString("0000")
        End Get
    End Property

    Public ReadOnly Property vEsFiscal As Boolean
        Get
            Return fiscal
        End Get
    End Property

    Public ReadOnly Property v_FEWebService As Boolean
        Get
            Return fe_web_service
        End Get
    End Property

End Class
