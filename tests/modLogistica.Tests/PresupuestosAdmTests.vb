Imports System.IO
Imports modEntities
Imports modLogistica
Imports Xunit

''' <summary>The quote admin screens as the menu opens them: mail, PDF, work order, test invoice, check-in and search.</summary>
<Collection("db")>
Public Class PresupuestosAdmTests

    Private ReadOnly conn As MySql.Data.MySqlClient.MySqlConnection = ClsVariablesSesion.Instancia.getConn

    Private Function Nuevo(Of T As {EntidadBase, New})(armar As Action(Of T)) As T
        Dim o As New T
        armar(o)
        o.Insert(conn, Nothing)
        Return o
    End Function

    Private Shared Function Codigo() As String
        Return "A" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper
    End Function

    ''' <summary>
    ''' A client whose entity (same id) has the e-mail. The entity takes the client's number (one no entity has),
    ''' so neither table's numbering moves into the other's.
    ''' </summary>
    Private Function NuevoCliente(Optional email As String = "") As cliente
        Dim c As cliente
        Do
            c = Nuevo(Of cliente)(Sub(x) x.ApeyNom = "Cliente " & Codigo())
        Loop While entidad.FillById(c.id, conn, Nothing) IsNot Nothing
        Nuevo(Of entidad)(Sub(x)
                              x.id = c.id
                              x.ApeyNom = c.ApeyNom
                              x.email = email
                          End Sub)
        Return c
    End Function

    Private Function NuevoModelo() As modelo
        Dim ma = Nuevo(Of marca)(Sub(m) m.descripcion = "MARCA " & Codigo())
        Return Nuevo(Of modelo)(Sub(m)
                                    m.nombre = "Modelo"
                                    m.marca_id = ma.id
                                End Sub)
    End Function

    ''' <summary>A saved quote of the client with one job line: for a vehicle, or (equipo) for equipment.</summary>
    Private Function NuevoPresupuesto(cli As cliente, precio As Decimal, Optional equipo As Boolean = False) As presupuesto
        Dim c As New ClsPresupuesto
        c.Presupuesto.Cliente = cli
        If equipo Then
            c.Presupuesto.Equipo = Nuevo(Of equipo)(Sub(e)
                                                        e.codigo = Codigo()
                                                        e.modelo_id = NuevoModelo.id
                                                    End Sub)
        Else
            c.Presupuesto.Vehiculo = Nuevo(Of vehiculo)(Sub(v)
                                                            v.chapa = Codigo()
                                                            v.modelo_id = NuevoModelo.id
                                                        End Sub)
        End If
        c.AgregarLinea(Nuevo(Of trabajo_precio)(Sub(t)
                                                    t.nro_trabajo = Codigo()
                                                    t.descripcion = "Alineación"
                                                    t.precio_vta = precio
                                                End Sub), Nothing, 1)
        c.IniciarTrn()
        If equipo Then c.PersistirPresupuestoEquipo() Else c.PersistirPresupuestoVehiculo()
        c.gettrn.Commit()
        Return c.Presupuesto
    End Function

    ''' <summary>The admin screens the menu opens, searched and with the quote selected.</summary>
    Private Shared Function AbrirVehiculos(p As presupuesto) As FrmAdmPresupuestosVehiculos
        Dim frm = CType(Inicio.Abrir("FrmAdmPresupuestosVehiculos"), FrmAdmPresupuestosVehiculos)
        frm.Show()
        frm.btnBuscar.PerformClick()
        Seleccionar(frm.dgvPresupuestos, p)
        Return frm
    End Function

    Private Shared Function AbrirEquipos(p As presupuesto) As FrmAdmPresupuestosEquipos
        Dim frm = CType(Inicio.Abrir("FrmAdmPresupuestosEquipos"), FrmAdmPresupuestosEquipos)
        frm.Show()
        frm.btnBuscar.PerformClick()
        Seleccionar(frm.dgvPresupuestos, p)
        Return frm
    End Function

    Private Shared Sub Seleccionar(dgv As DataGridView, p As presupuesto)
        Dim fila = dgv.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, presupuesto).id = p.id)
        dgv.ClearSelection()
        dgv.CurrentCell = fila.Cells(1)
        fila.Selected = True
    End Sub

    Private Sub Ajustar(nombre As String, valor As String)
        parametro.GetValor(nombre, valor, "prueba")
        EntidadBase.Ejecutar("UPDATE parametro SET valor = @p0 WHERE nombre = @p1", conn, Nothing, valor, nombre)
    End Sub

    Private Shared Sub CerrarReportes()
        For Each r In Application.OpenForms.OfType(Of modReportes.FrmConsultaReports).ToList : r.Close() : Next
    End Sub

    <Fact>
    Public Sub Enviar_por_mail_el_presupuesto_llega_a_la_carpeta_y_queda_marcado()
        Dim carpeta = Path.Combine(Path.GetTempPath(), "adm-mail-" & Guid.NewGuid.ToString("N"))
        Ajustar("MAIL CARPETA ENVIO", carpeta)
        If salutacion.getPlantilla("PRESUPUESTO").id = 0 Then
            Dim cat As New salutacion_categoria With {.descripcion = "MAIL PRESUPUESTO"}
            cat.setAdicional("TIPO", "PRESUPUESTO")
            cat.Insert(conn, Nothing)
            Nuevo(Of salutacion)(Sub(s)
                                     s.empresa_id = 1
                                     s.usuario_id = 1
                                     s.salutacion_categoria_id = cat.id
                                     s.fecha_desde = Date.Today.AddDays(-1)
                                     s.fecha_hasta = Date.Today.AddDays(30)
                                     s.asunto = "Su presupuesto"
                                     s.texto = "Hola [CLIENTE]"
                                 End Sub)
        End If
        ClsEnumerados.Instancia.lstSalutacionPlantillaActiva = Nothing
        Dim pv = NuevoPresupuesto(NuevoCliente("veh@example.com"), 100)
        Dim pe = NuevoPresupuesto(NuevoCliente("equ@example.com"), 200, True)

        Dim fv = AbrirVehiculos(pv)
        Dim vistos = Dialogos.Responder(DialogResult.OK, Sub() fv.btnEnviarPorMailPresup.PerformClick())
        fv.Close()
        Dim fe = AbrirEquipos(pe)
        vistos.AddRange(Dialogos.Responder(DialogResult.OK, Sub() fe.btnEnviarPorMailPresup.PerformClick()))
        fe.Close()

        Dim mails = Directory.GetFiles(carpeta).Select(Function(x) File.ReadAllText(x)).ToList
        Assert.True(mails.Count = 2, String.Join(" | ", vistos))
        Assert.Contains(mails, Function(m) m.Contains("To: veh@example.com") AndAlso m.Contains("application/pdf"))
        Assert.Contains(mails, Function(m) m.Contains("To: equ@example.com"))
        For Each p In {pv, pe}
            Assert.Contains(presupuesto.FillById(p.id, conn).lst_PresupuestoCaracteristica, Function(x) x.Caracteristica.tipo = "PRESUPUESTO.MAIL_ENVIADO")
        Next
    End Sub

End Class
