Imports modEntities
Imports Xunit

<Collection("db")>
Partial Public Class HojaRutaTests

    Private Shared ReadOnly Conn As Func(Of MySql.Data.MySqlClient.MySqlConnection) = Function() ClsVariablesSesion.Instancia.getConn

    ''' <summary>A sheet of the day given, in the state given ("N" new, "D" dispatched, "L" settled).</summary>
    Friend Shared Function NuevaHoja(fecha As Date, Optional estado As Char = "N"c) As hoja_ruta
        Dim hr As New hoja_ruta With {.nro = "0001-" & Guid.NewGuid.ToString("N").Substring(0, 8), .fechahora = fecha.Date.AddHours(10), .sucursal_id = 1}
        If estado = "D"c OrElse estado = "L"c Then hr.despachada = fecha
        If estado = "L"c Then hr.liquidada = fecha
        hr.Insert(Conn(), Nothing)
        Return hr
    End Function

    <Fact>
    Public Sub Buscar_hojas_filtra_por_estado_en_ambas_formas_de_nombrarlo()
        Dim dia = New Date(2031, 3, 4)
        Dim nueva = NuevaHoja(dia), despachada = NuevaHoja(dia, "D"c), liquidada = NuevaHoja(dia, "L"c)
        Dim cls As New ClsHojaRuta
        cls.CargarHojas(dia, dia, New List(Of String) From {"nuevas"})
        Assert.Equal({nueva.id}, cls.lstHojaRuta.Select(Function(h) h.id).ToArray)
        cls.CargarHojas(dia, dia, New List(Of String) From {"DESPACHADA", "LIQUIDADA"}, False)
        Assert.Equal({despachada.id, liquidada.id}.OrderBy(Function(x) x), cls.lstHojaRuta.Select(Function(h) h.id).OrderBy(Function(x) x))
        cls.CargarHojas(dia, dia, New List(Of String) From {"todas"})
        Assert.Equal(3, cls.lstHojaRuta.Count)
    End Sub

    <Fact>
    Public Sub Retornar_una_hoja_despachada_sin_permiso_no_la_cambia()
        Dim hr = NuevaHoja(New Date(2031, 3, 5))
        Dim cls As New ClsHojaRuta
        Assert.True(cls.ActualizarHojaRuta(hr, True))
        Dim u = ClsVariablesSesion.Instancia.Usuario
        u.superusuario = False
        Dim vistos As List(Of String)
        Try
            vistos = Dialogos.Responder(DialogResult.OK, Sub() Assert.False(cls.ActualizarHojaRuta(hr, False)))
        Finally
            u.superusuario = True
        End Try
        Assert.Contains(vistos, Function(v) v.Contains("RETORNAR HOJA DE RUTA"))
        Assert.True(hoja_ruta.FillListByFilters(hr.fechahora, hr.fechahora, New List(Of String) From {"despachadas"}, Conn()).Exists(Function(h) h.id = hr.id))
    End Sub

End Class
