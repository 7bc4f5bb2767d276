''' <summary>
''' Text messages (SMS) to clients through the SMS gateway (parameter "SMS URL"; user "SMS USUARIO").
''' </summary>
Public Class ClsMensajes

    Public Const LargoMaximo As Integer = 160

    ''' <summary>Digits only, without the leading zeros of the area code (" 0351-15 412.3456" gives "351154123456").</summary>
    Public Shared Function Depurar(telefono As String) As String
        Return New String(If(telefono, "").Where(AddressOf Char.IsDigit).ToArray).TrimStart("0"c)
    End Function

    Private Shared Function Ajustar(texto As String) As String
        Return If(texto.Length > LargoMaximo, texto.Substring(0, LargoMaximo), texto)
    End Function

    Friend Shared ReadOnly Property Remitente As String
        Get
            Dim e = ClsVariablesSesion.Instancia.Empresa
            Return If(String.IsNullOrWhiteSpace(e.marca), e.razonsocial, e.marca)
        End Get
    End Property

    ''' <summary>The next-service notice of a vehicle: plate, make and model, and the date the service falls due.</summary>
    Public Function TextoMensajeProximoServicio(v As vehiculo) As String
        Dim texto = $"{Remitente}: le recordamos que su vehiculo {v.chapa} {v.vMarcaModelo} esta proximo a su servicio"
        Dim est = v.lstVehiculoEstado.Where(Function(x) x.km_promedio > 0).OrderByDescending(Function(x) x.fechahora).FirstOrDefault
        If est IsNot Nothing Then
            Dim km = Val(parametro.GetValor("KM ENTRE SERVICIOS", "10000", "Kilómetros entre dos servicios de un vehículo (aviso de próximo servicio)."))
            texto &= " (" & est.fechahora.AddDays(Math.Round(km / est.km_promedio * 30)).ToString("dd/MM/yyyy") & ")"
        End If
        Return Ajustar(texto & ". Solicite su turno.")
    End Function

    ''' <summary>The next-service notice of a piece of equipment: code, make and model, and the date of its latest check-in.</summary>
    Public Function TextoMensajeProximoServicio(eq As equipo) As String
        Dim texto = $"{Remitente}: le recordamos que su equipo {eq.codigo} {eq.vMarcaModelo} esta proximo a su servicio"
        Dim est = eq.lstEquipoEstado.Where(Function(x) x.proximo_servicio > dbCOLUMNS.FechaVacia).OrderByDescending(Function(x) x.fechahora).FirstOrDefault
        If est IsNot Nothing Then texto &= " (" & est.proximo_servicio.ToString("dd/MM/yyyy") & ")"
        Return Ajustar(texto & ". Solicite su turno.")
    End Function

    ''' <summary>Sends the text to the phone; "OK" when the gateway took it, else the gateway's answer or the error.</summary>
    Public Function EnviarMensaje(telefono As String, texto As String, referencia As String) As String
        Try
            Dim gw As New SmsGateway.ServidorSms(Direccion("SMS URL", "sms/enviar"))
            Dim usuario = parametro.GetValor("SMS USUARIO", ClsVariablesSesion.Instancia.Empresa.cuit, "Usuario de la cuenta del servicio de SMS.", ClsEnumerados.Acceso.Sistema, "WEBSERVICES")
            Return gw.Enviar(usuario, Depurar(telefono), Ajustar(texto), referencia)
        Catch ex As Exception
            Return "ERROR: " & ex.Message
        End Try
    End Function

End Class
