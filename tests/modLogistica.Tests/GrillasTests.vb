Imports modEntities
Imports modLogistica
Imports Xunit

''' <summary>The grids of the screens as the menu opens them: what they show, not only what is saved.</summary>
<Collection("db")>
Public Class GrillasTests

    Private ReadOnly conn As MySql.Data.MySqlClient.MySqlConnection = ClsVariablesSesion.Instancia.getConn

    ''' <summary>
    ''' 'G' plus eight upper-case hex characters, new in each test, so a search finds only the rows
    ''' made there.
    ''' </summary>
    Private Shared Function Cod() As String
        Return "G" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpper
    End Function

    <Fact>
    Public Sub Zonas_la_grilla_muestra_los_valores_de_cada_zona()
        Dim c = Cod()
        Call New zona With {.codigo = c, .nombre = "Zona " & c, .descripcion = "Centro"}.Insert(conn, Nothing)
        ' The cached zone list is cleared so that the form loads the new zone.
        ClsEnumerados.Instancia.lstZona = Nothing
        Using frm = CType(Inicio.Abrir("FrmZonas"), FrmZonas)
            frm.Show()
            frm.txtbuscar.Text = c
            frm.btnBuscar.PerformClick()
            Dim fila = frm.dgvZonas.Rows(0)
            ' The columns are read through the members as they stand: ocupacionDataGridView shows
            ' the name, fecha_celebracion the code and colDescripcion the description.
            Assert.Equal({"Zona " & c, c, "Centro"}, {fila.Cells(frm.ocupacionDataGridView.Index).FormattedValue, fila.Cells(frm.fecha_celebracion.Index).FormattedValue, fila.Cells(frm.colDescripcion.Index).FormattedValue})
        End Using
    End Sub

    <Fact>
    Public Sub Zonas_la_grilla_muestra_una_zona_sin_color()
        Dim c = Cod()
        ' A zone with an empty colour must still be listed with its name.
        Dim z As New zona With {.codigo = c, .nombre = "Zona " & c, .color = ""}
        z.Insert(conn, Nothing)
        ClsEnumerados.Instancia.lstZona = Nothing
        Try
            Using frm = CType(Inicio.Abrir("FrmZonas"), FrmZonas)
                frm.Show()
                frm.txtbuscar.Text = c
                frm.btnBuscar.PerformClick()
                Assert.Equal("Zona " & c, frm.dgvZonas.Rows(0).Cells(frm.ocupacionDataGridView.Index).FormattedValue)
            End Using
        Finally
            ' Later tests list the zones too: the row without colour does not outlive this one.
            z.Delete(conn, Nothing)
            ClsEnumerados.Instancia.lstZona = Nothing : ClsEnumerados.Instancia.lstZonaTodas = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub Equipo_dar_de_baja_la_segunda_fila_acorta_la_lista_sin_error()
        Dim c = Cod()
        Dim ma As New marca With {.descripcion = "EQ " & c, .pertenece = "EQUIPO"}
        ma.Insert(conn, Nothing)
        Dim mo As New modelo With {.nombre = "Split", .marca_id = ma.id}
        mo.Insert(conn, Nothing)
        For Each n In {"1", "2"}
            Call New equipo With {.codigo = c & n, .descripcion = "Aire " & n, .modelo_id = mo.id, .activo = True}.Insert(conn, Nothing)
        Next
        Using frm = CType(Inicio.Abrir("FrmEquipo"), FrmEquipo)
            frm.Show()
            frm.txtbuscar.Text = c
            frm.btnBuscar.PerformClick()
            ' CurrentCell must be a visible cell, so the first visible column is used to select
            ' the second row. That row is then deleted, with the confirmation answered Yes.
            frm.dgvEquipo.CurrentCell = frm.dgvEquipo.Rows(1).Cells(frm.dgvEquipo.Columns.Cast(Of DataGridViewColumn).First(Function(x) x.Visible).Index)
            Dialogos.Responder(DialogResult.Yes, Sub() frm.btnEliminar.PerformClick())
            Assert.Equal(1, frm.dgvEquipo.Rows.Count)
            ' Once the grid has shrunk to one row, selecting that row must show its own code, the
            ' prefix plus '1', in the edit fields.
            frm.dgvEquipo.CurrentCell = frm.dgvEquipo.Rows(0).Cells(frm.dgvEquipo.CurrentCell.ColumnIndex)
            Assert.Equal(c & "1", frm.txtCodigo.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Zona_desde_el_menu_muestra_solo_sus_columnas()
        ' Opened from the menu, the zone dialog must not show the EstadoFila column.
        Using frm = CType(Inicio.Abrir("DlgZona"), DlgZona)
            frm.Show()
            Assert.False(frm.dgvZona.Columns.Contains("EstadoFila"))
        End Using
    End Sub

End Class
