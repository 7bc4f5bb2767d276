Imports modEntities
Imports modPermisos
Imports Xunit

''' <summary>
''' Tests in the shared "db" xUnit collection do not run in parallel with each other, so they can
''' share one session connection and the same database rows.
''' </summary>
<Collection("db")>
Public Class InicioTests

    <Fact>
    Public Sub Menu_abre_la_sesion_y_lista_las_pantallas_del_build()
        ' The menu is never shown, so the session label and the entry panel must already be filled
        ' once the constructor returns.
        Dim frm As New modLogistica.FrmMenu
        Assert.Contains("Admin", frm.lblSesion.Text)
        ' The panel is expected to hold one control for each screen name that Inicio.Disponibles
        ' returns.
        Assert.Equal(modLogistica.Inicio.Disponibles().Count, frm.pnlEntradas.Controls.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Cada_entrada_del_menu_abre_su_pantalla()
        ' Every available screen except "ClsControlarEstCarrito" is opened and then shown.
        For Each nombre In modLogistica.Inicio.Disponibles.Except({"ClsControlarEstCarrito"})
            Dim frm As Form = Nothing
            ' Any message that pops up while a screen opens is answered Cancel; when Abrir returns
            ' Nothing, that name is skipped.
            Dialogos.Responder(DialogResult.Cancel, Sub() frm = modLogistica.Inicio.Abrir(nombre))
            If frm Is Nothing Then Continue For
            Dialogos.Responder(DialogResult.Cancel, Sub() frm.Show())
            ' With no client picked, the procedures list offers no new procedure.
            If TypeOf frm Is modLogistica.FrmAdmTramites Then Assert.False(CType(frm, modLogistica.FrmAdmTramites).btnTramiteNuevo.Available)
            frm.Close()
        Next
    End Sub

    <Fact>
    Public Sub Parametro_faltante_se_crea_con_su_valor_por_defecto_y_luego_se_lee_de_la_base()
        Dim nombre = "TEST PARAM " & Guid.NewGuid.ToString("N")
        ' The name is made unique with a GUID, so the first read never finds it, and the default 7
        ' comes back as the text "7".
        Assert.Equal("7", parametro.GetValor(nombre, 7, "prueba"))
        EntidadBase.Ejecutar("UPDATE parametro SET valor = '9' WHERE nombre = @p0", ClsVariablesSesion.Instancia.getConn, Nothing, nombre)
        ' After the row is changed in the table, the second read returns "9" rather than the
        ' default.
        Assert.Equal("9", parametro.GetValor(nombre, 7, "prueba"))
    End Sub

    <Fact>
    Public Sub Permiso_se_concede_por_la_base_y_se_registra_en_el_catalogo()
        Dim conn = ClsVariablesSesion.Instancia.getConn
        Dim u As New usuario With {.nombre = "Sin", .apellido = "Permisos"}
        u.Insert(conn, Nothing)
        EntidadBase.Ejecutar("INSERT INTO usuario_permiso (usuario_id, permiso) VALUES (@p0, 'VER HOJA')", conn, Nothing, u.id)
        ' The grant is stored as "VER HOJA" but asked for as "ver hoja", so the check must match
        ' regardless of case.
        Assert.True(ClsPermisos.EstaAutorizadoPara(u, "ver hoja"))
        ' An unknown permission is refused for this user, and the call leaves exactly one row for
        ' it in the permiso catalogue; the session user is then authorised for the same name.
        Assert.False(ClsPermisos.EstaAutorizadoPara(u, "OTRO PERMISO TEST", False, "", "desc"))
        Assert.Equal(1, CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM permiso WHERE nombre = 'OTRO PERMISO TEST'", conn, Nothing)))
        Assert.True(ClsPermisos.EstaAutorizadoPara(ClsVariablesSesion.Instancia.Usuario, "OTRO PERMISO TEST"))
    End Sub

End Class
