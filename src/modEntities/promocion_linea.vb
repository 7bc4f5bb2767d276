Imports MySql.Data.MySqlClient

''' <summary>One discount of a promotion: a percentage ("PORCENTAJE") or a fixed amount per unit.</summary>
Public Class promocion_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property promocion_id As Integer
    Public Property descripcion As String = ""
    Public Property tipo As String = ""
    Public Property descuento As Decimal

    Private _Promocion As promocion
    Public Property Promocion As promocion
        Get
            If _Promocion Is Nothing OrElse _Promocion.id <> promocion_id Then
                _Promocion = If(FillOne(Of promocion)("SELECT * FROM promocion WHERE id = @p0", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, promocion_id), New promocion)
            End If
            Return _Promocion
        End Get
        Set(value As promocion)
            _Promocion = value
        End Set
    End Property

    ''' <summary>The lines of the promotions of a type (e.g. GARANTIA) whose description has the text, for a use (e.g. ORDEN CLIENTE: every line of the type serves it).</summary>
    Public Shared Function FillListByTipo(tipoPromocion As String, texto As String, ordenarPorDescripcion As Boolean, uso As String) As List(Of promocion_linea)
        Return FillList(Of promocion_linea)("SELECT pl.* FROM promocion_linea pl JOIN promocion p ON p.id = pl.promocion_id WHERE p.tipo = @p0 AND pl.descripcion LIKE @p1 ORDER BY " & If(ordenarPorDescripcion, "pl.descripcion", "pl.id"),
                                            ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, tipoPromocion, "%" & texto & "%")
    End Function

    Public Shared Function ExistePromocionLineaId(id As Integer) As Boolean
        Return CInt(Escalar("SELECT COUNT(*) FROM promocion_linea WHERE id = @p0", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn, id)) > 0
    End Function

    Public ReadOnly Property vDescripcionLarga As String
        Get
            Dim valor = If(tipo.ToUpper = "PORCENTAJE", descuento.ToString("0.##") & "%", descuento.ToString("c"))
            Return (Promocion.descripcion & " - " & descripcion).Trim(" "c, "-"c) & ": " & valor
        End Get
    End Property

End Class
