Partial Class FrmOrdenEquipo
    Inherits System.Windows.Forms.Form

    Friend WithEvents spcTodo As SplitContainer
    Friend WithEvents Label8 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents btnTraerPresupuesto As Button
    Friend WithEvents btnCancelar As Button
    Friend WithEvents btnAceptar As Button
    Friend WithEvents cmsLineas As ContextMenuStrip
    Friend WithEvents btnProductoStk As ToolStripMenuItem
    Friend WithEvents gbxPresup As GroupBox
    Friend WithEvents lblFecha As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents gbxDatos As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lblCliente As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtObservaciones As TextBox
    Friend WithEvents lblTotal As Label
    Friend WithEvents lblTitTotal As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents dgvLineas As DataGridView
    Friend WithEvents erpAdvertencia As ErrorProvider
    Friend WithEvents lblNroOrden As Label
    Friend WithEvents btnQuitar As ToolStripMenuItem
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents btnModificarEquipo As Button
    Friend WithEvents dtpFechaFin As DateTimePicker
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents spcAgregarLinea As SplitContainer
    Friend WithEvents txtTrabajo As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnBuscarTrabajos As Button
    Friend WithEvents txtProducto As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btnBuscarProductoStk As Button
    Friend WithEvents btnAnularTrabajo As ToolStripMenuItem
    Friend WithEvents btnDescuento As ToolStripMenuItem
    Friend WithEvents btnRecargo As ToolStripMenuItem
    Friend WithEvents lklEstadoEquipo As LinkLabel
    Friend WithEvents pnlDatosCliente As Panel
    Friend WithEvents lblTitDatosCliente As Label
    Friend WithEvents tmrPresupuestos As Timer
    Friend WithEvents btnModificarPrecio As ToolStripMenuItem
    Friend WithEvents btnQuitarPromo As ToolStripMenuItem
    Friend WithEvents btnModificarDescripcion As ToolStripMenuItem
    Friend WithEvents btnModificarCliente As Button
    Friend WithEvents btnAgregarDescuentos As Button
    Friend WithEvents lblCantImagenesAdjuntadas As Label
    Friend WithEvents btnImportarFoto As Button
    Friend WithEvents lblEquipo As Label
    Friend WithEvents txtEquipo As TextBox
    Protected Friend WithEvents btnEstadoCuenta As Button
End Class
