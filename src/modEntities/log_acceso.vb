''' <summary>A record of a user opening a screen (or using an authorisation or parameter).</summary>
Public Class log_acceso
    Inherits EntidadBase

    Public Property id As Integer
    Public Property usuario_id As Integer
    Public Property sucursal_id As Integer
    Public Property fechahora As DateTime
    Public Property tipo As String = ""
    Public Property formulario As String = ""
    Public Property parametro As String = ""

    ''' <summary>Records that the session's user reached the form now.</summary>
    Public Sub LoguearFormularioAutorizacionParametro(tipo As String, frm As Form, parametro As String)
        Dim s = ClsVariablesSesion.Instancia
        Me.usuario_id = s.Usuario.id
        Me.sucursal_id = s.Sucursal.id
        Me.fechahora = s.FechaHora
        Me.tipo = tipo
        Me.formulario = If(frm Is Nothing, "", If(frm.Name <> "", frm.Name, frm.GetType.Name))
        Me.parametro = parametro
        Insert(s.getConn, s.getTrn)
    End Sub

End Class
