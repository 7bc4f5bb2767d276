Imports modFunciones
Imports Xunit

<Collection("db")>
Public Class FuncionesTests

    <Fact>
    Public Sub Ingresar_numero_fuera_del_maximo_no_se_acepta()
        ' The maximum is 5, so '7' gets a non-empty message. Validar returns an empty string for
        ' accepted text and puts the parsed decimal in valor: '2,5' gives 2.5.
        Dim frm As New FrmIngresar("Cantidad entre 0 y 5", "Cantidad", 0, "D"c, 5, True, True)
        Dim valor As Object = Nothing
        frm.txtValor.Text = "7"
        Assert.NotEqual("", frm.Validar(valor))
        frm.txtValor.Text = "2,5"
        Assert.Equal("", frm.Validar(valor))
        Assert.Equal(2.5D, CDec(valor))
    End Sub

    <Fact>
    Public Sub Tecla_decimal_se_rechaza_pasados_los_decimales_permitidos()
        ' The separator comes from the current culture, so the text is '1', the separator and
        ' '25'. With the caret at the end and two decimals allowed, a further digit or separator
        ' comes back as Chr(0). A minus gets Chr(0) when the third argument is False and comes
        ' back unchanged when it is True.
        Dim sep = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator(0)
        Dim txt As New TextBox With {.Text = "1" & sep & "25"}
        txt.SelectionStart = txt.Text.Length
        Assert.Equal(Chr(0), FuncUtiles.contDecimal(txt, "3"c, False, 2))
        Assert.Equal(Chr(0), FuncUtiles.contDecimal(txt, "."c, False, 2))
        Assert.Equal(Chr(0), FuncUtiles.contDecimal(New TextBox, "-"c, False, 2))
        Assert.Equal("-"c, FuncUtiles.contDecimal(New TextBox, "-"c, True, 2))
    End Sub

    <Fact>
    Public Sub Grilla_entrega_el_objeto_de_la_fila_o_la_fila_con_Value()
        ' For a row type with an obj member, Aceptar puts that member's value into Tag.
        Dim lst = {New With {.nombre = "A", .obj = New Version(1, 0)}}.ToList
        Dim frm As New FrmGrillaConBuscador(lst, "t", False, False)
        frm.Show()
        frm.btnAceptar.PerformClick()
        Assert.Equal(New Version(1, 0), frm.Tag)
        ' For a row type with a Value member instead, Tag holds something whose Value is read
        ' late-bound.
        Dim lst2 = {New With {.nombre = "B", .Value = New Version(2, 0)}}.ToList
        Dim frm2 As New FrmGrillaConBuscador(lst2, "t", False, False)
        frm2.Show()
        frm2.btnAceptar.PerformClick()
        Assert.Equal(New Version(2, 0), frm2.Tag.Value)
    End Sub

End Class
