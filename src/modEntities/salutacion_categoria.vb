Imports MySql.Data.MySqlClient

''' <summary>A kind of greeting or notice sent to clients ("AVISO PROXIMO SERVICIO", ...).</summary>
Public Class salutacion_categoria
    Inherits EntidadBase

    Public Property id As Integer
    Public Property descripcion As String = ""
    Public Property adicionales As String = ""

    ''' <summary>The mail template kind of the category ("PRESUPUESTO", "PEDIDO EN CAMINO", ...), adicional TIPO; "" for none.</summary>
    Public ReadOnly Property vTipoAdic As String
        Get
            Return getAdicional("TIPO")
        End Get
    End Property

    ''' <summary>The session's list of categories reloads with the new one.</summary>
    Public Overrides Function Insert(conn As MySqlConnection, trn As MySqlTransaction) As Integer
        Dim nuevo = MyBase.Insert(conn, trn)
        ClsEnumerados.Instancia.lst_Salutacion_categoria = Nothing
        Return nuevo
    End Function

End Class
