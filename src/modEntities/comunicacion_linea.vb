Imports MySql.Data.MySqlClient

''' <summary>One entry of a communication with an entity: who, when, why (motivo) and what was said.</summary>
Public Class comunicacion_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property comunicacion_id As Integer
    Public Property entidad_id As Integer
    ''' <summary>
    ''' The default is the moment the object is created, not the moment it is saved.
    ''' </summary>
    Public Property fechahora As Date = Date.Now
    Public Property motivo_id As Integer
    Public Property sucursal_id As Integer
    Public Property usuario_id As Integer
    Public Property valoracion As String = ""
    Public Property observaciones As String = ""

    Public ReadOnly Property Usuario As usuario
        Get
            ' The user is read again on every access, with the session's connection and
            ' transaction, and nothing is cached. If usuario.FillById gives Nothing, an empty
            ' usuario comes back instead, so callers can read its fields without a null check.
            Return If(usuario.FillById(usuario_id, ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn), New usuario)
        End Get
    End Property

    Public Shared Function FillListByComunicacion(comunicacionId As Integer, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As List(Of comunicacion_linea)
        ' Lines come oldest first. Lines with the same fechahora fall back to id, so their order
        ' does not change between reads.
        Return FillList(Of comunicacion_linea)("SELECT * FROM comunicacion_linea WHERE comunicacion_id = @p0 ORDER BY fechahora, id", conn, trn, comunicacionId)
    End Function

End Class
