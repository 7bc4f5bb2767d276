Imports modEntities
Imports modLogistica
Imports Xunit

<Collection("db")>
Public Class OrdenesTests

    Private ReadOnly conn As MySql.Data.MySqlClient.MySqlConnection = ClsVariablesSesion.Instancia.getConn

    Private Function NuevoCliente() As cliente
        Dim c As New cliente With {.ApeyNom = "Cliente OT " & Guid.NewGuid.ToString("N").Substring(0, 6)}
        c.Insert(conn, Nothing)
        Return c
    End Function

    Private Function NuevoTrabajo(Optional precio As Decimal = 1000) As trabajo_precio
        Dim t As New trabajo_precio With {.nro_trabajo = "T" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper, .descripcion = "Alineación", .precio_vta = precio}
        t.Insert(conn, Nothing)
        Return t
    End Function

    Private Function NuevoVehiculo(cli As cliente) As vehiculo
        Dim v As New vehiculo With {.chapa = "O" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper}
        v.Insert(conn, Nothing)
        Call New cliente_vehiculo With {.cliente_id = cli.id, .vehiculo_id = v.id}.Insert(conn, Nothing)
        Return v
    End Function

    ''' <summary>An order of a vehicle with a job, saved as the order screens save it.</summary>
    Private Function NuevaOrden(Optional trabajos As Integer = 1) As orden
        Dim cli = NuevoCliente()
        Dim cls As New ClsServicios
        With cls.Orden
            .Cliente = cli
            .Vehiculo = NuevoVehiculo(cli)
            .vehiculo_id = .Vehiculo.id
            .nro_orden = "0001-" & .ReturnLastNro(.sucursal_id).ToString("00000000")
        End With
        For i = 1 To trabajos
            cls.AgregarLinea(NuevoTrabajo(), Nothing, Nothing, 0, Nothing, Nothing, 0)
        Next
        cls.IniciarTrn()
        cls.PersistirOrdenBasica()
        cls.gettrn.Commit()
        Return cls.Orden
    End Function

    Private Function Pantalla(o As orden) As FrmAdmOrdenesTrabajoVenta
        Dim frm = CType(Inicio.Abrir("FrmAdmOrdenesTrabajo"), FrmAdmOrdenesTrabajoVenta)
        frm.Show()
        frm.dtpDesde.Value = Date.Today.AddDays(-1)
        frm.dtpHasta.Value = Date.Today
        frm.btnBuscar.PerformClick()
        Dim fila = frm.dgvOTrabajo.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, orden).id = o.id)
        frm.dgvOTrabajo.ClearSelection()
        frm.dgvOTrabajo.CurrentCell = fila.Cells(frm.colOrdNro.Index)
        fila.Selected = True
        Return frm
    End Function

    Private Function Estado(o As orden) As String
        Return CStr(EntidadBase.Escalar("SELECT estado FROM orden_linea WHERE orden_id = @p0 ORDER BY orden DESC, id DESC LIMIT 1", conn, Nothing, o.id))
    End Function

    <Fact>
    Public Sub Menu_busca_las_ordenes_ingresadas_con_sus_lineas()
        Dim o = NuevaOrden()
        Dim frm = Pantalla(o)
        Assert.Equal("INGRESADA", CType(frm.dgvOTrabajo.CurrentRow.DataBoundItem, orden).v_Estado)
        Assert.Equal(1, frm.dgvOTrabLinea.Rows.Count)
        frm.Close()
    End Sub

End Class
