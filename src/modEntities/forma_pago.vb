Imports MySql.Data.MySqlClient

''' <summary>A payment method (tipo: EFECTIVO, CTA CTE, TARJETA, CHEQUE TERCERO, TRANSFERENCIA, ...).</summary>
Public Class forma_pago
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property tipo As String = ""
    Public Property aplicable As String = ""
    Public Property cuenta_id As Integer
    ''' <summary>
    ''' A new method starts in currency 1 with MuestraLibroDiario true until set otherwise.
    ''' </summary>
    Public Property moneda_id As Integer = 1
    Public Property MuestraLibroDiario As Boolean = True

    Private _Moneda As moneda
    Public Property Moneda As moneda
        Get
            ' Reloaded through Uno when Recargar reports that the cached currency no longer fits
            ' moneda_id.
            If Recargar(_Moneda, moneda_id) Then _Moneda = Uno(Of moneda)(moneda_id)
            Return _Moneda
        End Get
        Set(value As moneda)
            _Moneda = value
        End Set
    End Property

    ''' <summary>
    ''' Returning nombre lets combo boxes and lists show the method by its name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return nombre
    End Function

End Class
