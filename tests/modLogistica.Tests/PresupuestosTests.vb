Imports modEntities
Imports modLogistica
Imports Xunit

<Collection("db")>
Public Class PresupuestosTests

    Private ReadOnly conn As MySql.Data.MySqlClient.MySqlConnection = ClsVariablesSesion.Instancia.getConn

    Private Function Nuevo(Of T As {EntidadBase, New})(Optional armar As Action(Of T) = Nothing) As T
        Dim o As New T
        If armar IsNot Nothing Then armar(o)
        o.Insert(conn, Nothing)
        Return o
    End Function

    Private Function Codigo() As String
        Return "P" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper
    End Function

    Private Function NuevoModelo() As modelo
        Dim ma = Nuevo(Of marca)(Sub(m) m.descripcion = "MARCA " & Codigo())
        Return Nuevo(Of modelo)(Sub(m)
                                    m.nombre = "Modelo"
                                    m.marca_id = ma.id
                                End Sub)
    End Function

    ''' <summary>Runs the action answering each modal form that opens: its btnAceptar is clicked (OK when it has none).</summary>
    Public Shared Function Aceptar(accion As Action) As List(Of String)
        Dim vistos As New List(Of String)
        Dim previos = Application.OpenForms.Cast(Of Form).ToList
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form).ToList
                                   If previos.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                                   vistos.Add(f.Text)
                                   Dim b = TryCast(f.GetType.GetProperty("btnAceptar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)?.GetValue(f), Button)
                                   If b IsNot Nothing Then
                                       b.PerformClick()
                                   Else
                                       f.DialogResult = DialogResult.OK
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            accion()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return vistos
    End Function

    <Fact>
    Public Sub Equipo_de_varios_clientes_toma_el_elegido_y_su_unica_sucursal()
        Dim cli = Nuevo(Of cliente)(Sub(c) c.ApeyNom = "A Cliente " & Codigo())
        Dim otro = Nuevo(Of cliente)(Sub(c) c.ApeyNom = "B Cliente " & Codigo())
        Dim suc = Nuevo(Of cliente_sucursal)(Sub(s)
                                                 s.cliente_id = cli.id
                                                 s.nombre = "Planta"
                                             End Sub)
        Dim mo = NuevoModelo()
        Dim eq = Nuevo(Of equipo)(Sub(e)
                                      e.codigo = Codigo()
                                      e.modelo_id = mo.id
                                  End Sub)
        For Each c In {cli, otro}
            Nuevo(Of cliente_equipo)(Sub(x)
                                         x.cliente_id = c.id
                                         x.equipo_id = eq.id
                                     End Sub)
        Next
        Dim p As New ClsPresupuesto
        Aceptar(Sub() p.getEquipo(eq.codigo.ToLower, False))
        Assert.Equal(cli.id, p.Presupuesto.Cliente.id)
        Assert.Equal(suc.id, p.Presupuesto.cliente_sucursal_id)
        Assert.Equal(cli.id, p.Presupuesto.Cliente.id)
        Assert.Equal(suc.id, p.Presupuesto.cliente_sucursal_id)
    End Sub

End Class
