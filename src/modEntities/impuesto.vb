Imports MySql.Data.MySqlClient

''' <summary>A tax rate and the ledger account it posts to.</summary>
Public Class impuesto
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String = ""
    Public Property tipo As String = ""
    Public Property porcentaje As Decimal
    Public Property cuenta_id As Integer

    ''' <summary>The account of the tax (nombre "IVA", tipo "DEBITO"/"CREDITO") at the rate given; 0 when none is set.</summary>
    Public Shared Function getCuentaId(nombre As String, tipo As String, porc As Decimal) As Integer
        Dim i = FillOne(Of impuesto)("SELECT * FROM impuesto WHERE nombre = @p0 AND tipo = @p1 AND porcentaje = @p2", Conn, Trn, nombre, tipo, porc)
        Return If(i Is Nothing, 0, i.cuenta_id)
    End Function

End Class
