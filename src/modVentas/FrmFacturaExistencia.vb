Imports modEntities
Imports modFunciones

''' <summary>
''' A quote's lines in a grid, to modify the quote, save a copy of it (duplicado) or invoice it (tipo "FACTURA":
''' official when esOficial, else a test invoice). Aceptar saves and returns OK with the saved quote (or the
''' invoice) in Tag.
''' </summary>
Public Class FrmFacturaExistencia
    Inherits Form

    ''' <summary>
    ''' Holds the quote being shown and the connection and transaction used to save it; each
    ''' constructor puts the quote into Cls.Presupuesto before calling Armar, which reads it for the
    ''' title and grid.
    ''' </summary>
    Private ReadOnly Cls As New ClsPresupuesto
    Private ReadOnly duplicado As Boolean
    Private ReadOnly mostrarImportes As Boolean = True
    Private ReadOnly tipo As String = "PRESUPUESTO"
    Private ReadOnly esOficial As Boolean

    Friend ReadOnly lblTitulo As New Label With {.Dock = DockStyle.Top, .Height = 40, .Padding = New Padding(6)}
    Friend ReadOnly dgvLineas As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AutoGenerateColumns = False,
        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .RowHeadersVisible = False}
    Friend ReadOnly lblTotal As New Label With {.Dock = DockStyle.Left, .Width = 250, .TextAlign = ContentAlignment.MiddleLeft}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Right, .Width = 90}
    Friend ReadOnly btnCancelar As New Button With {.Text = "Cancelar", .Dock = DockStyle.Right, .Width = 90, .DialogResult = DialogResult.Cancel}

    ''' <summary>Modify the quote, or save it as a new one (duplicado).</summary>
    Public Sub New(presupuesto As presupuesto, Optional duplicado As Boolean = False, Optional MostrarImportes As Boolean = True, Optional unicaVuelta As Boolean = False)
        Me.duplicado = duplicado
        Me.mostrarImportes = MostrarImportes
        Cls.Presupuesto = presupuesto
        ' The number is read before Duplicar because Duplicar clears nro_presupuesto, so the title
        ' can still name the quote that was copied.
        Dim nro = presupuesto.nro_presupuesto
        ' Duplicar works on the object passed in, so the caller's quote itself becomes the new
        ' unsaved copy.
        If duplicado Then Duplicar(presupuesto)
        Armar(If(duplicado, "Nuevo presupuesto (copia de " & nro & ")", "Modificar presupuesto " & nro))
    End Sub

    ''' <summary>The notice of the quote just saved, left open for the caller to close.</summary>
    Public frmMje As Object

    ''' <summary>A new quote (tipo "PRESUPUESTO") for the client, its remark the comment; its lines are typed in the grid.</summary>
    Public Sub New(tipo As String, mostrarPrecios As Boolean, a As Boolean, cliente As cliente, b As Boolean, c As Object, comentario As String, unicaVuelta As Boolean)
        Me.tipo = tipo
        Me.mostrarImportes = mostrarPrecios
        Cls.Presupuesto = New presupuesto With {.Cliente = cliente, .observaciones = comentario}
        Armar("Nuevo presupuesto")
        ' Rebinds to the quote's own list instead of the filtered copy Armar bound, so rows added
        ' through the BindingSource go into lstPresupuestoLinea and are saved with the quote.
        dgvLineas.DataSource = New BindingSource With {.DataSource = Cls.Presupuesto.lstPresupuestoLinea}
        ' The add-line button joins the bottom panel only for a new quote; in the other modes it
        ' never becomes part of the form.
        btnAgregarLinea.Parent = btnAceptar.Parent
    End Sub

    Friend WithEvents btnAgregarLinea As New Button With {.Text = "Agregar línea", .Dock = DockStyle.Right, .Width = 100}

    Private Sub btnAgregarLinea_Click(sender As Object, e As EventArgs) Handles btnAgregarLinea.Click
        ' Added through the BindingSource so the grid shows the row at once; because of the
        ' rebinding above, the line also lands in the quote.
        CType(dgvLineas.DataSource, BindingSource).Add(New presupuesto_linea With {.cantidad = 1})
    End Sub

    ''' <summary>Invoice the quote (tipo "FACTURA"): an official invoice, or a test one.</summary>
    Public Sub New(presupuesto As presupuesto, esOficial As Boolean, tipo As String, otro As Object)
        Me.esOficial = esOficial
        Me.tipo = tipo
        Cls.Presupuesto = presupuesto
        Armar(If(esOficial, "Factura", "Factura de prueba") & " del presupuesto " & presupuesto.nro_presupuesto)
        ' Invoicing takes the lines as they stand, so the grid cannot be edited.
        dgvLineas.ReadOnly = True
    End Sub

    Private Sub Armar(titulo As String)
        Text = titulo
        Size = New Size(720, 420)
        StartPosition = FormStartPosition.CenterParent
        lblTitulo.Text = titulo & vbCrLf & "Cliente: " & Cls.Presupuesto.vCliente
        Dim cols = {New DataGridViewTextBoxColumn With {.Name = "colDescripcion", .HeaderText = "Descripción", .DataPropertyName = "descripcion", .FillWeight = 300},
                    New DataGridViewTextBoxColumn With {.Name = "colCantidad", .HeaderText = "Cantidad", .DataPropertyName = "cantidad"},
                    New DataGridViewTextBoxColumn With {.Name = "colPrecio", .HeaderText = "Precio", .DataPropertyName = "precio", .Visible = mostrarImportes},
                    New DataGridViewTextBoxColumn With {.Name = "colSubtotal", .HeaderText = "Subtotal", .DataPropertyName = "vTotalLinea", .ReadOnly = True, .Visible = mostrarImportes}}
        dgvLineas.Columns.AddRange(cols)
        ' Lines marked "D" are left out; the copied list shares the line objects, so cell edits
        ' change the quote's lines, but rows added to this copy would not reach the quote.
        dgvLineas.DataSource = New BindingSource With {.DataSource = Cls.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D")}
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 32}
        pnl.Controls.AddRange({btnAceptar, btnCancelar, lblTotal})
        Controls.AddRange({dgvLineas, lblTitulo, pnl})
        AcceptButton = btnAceptar
        CancelButton = btnCancelar
        ' The total is recomputed after each cell edit, because quantity and price feed
        ' vPrecioTotal.
        AddHandler dgvLineas.CellEndEdit, Sub() MostrarTotal()
        MostrarTotal()
    End Sub

    Private Sub MostrarTotal()
        lblTotal.Text = If(mostrarImportes, "Total: " & Cls.Presupuesto.vPrecioTotal.ToString("c"), "")
        ' Forces a repaint so the computed Subtotal column shows values the grid was not told had
        ' changed.
        dgvLineas.Invalidate()
    End Sub

    ''' <summary>The copy becomes a new quote of the session's user and branch, with its lines as new ones and no marks.</summary>
    Private Sub Duplicar(p As presupuesto)
        Dim s = ClsVariablesSesion.Instancia
        With p
            .id = 0
            .EstadoFila = "N"
            .nro_presupuesto = ""
            .fechahora = Date.MinValue
            .usuario_id = s.Usuario.id
            .sucursal_id = s.Sucursal.id
            .vFotoIdAdic = ""
            .lst_PresupuestoCaracteristica = New List(Of presupuesto_caracteristica)
            .VehiculoEstadoPresupuesto = Nothing
            .EquipoEstadoPresupuesto = Nothing
            ' Lines marked "D" are dropped, and the rest get id 0, state "N" and no work orders,
            ' so they count as new lines instead of the original quote's.
            .lstPresupuestoLinea = .lstPresupuestoLinea.FindAll(Function(x) x.EstadoFila <> "D")
            For Each l In .lstPresupuestoLinea
                l.id = 0
                l.EstadoFila = "N"
                l.lstOrdenTrabajo = Nothing
                l.lstOrdenProducto = Nothing
            Next
        End With
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Commits a cell still being edited so its value is in the line before saving.
        dgvLineas.EndEdit()
        ' Saving the quote or the invoice with all its rows runs in one transaction: either
        ' everything commits, or on error it is rolled back, the message is shown and the form
        ' stays open without a DialogResult.
        Cls.IniciarTrn()
        Try
            If tipo = "FACTURA" Then
                Tag = Facturar()
            Else
                Cls.PersistirPresupuesto()
                Tag = Cls.Presupuesto
                ' The notice is only built here; the caller gets it through frmMje to show and
                ' close.
                frmMje = New Form With {.Text = "Presupuesto Nro.: " & Cls.Presupuesto.nro_presupuesto, .Size = New Size(300, 80), .ShowInTaskbar = False}
            End If
            Cls.gettrn.Commit()
        Catch ex As Exception
            Cls.gettrn.Rollback()
            MessageBox.Show("Se produjo un error al guardar." & ControlChars.NewLine & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>Saves the invoice of the quote's lines for its client and marks the quote PRESUPUESTO.FACTURADO.</summary>
    Private Function Facturar() As factura
        Dim s = ClsVariablesSesion.Instancia
        Dim p = Cls.Presupuesto
        Dim f As New factura With {.entidad_id = p.entidad_id, .cliente_sucursal_id = p.cliente_sucursal_id, .sucursal_id = s.Sucursal.id, .usuario_id = s.Usuario.id,
            .tipo_factura = "VENTA", .conciliado = esOficial, .fecha = s.FechaHoy, .vencimiento = s.FechaHoy, .observacion = "Presupuesto Nro.: " & p.nro_presupuesto}
        ' Takes the first invoice letter allowed for the company's and the client's IVA
        ' conditions.
        f.tipo = factura.getTipoDeFactura(s.Empresa.condicion_iva, p.Cliente.Entidad.iva, False, False, False, False).First
        ' Branch number padded to 4 digits, then the next number padded to 8: branch 1 and number
        ' 12 give "0001-00000012".
        f.nro_factura = FuncUtiles.CerosAIzq(s.Sucursal.nro, 4, "0", True) & "-" & FuncUtiles.CerosAIzq(f.ReturnLastNro(s.Sucursal.id, f.tipo, f.conciliado, f.pto_vta_id), 8, "0", True)
        ' The invoice is inserted first so f.id exists for its lines.
        f.Insert(Cls.getConn, Cls.gettrn)
        ' Each line that is not marked "D" becomes one invoice line linked back by
        ' presupuesto_linea_id; its discount goes into bonificacion, and IVA is the product's
        ' rate, or 21 for lines without a product.
        For Each l In p.lstPresupuestoLinea.Where(Function(x) x.EstadoFila <> "D")
            Dim fl As New factura_linea With {.factura_id = f.id, .presupuesto_linea_id = l.id, .producto_id = l.producto_id, .trabajo_precio_id = l.trabajo_precio_id,
                .promocion_linea_id = l.promocion_linea_id, .cod_bar = l.v_Codigo, .descripcion = l.descripcion, .cantidad = l.cantidad, .precio = l.precio,
                .bonificacion = l.descuento, .iva = If(l.producto_id > 0, l.Producto.iva, 21D)}
            fl.Insert(Cls.getConn, Cls.gettrn)
        Next
        Dim car = caracteristica.getCaracteristica("PRESUPUESTO.FACTURADO", "FACTURADO", True, False)
        Dim ahora = s.FechaHora
        ' The FACTURADO mark is inserted already closed, with start and end at the same instant
        ' and the invoice number in both remarks.
        Call New presupuesto_caracteristica With {.presupuesto_id = p.id, .caracteristica_id = car.id, .inicio = ahora, .fin = ahora.ToString("yyyy-MM-dd HH:mm:ss"),
            .usuario_inicio_id = s.Usuario.id, .usuario_fin_id = s.Usuario.id, .observacion_inicio = "Factura Nro.: " & f.nro_factura,
            .observacion_fin = "Factura Nro.: " & f.nro_factura}.Insert(Cls.getConn, Cls.gettrn)
        Return f
    End Function

End Class
