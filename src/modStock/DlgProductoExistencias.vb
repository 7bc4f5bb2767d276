Imports modEntities
Imports modFunciones

''' <summary>
''' Picks products to add: the free stock units and the quantities by deposit of the products whose code or description
''' contain the text (the black list's units left out). On Aceptar the rows ticked are in Tag as a List(Of
''' npProductoExistencia); for a quantity the amount is asked.
''' </summary>
Public Class DlgProductoExistencias
    Inherits Form

    ''' <summary>
    ''' Every change of its text reruns Buscar through the handler attached in the constructor, so
    ''' the grid is requeried on each keystroke.
    ''' </summary>
    Friend ReadOnly txtBuscar As New TextBox With {.Dock = DockStyle.Top}
    ''' <summary>
    ''' MultiSelect here is only a default that the constructor overwrites with its multiple
    ''' argument; columns are generated from Fila's public properties.
    ''' </summary>
    Friend ReadOnly dgvExistencias As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                                                             .MultiSelect = True, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Right, .Width = 90}
    Friend WithEvents btnCancelar As New Button With {.Text = "Cancelar", .Dock = DockStyle.Right, .Width = 90, .DialogResult = DialogResult.Cancel}
    ''' <summary>
    ''' Ids of the stock units the caller already holds; Buscar skips any unit whose id is in this
    ''' list.
    ''' </summary>
    Private ReadOnly _excluir As List(Of Integer)

    ''' <summary>A row of the list.</summary>
    Public Class Fila
        Public Property codigo As String
        Public Property descripcion As String
        Public Property nro_serie As String
        Public Property deposito As String
        ''' <summary>
        ''' 1 for a stock unit; for a quantity product it is the stock in that deposit, which is
        ''' also the most the amount prompt accepts on Aceptar.
        ''' </summary>
        Public Property disponible As Decimal
        ''' <summary>
        ''' The unit's own price when above zero, else the product's price; quantity rows always
        ''' take the product's price.
        ''' </summary>
        Public Property precio As Decimal
        ''' <summary>
        ''' A field rather than a property, so the grid shows no column for it; it carries the item
        ''' that Aceptar returns in Tag.
        ''' </summary>
        Friend Existencia As npProductoExistencia
    End Class

    Public Sub New(blackList As List(Of npProductoExistencia), multiple As Boolean, texto As String, soloConStock As Boolean, deposito As Object, mostrarPrecios As Boolean,
                   mostrarCostos As Boolean, a As Boolean, b As Boolean, c As Boolean, depositoId As Integer, vehiculo As vehiculo, d As Boolean, f As Boolean,
                   equipo As equipo, lista_precio_id As Integer, g As Boolean, h As Boolean, filtro As String, i As Boolean)
        Text = "Productos"
        Size = New Size(760, 460)
        StartPosition = FormStartPosition.CenterParent
        _excluir = If(blackList, New List(Of npProductoExistencia)).Select(Function(x) x.producto_stk_id).ToList
        dgvExistencias.MultiSelect = multiple
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
        pnl.Controls.AddRange({btnAceptar, btnCancelar})
        ' The filling grid is added first so that docking places the top text box and bottom panel
        ' before it, and the grid takes only the space left between them.
        Controls.AddRange({dgvExistencias, txtBuscar, pnl})
        AcceptButton = btnAceptar
        CancelButton = btnCancelar
        ' The text is set before the TextChanged handler is attached, so it triggers no search;
        ' the explicit Buscar call then fills the grid once.
        txtBuscar.Text = texto
        AddHandler txtBuscar.TextChanged, Sub() Buscar()
        Buscar()
    End Sub

    ''' <summary>The quote screens' call: the session, the text, multiple, the equipment, only with stock, the deposit, prices, the client's list, the vehicle and the document.</summary>
    Public Sub New(sesion As ClsVariablesSesion, texto As String, multiple As Boolean, equipo As equipo, soloConStock As Boolean, a As Boolean, b As Boolean, deposito As Object,
                   mostrarPrecios As Boolean, lista_precio_id As Integer, vehiculo As vehiculo, comprobante As String)
        ' Passes no black list, so no unit is left out, and deposit id 0; the document text goes
        ' in as the filter.
        Me.New(Nothing, multiple, texto, soloConStock, deposito, mostrarPrecios, False, a, b, False, 0, vehiculo, False, False, equipo, lista_precio_id, False, False, comprobante, False)
    End Sub

    Private Sub Buscar()
        Dim conn = ClsVariablesSesion.Instancia.getConn, trn = ClsVariablesSesion.Instancia.getTrn
        ' The text is wrapped for LIKE on both sides; an empty box gives %% and lists everything.
        Dim t = "%" & txtBuscar.Text.Trim & "%"
        Dim filas As New List(Of Fila)
        ' Unsold units whose product code, description or serial number contain the text; isStock
        ' and the exclusion list are checked in code after the query.
        For Each ps In EntidadBase.FillList(Of producto_stk)("SELECT s.* FROM producto_stk s JOIN producto p ON p.id = s.producto_id WHERE s.vendido = 0 AND (p.cod_bar LIKE @p0 OR p.descripcion LIKE @p0 OR s.nro_serie LIKE @p0) ORDER BY p.descripcion, s.id", conn, trn, t)
            If _excluir.Contains(ps.id) OrElse Not ps.isStock Then Continue For
            filas.Add(New Fila With {.codigo = ps.Producto.cod_bar, .descripcion = ps.Producto.descripcion, .nro_serie = ps.nro_serie, .deposito = ps.vUltimoMovimiento.Deposito.nombre,
                                     .disponible = 1, .precio = If(ps.precio > 0, ps.precio, ps.Producto.precio), .Existencia = New npProductoExistencia(ps, 1)})
        Next
        ' Only products not counted by unit, one row per product and deposit with a positive
        ' quantity; serial numbers are not searched here. Product and deposit are loaded by id for
        ' each row.
        For Each pc In EntidadBase.FillList(Of producto_cantidad)("SELECT c.* FROM producto_cantidad c JOIN producto p ON p.id = c.producto_id WHERE p.es_producto_stk = 0 AND c.cantidad > 0 AND (p.cod_bar LIKE @p0 OR p.descripcion LIKE @p0) ORDER BY p.descripcion", conn, trn, t)
            Dim pr = EntidadBase.PorId(Of producto)(pc.producto_id)
            filas.Add(New Fila With {.codigo = pr.cod_bar, .descripcion = pr.descripcion, .nro_serie = "", .deposito = EntidadBase.PorId(Of deposito)(pc.deposito_id).nombre,
                                     .disponible = pc.cantidad, .precio = pr.precio, .Existencia = New npProductoExistencia(pc)})
        Next
        dgvExistencias.DataSource = filas
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim lst As New List(Of npProductoExistencia)
        ' For a quantity row the amount is asked, capped at the row's stock, whole or decimal per
        ' the parameter: with 7.5 available and decimals off, entering 3 sets cantidad to 3.
        ' Cancel or 0 drops just that row; units go with quantity 1.
        For Each r As DataGridViewRow In dgvExistencias.SelectedRows
            Dim f = CType(r.DataBoundItem, Fila)
            If f.Existencia.producto_stk_id = 0 Then
                Dim cant = ClsProductoExistencia.SolicitarCantidades(f.Existencia, If(ClsProductoCantidad.UsaProductoCantidadDecimales, "D", "I"), True, f.disponible, "Indique la cantidad:")
                If cant <= 0 Then Continue For
                f.Existencia.cantidad = cant
            End If
            lst.Add(f.Existencia)
        Next
        ' With nothing to return the dialog stays open and Tag is unchanged.
        If lst.Count = 0 Then Return
        Tag = lst
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
