Partial Public Class presupuesto

    ''' <summary>The last entry of the communication the quote belongs to (adicional "comunicacion_id"); an empty one when it has none.</summary>
    Public ReadOnly Property Comunicacion_linea As comunicacion_linea
        Get
            Dim comId = CInt(Val(getAdicional("comunicacion_id")))
            Dim cl = If(comId > 0, FillOne(Of comunicacion_linea)("SELECT * FROM comunicacion_linea WHERE comunicacion_id = @p0 ORDER BY id DESC", Conn, Trn, comId), Nothing)
            Return If(cl, New comunicacion_linea With {.comunicacion_id = comId})
        End Get
    End Property

End Class
