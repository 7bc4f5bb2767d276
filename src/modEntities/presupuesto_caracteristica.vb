Imports MySql.Data.MySqlClient

''' <summary>A characteristic put on a quote (situation, warning, invoiced, mail sent...); open while fin is 1900-01-01 00:00:00.</summary>
Public Class presupuesto_caracteristica
    Inherits EntidadBase

    ''' <summary>
    ''' The fin value of an open characteristic. It is compared as a string, for example by
    ''' presupuesto.v_TramiteClienteConfirmado.
    ''' </summary>
    Public Const FIN_ABIERTA As String = "1900-01-01 00:00:00"

    Public Property id As Integer
    Public Property presupuesto_id As Integer
    Public Property caracteristica_id As Integer
    Public Property inicio As DateTime
    Public Property observacion_inicio As String = ""
    Public Property observacion_fin As String = ""
    Public Property usuario_inicio_id As Integer
    Public Property usuario_fin_id As Integer

    ''' <summary>
    ''' A new characteristic starts open.
    ''' </summary>
    Private _fin As String = FIN_ABIERTA
    ''' <summary>The end as "yyyy-MM-dd HH:mm:ss" (a date assigned here is kept in that form).</summary>
    Public Property fin As String
        Get
            Return _fin
        End Get
        Set(value As String)
            Dim f As Date
            ' Null or empty reopens the characteristic.
            If String.IsNullOrEmpty(value) Then
                _fin = FIN_ABIERTA
            ElseIf Date.TryParseExact(value, "yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, f) OrElse
                   Date.TryParse(value, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, f) OrElse
                   Date.TryParse(value, f) Then
                ' Tries the canonical format first, then invariant parsing, then the current
                ' culture. Any match is stored in the canonical form, so string comparisons
                ' against FIN_ABIERTA stay exact.
                _fin = f.ToString("yyyy-MM-dd HH:mm:ss")
            Else
                ' Text that no parse accepts is kept unchanged.
                _fin = value
            End If
        End Set
    End Property

    Private _Caracteristica As caracteristica
    Public Property Caracteristica As caracteristica
        Get
            ' Reloaded when the cached id differs from caracteristica_id. A missing row gives an
            ' empty caracteristica, so callers reading tipo never get Nothing.
            If _Caracteristica Is Nothing OrElse _Caracteristica.id <> caracteristica_id Then
                _Caracteristica = If(FillOne(Of caracteristica)("SELECT * FROM caracteristica WHERE id = @p0", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, caracteristica_id), New caracteristica)
            End If
            Return _Caracteristica
        End Get
        Set(value As caracteristica)
            _Caracteristica = value
        End Set
    End Property

    Private _UsuarioInicio As usuario
    Public ReadOnly Property UsuarioInicio As usuario
        Get
            If _UsuarioInicio Is Nothing OrElse _UsuarioInicio.id <> usuario_inicio_id Then
                ' Same pattern as Caracteristica, loaded through usuario.FillById with the
                ' session's connection and transaction.
                _UsuarioInicio = If(usuario.FillById(usuario_inicio_id, ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn), New usuario)
            End If
            Return _UsuarioInicio
        End Get
    End Property

    Public Function Clone() As presupuesto_caracteristica
        ' Shallow copy: it keeps the same id and shares the cached Caracteristica and
        ' UsuarioInicio.
        Return CType(MemberwiseClone(), presupuesto_caracteristica)
    End Function

End Class
