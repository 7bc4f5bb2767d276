Imports System.Reflection
Imports modEntities
Imports modLogistica
Imports Xunit

<Collection("db")>
Public Class ZonasTests

    Private ReadOnly conn As MySql.Data.MySqlClient.MySqlConnection = ClsVariablesSesion.Instancia.getConn

    Private Shared Function Cod() As String
        Return "Z" & Guid.NewGuid.ToString("N").Substring(0, 8)
    End Function

    Private Function NuevaZona(Optional usuarioId As Integer = 0) As zona
        Dim c = Cod()
        Dim z As New zona With {.codigo = c, .nombre = "Zona " & c, .descripcion = "Desc", .usuario_id = usuarioId}
        z.Insert(conn, Nothing)
        ClsEnumerados.Instancia.lstZona = Nothing : ClsEnumerados.Instancia.lstZonaTodas = Nothing
        Return z
    End Function

    Private Function NuevoUsuario(roles As String) As usuario
        Dim u As New usuario With {.nombre = "Ana", .apellido = "Prueba " & Cod(), .roles = roles}
        u.Insert(conn, Nothing)
        ClsEnumerados.Instancia.lst_Usuario = Nothing
        Return u
    End Function

    Private Function Campo(sql As String, ParamArray p() As Object) As Object
        Return EntidadBase.Escalar(sql, conn, Nothing, p)
    End Function

    Private Shared Sub Raton(ctl As Control, evento As String, boton As MouseButtons, x As Integer, y As Integer)
        GetType(Control).GetMethod(evento, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {New MouseEventArgs(boton, 1, x, y, 0)})
    End Sub

    <Fact>
    Public Sub Zona_por_defecto_se_quita_a_las_otras()
        Dim otra = NuevaZona()
        otra.setAdicional("zona_defecto", "1") : otra.Update(conn, Nothing)
        ClsEnumerados.Instancia.lstZona = Nothing
        Dim cls As New ClsLogistica
        cls.Zona = NuevaZona()
        cls.IniciarTrn()
        cls.QuitarZonaDefectoAOtras()
        cls.gettrn.Commit()
        Assert.DoesNotContain("""zona_defecto"":""1""", CStr(Campo("SELECT adicionales FROM zona WHERE id = @p0", otra.id)))
    End Sub

    <Fact>
    Public Sub FrmAdmLogistica_asigna_y_quita_una_zona_a_un_usuario()
        Dim u = NuevoUsuario("VENDEDOR")
        Dim z = NuevaZona()
        Using frm As New FrmAdmLogistica
            frm.Show()
            frm.rbtnSinZona.Checked = True
            frm.cbxUsuarios.SelectedValue = u.id
            frm.dgvZonas.CurrentCell = frm.dgvZonas.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, zona).id = z.id).Cells(0)
            frm.btnAsignar.PerformClick()
            Assert.Equal(u.id, CInt(Campo("SELECT usuario_id FROM zona WHERE id = @p0", z.id)))

            frm.rbtnConZona.Checked = True
            frm.cbxVendedores.SelectedValue = u.id
            Assert.Equal(1, frm.dgvZonasVendedor.Rows.Count)
            ' Mono raises no DataBindingComplete when the grid's source goes from none to a list (Windows does).
            GetType(DataGridView).GetMethod("OnDataBindingComplete", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.dgvZonasVendedor, {New DataGridViewBindingCompleteEventArgs(ComponentModel.ListChangedType.Reset)})
            frm.btnEliminar.PerformClick()
        End Using
        Assert.Equal(0, CInt(Campo("SELECT usuario_id FROM zona WHERE id = @p0", z.id)))
    End Sub

    <Fact>
    Public Sub DlgClienteSucursalZona_lista_zonas_y_sucursales_del_dia_incluido_el_sabado()
        Dim u = NuevoUsuario("VENDEDOR")
        Dim z = NuevaZona(u.id)
        z.json = "[{""tipo"":""Preventista"",""sabado"":true,""usuario_id"":" & u.id & "}]" : z.Update(conn, Nothing)
        ClsEnumerados.Instancia.lstZonaTodas = Nothing
        Dim cs As New cliente_sucursal With {.nombre = "Almacén", .zona_id = z.id, .json = z.json}
        cs.Insert(conn, Nothing)
        Dim ped As New pedido With {.cliente_sucursal_id = cs.id}
        Using dlg As New DlgClienteSucursalZona(New List(Of pedido) From {ped}, New List(Of cliente_sucursal), u, "sábado")
            dlg.Show()
            Assert.Equal(1, dlg.dgvZonas.Rows.Count)
            Assert.Equal(1, dlg.dgvClientes.Rows.Count)
            Assert.Equal(Color.DarkOliveGreen, dlg.dgvClientesZonas.Rows(0).DefaultCellStyle.BackColor)
        End Using
    End Sub

End Class
