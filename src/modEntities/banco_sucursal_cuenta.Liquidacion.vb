Partial Public Class banco_sucursal_cuenta
    ''' <summary>"CUENTA CORRIENTE", "CAJA DE AHORRO", "CUENTA TARJETA", ...</summary>
    Public Property tipo As String = ""
    Public Property activa As Boolean = True
    Public ReadOnly Property v_Descripcion As String
        Get
            Return nombre & If(tipo = "", "", " (" & tipo & ")")
        End Get
    End Property
End Class
