Imports MySql.Data.MySqlClient

''' <summary>A phone of an entity; mensajes_default marks the one text messages go to.</summary>
Public Class telefono
    Inherits EntidadBase

    Public Property id As Integer
    Public Property entidad_id As Integer
    Public Property cod_area As String = ""
    Public Property numero As String = ""
    Public Property descripcion As String = ""
    Public Property mensajes_default As Boolean

    ''' <summary>
    ''' A read-only mirror of mensajes_default, for places that must not write the flag.
    ''' </summary>
    Public ReadOnly Property v_es_mensajes_default As Boolean
        Get
            Return mensajes_default
        End Get
    End Property

    ''' <summary>
    ''' Phones come ordered by id, so the list is stable between calls for the same entity.
    ''' </summary>
    Public Shared Function FillListByEntidad(entidadId As Integer, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of telefono)
        Return FillList(Of telefono)("SELECT * FROM telefono WHERE entidad_id = @p0 ORDER BY id", conn, trn, entidadId)
    End Function

End Class
