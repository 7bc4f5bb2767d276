Imports modEntities
Imports Xunit

<Collection("db")>
Public Class InicioTests

    <Fact>
    Public Sub Menu_abre_la_sesion_y_lista_las_pantallas_del_build()
        Dim frm As New modLogistica.FrmMenu
        Assert.Contains("Admin", frm.lblSesion.Text)
        Assert.Equal(modLogistica.Inicio.Disponibles().Count, frm.pnlEntradas.Controls.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Parametro_faltante_se_crea_con_su_valor_por_defecto_y_luego_se_lee_de_la_base()
        Dim nombre = "TEST PARAM " & Guid.NewGuid.ToString("N")
        Assert.Equal("7", parametro.GetValor(nombre, 7, "prueba"))
        EntidadBase.Ejecutar("UPDATE parametro SET valor = '9' WHERE nombre = @p0", ClsVariablesSesion.Instancia.getConn, Nothing, nombre)
        Assert.Equal("9", parametro.GetValor(nombre, 7, "prueba"))
    End Sub

    <Fact>
    Public Sub Permiso_del_usuario_se_lee_de_la_base()
        Dim u = ClsVariablesSesion.Instancia.Usuario
        Assert.True(u.vTienePermiso("logistica"))
        Assert.False(u.vTienePermiso("OTRO PERMISO"))
    End Sub

End Class
