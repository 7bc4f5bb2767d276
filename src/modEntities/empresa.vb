Imports MySql.Data.MySqlClient

''' <summary>
''' A company with its legal name, brand, VAT condition and tax id.
''' </summary>
Public Class empresa
    Inherits EntidadBase

    Public Property id As Integer
    Public Property razonsocial As String
    Public Property marca As String
    Public Property condicion_iva As String
    Public Property cuit As String

    Public Shared Function FillById(id As Integer, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As empresa
        ' Gives whatever FillOne returns for the id, read on the given connection and the optional
        ' transaction.
        Return FillOne(Of empresa)("SELECT * FROM empresa WHERE id = @p0", conn, trn, id)
    End Function

End Class
