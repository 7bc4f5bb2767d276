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
    Public Property fechahora As DateTime = DateTime.Now

    Public Sub New()
    End Sub

    Public Sub New(categoria As String, tabla As String, id As Integer, detalle As String)
        Me.log_categoria_id = log_categoria.getLogCategoriaId(categoria)
        Me.tabla = tabla
        Me.tabla_id = id
        Me.log = detalle
        Me.usuario_id = ClsVariablesSesion.Instancia.Usuario.id
    End Sub

End Class
