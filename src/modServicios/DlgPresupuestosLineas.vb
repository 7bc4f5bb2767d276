Imports modEntities

''' <summary>
''' The pending lines (not yet in a work order) of the quotes of a vehicle or a piece of equipment, and of the
''' client when one is given, to take into an order; the lines checked go back in Tag (List(Of presupuesto_linea)) with OK.
''' Built with only a client, it lists that client's quotes instead and the one chosen goes back in Tag.
''' </summary>
Public Class DlgPresupuestosLineas
    Inherits Form

    ''' <summary>
    ''' Shared grid for both modes; AutoGenerateColumns is off, so it shows only the columns each
    ''' constructor adds.
    ''' </summary>
    Friend ReadOnly dgvLineas As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AutoGenerateColumns = False, .RowHeadersVisible = False,
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    ''' <summary>
    ''' It has no DialogResult of its own, so the dialog closes only when the Click handler sets OK;
    ''' with no current row in quote mode it stays open.
    ''' </summary>
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Right, .Width = 90}
    Friend ReadOnly btnCancelar As New Button With {.Text = "Cancelar", .Dock = DockStyle.Right, .Width = 90, .DialogResult = DialogResult.Cancel}
    ''' <summary>
    ''' This is filled only by the line-mode constructor and is what the grid binds to there; the
    ''' quote-mode constructor leaves it Nothing.
    ''' </summary>
    Private ReadOnly lineas As List(Of presupuesto_linea)
    ''' <summary>
    ''' This is true only when built from a client alone, and it makes btnAceptar_Click return a
    ''' single presupuesto instead of a list of lines.
    ''' </summary>
    Private ReadOnly porPresupuesto As Boolean

    ''' <summary>The client's quotes, newest first, to pick one.</summary>
    Public Sub New(cliente As cliente, a As Boolean, b As Boolean)
        porPresupuesto = True
        Text = "Presupuestos de " & cliente.ApeyNom
        Size = New Size(640, 400)
        StartPosition = FormStartPosition.CenterParent
        dgvLineas.MultiSelect = False
        dgvLineas.Columns.AddRange({New DataGridViewTextBoxColumn With {.HeaderText = "Presupuesto", .DataPropertyName = "nro_presupuesto", .ReadOnly = True},
                                    New DataGridViewTextBoxColumn With {.HeaderText = "Fecha", .DataPropertyName = "fechahora", .ReadOnly = True},
                                    New DataGridViewTextBoxColumn With {.HeaderText = "Total", .DataPropertyName = "vPrecioTotal", .ReadOnly = True}})
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
        pnl.Controls.AddRange({btnAceptar, btnCancelar})
        Controls.AddRange({dgvLineas, pnl})
        AcceptButton = btnAceptar
        CancelButton = btnCancelar
        Dim s = ClsVariablesSesion.Instancia
        ' Sorting by fechahora DESC, then id DESC, keeps the newest quote on top and orders quotes
        ' with the same timestamp by id.
        dgvLineas.DataSource = EntidadBase.FillList(Of presupuesto)("SELECT * FROM presupuesto WHERE entidad_id = @p0 ORDER BY fechahora DESC, id DESC", s.getConn, s.getTrn, cliente.id)
    End Sub

    Public Sub New(vehiculo As vehiculo, cliente As cliente, excluidas As List(Of presupuesto_linea), multiple As Boolean)
        ' A missing vehicle is passed as id 0, which the shared constructor turns into an empty
        ' quote list, so the grid opens with no lines.
        Me.New("vehiculo_id", If(vehiculo Is Nothing, 0, vehiculo.id), cliente, excluidas, multiple)
    End Sub

    Public Sub New(equipo As equipo, cliente As cliente, excluidas As List(Of presupuesto_linea), multiple As Boolean)
        Me.New("equipo_id", If(equipo Is Nothing, 0, equipo.id), cliente, excluidas, multiple)
    End Sub

    ''' <summary>
    ''' columna is the presupuesto column compared with id; it only ever receives "vehiculo_id" or
    ''' "equipo_id" from the two public constructors.
    ''' </summary>
    Private Sub New(columna As String, id As Integer, cliente As cliente, excluidas As List(Of presupuesto_linea), multiple As Boolean)
        Text = "Líneas de presupuestos pendientes"
        Size = New Size(700, 400)
        StartPosition = FormStartPosition.CenterParent
        dgvLineas.MultiSelect = multiple
        ' colNro has no DataPropertyName because the quote number lives on the line's parent
        ' quote; the DataBindingComplete handler below fills it.
        dgvLineas.Columns.AddRange({New DataGridViewTextBoxColumn With {.HeaderText = "Presupuesto", .Name = "colNro", .ReadOnly = True},
                                    New DataGridViewTextBoxColumn With {.HeaderText = "Descripción", .DataPropertyName = "descripcion", .ReadOnly = True, .FillWeight = 300},
                                    New DataGridViewTextBoxColumn With {.HeaderText = "Cantidad", .DataPropertyName = "cantidad", .ReadOnly = True},
                                    New DataGridViewTextBoxColumn With {.HeaderText = "Importe", .DataPropertyName = "vTotalLinea", .ReadOnly = True}})
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
        pnl.Controls.AddRange({btnAceptar, btnCancelar})
        Controls.AddRange({dgvLineas, pnl})
        AcceptButton = btnAceptar
        CancelButton = btnCancelar

        Dim s = ClsVariablesSesion.Instancia
        ' With no client, clienteId is 0, so "@p1 = 0" holds and every quote of the vehicle or
        ' equipment is listed. With client 12, only quotes whose entidad_id is 12 or 0 are kept.
        Dim clienteId = If(cliente Is Nothing, 0, cliente.id)
        Dim presupuestos = If(id = 0, New List(Of presupuesto),
            EntidadBase.FillList(Of presupuesto)("SELECT * FROM presupuesto WHERE `" & columna & "` = @p0 AND (@p1 = 0 OR entidad_id = @p1 OR entidad_id = 0) ORDER BY fechahora DESC", s.getConn, s.getTrn, id, clienteId))
        ' A Nothing list is treated as empty and Nothing items are skipped. Lines are matched by
        ' id rather than by instance, so a line already taken (say id 7) is hidden even when the
        ' caller holds a different object for it.
        Dim excluidasIds = If(excluidas, New List(Of presupuesto_linea)).Where(Function(x) x IsNot Nothing).Select(Function(x) x.id).ToList
        ' The lines of every fetched quote are flattened, then only those with vPendiente that are
        ' not excluded are kept.
        lineas = presupuestos.SelectMany(Function(p) p.lstPresupuestoLinea).Where(Function(l) l.vPendiente AndAlso Not excluidasIds.Contains(l.id)).ToList
        dgvLineas.DataSource = lineas
        ' Each time binding completes, the handler writes into colNro the nro_presupuesto of the
        ' quote that owns each row's line.
        AddHandler dgvLineas.DataBindingComplete, Sub()
                                                      For Each r As DataGridViewRow In dgvLineas.Rows
                                                          r.Cells("colNro").Value = CType(r.DataBoundItem, presupuesto_linea).Presupuesto.nro_presupuesto
                                                      Next
                                                  End Sub
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If porPresupuesto Then
            ' Without a current row the click does nothing and the dialog stays open.
            If dgvLineas.CurrentRow Is Nothing Then Return
            Tag = dgvLineas.CurrentRow.DataBoundItem
            DialogResult = DialogResult.OK
            Close()
            Return
        End If
        ' The lines go back in Tag as a list of the selected rows; if no row is selected, the list
        ' is empty but the result is still OK.
        Tag = dgvLineas.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, presupuesto_linea)).ToList
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
