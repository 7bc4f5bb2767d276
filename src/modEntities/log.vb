Imports MySql.Data.MySqlClient

''' <summary>A row of the system log.</summary>
Public Class log
    Inherits EntidadBase

    Public Property id As Integer
    Public Property log_categoria_id As Integer
    Public Property log As String = ""
    Public Property tabla As String = ""
    Public Property tabla_id As Integer
    Public Property usuario_id As Integer
    ''' <summary>
    ''' Defaults to the moment the object is built, not the moment it is inserted.
    ''' </summary>
    Public Property fechahora As DateTime = DateTime.Now
    Public Property adicionales As String = ""

    Private _Usuario As usuario
    ''' <summary>The user the line is recorded for (the session user unless someone else authorised it).</summary>
    Public Property Usuario As usuario
        Get
            ' Reloaded by usuario_id whenever Recargar returns True for the cached user.
            If Recargar(_Usuario, usuario_id) Then _Usuario = Uno(Of usuario)(usuario_id)
            Return _Usuario
        End Get
        Set(value As usuario)
            _Usuario = value
            ' Setting the user also sets usuario_id, or 0 for Nothing, so the saved row follows
            ' the object.
            usuario_id = If(value Is Nothing, 0, value.id)
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(categoria As String, tabla As String, detalle As String)
        ' tabla_id is 0 when the entry concerns no single row.
        Me.New(categoria, tabla, 0, detalle)
    End Sub

    Public Sub New(categoria As String, tabla As String, id As Integer, detalle As String)
        ' The category is looked up by name and created if it is missing, so a new category name
        ' needs no setup.
        Me.log_categoria_id = log_categoria.getLogCategoriaId(categoria)
        Me.tabla = tabla
        Me.tabla_id = id
        Me.log = detalle
        ' Takes the session user; assign Usuario afterwards to record someone else.
        Me.usuario_id = ClsVariablesSesion.Instancia.Usuario.id
    End Sub

End Class
