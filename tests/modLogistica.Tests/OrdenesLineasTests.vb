Imports modEntities
Imports modLogistica
Imports Xunit

''' <summary>Order lines: their stock from the orders screen, and each line action of the order forms (helpers in OrdenesTests.vb).</summary>
Partial Public Class OrdenesTests

    Private Shared Function Id6() As String
        Return Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
    End Function

    ''' <summary>A deposit of the branch holding one unit of a new stock product; the orders deposit is another new one (parameter DEPOSITO ORDEN TRABAJO).</summary>
    Private Function UnidadEnDeposito(ByRef dep As deposito, ByRef depOT As deposito) As producto_stk
        dep = New deposito With {.nombre = "Depósito " & Id6(), .sucursal_id = 1}
        dep.Insert(conn, Nothing)
        depOT = New deposito With {.nombre = "Depósito OT " & Id6(), .sucursal_id = 1}
        depOT.Insert(conn, Nothing)
        parametro.GetValor("DEPOSITO ORDEN TRABAJO", 0, "", 1)
        EntidadBase.Ejecutar("UPDATE parametro SET valor = @p0 WHERE nombre = 'DEPOSITO ORDEN TRABAJO' AND sucursal_id = 1", conn, Nothing, depOT.id)
        Dim pr As New producto With {.descripcion = "Batería", .cod_bar = "P" & Id6(), .es_producto_stk = True, .precio = 500}
        pr.Insert(conn, Nothing)
        Dim ps As New producto_stk With {.producto_id = pr.id, .nro_serie = "S" & Id6()}
        ps.Insert(conn, Nothing)
        Call New movimiento With {.fechahora = Now.AddMinutes(-5), .movimiento_estado_id = movimiento_estado.getIdEstado("INGRESO - COMPRA", "INGRESO"), .producto_stk_id = ps.id,
                                  .producto_id = pr.id, .cantidad = 1, .deposito_id = dep.id}.Insert(conn, Nothing)
        Return ps
    End Function

    <Fact>
    Public Sub Stock_de_la_linea_se_asigna_se_quita_y_se_libera_el_bloqueado()
        Dim dep As deposito = Nothing, depOT As deposito = Nothing
        Dim ps = UnidadEnDeposito(dep, depOT)
        Dim cls As New ClsServicios
        With cls.Orden
            .Cliente = NuevoCliente()
            .nro_orden = "0001-" & .ReturnLastNro(.sucursal_id).ToString("00000000")
        End With
        cls.AgregarLinea(Nothing, ps.Producto, Nothing, 0, Nothing, Nothing, 0)
        cls.IniciarTrn()
        cls.PersistirOrdenBasica()
        cls.gettrn.Commit()
        Dim o = cls.Orden
        Dim lugar = Function() New producto_stk With {.id = ps.id}.v_deposito_id
        ' Assign: the unit picked in the list moves into the orders deposit.
        Dim frm = Pantalla(o)
        ElegirLinea(frm)
        ConModal(Of modFunciones.FrmGrillaConBuscador)(Sub(f) f.btnAceptar.PerformClick(), DialogResult.OK, Sub() frm.btnAsignarStock.PerformClick())
        Assert.Equal(ps.id, CInt(EntidadBase.Escalar("SELECT producto_stk_id FROM orden_producto_stk WHERE orden_id = @p0", conn, Nothing, o.id)))
        Assert.Equal(depOT.id, lugar())
        ' Remove: back to the deposit it came from, the line free again.
        frm = Pantalla(o)
        ElegirLinea(frm)
        Dialogos.Responder(DialogResult.Yes, Sub() frm.btnAsignarStock.PerformClick())
        Assert.Equal(0, CInt(EntidadBase.Escalar("SELECT producto_stk_id FROM orden_producto_stk WHERE orden_id = @p0", conn, Nothing, o.id)))
        Assert.Equal(dep.id, lugar())
        ' Blocked: a voided line whose unit stayed in the orders deposit is given back by the superuser item.
        frm = Pantalla(o)
        ElegirLinea(frm)
        ConModal(Of modFunciones.FrmGrillaConBuscador)(Sub(f) f.btnAceptar.PerformClick(), DialogResult.OK, Sub() frm.btnAsignarStock.PerformClick())
        EntidadBase.Ejecutar("UPDATE orden_producto_stk SET anulado = NOW() WHERE orden_id = @p0", conn, Nothing, o.id)
        frm = Pantalla(o)
        Dim vistos = Dialogos.Responder(DialogResult.Yes, Sub() frm.btnLiberarStockBloqueado.PerformClick())
        Assert.Equal(dep.id, lugar())
        Assert.Contains(vistos, Function(v) v.Contains("Se liberaron 1"))
        frm.Close()
    End Sub

End Class
