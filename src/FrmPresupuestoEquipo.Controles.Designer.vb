Partial Class FrmPresupuestoEquipo
    Inherits System.Windows.Forms.Form

    Friend WithEvents spcTodo As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvPresupuestoLinea As System.Windows.Forms.DataGridView
    Friend WithEvents gbxDatos As System.Windows.Forms.GroupBox
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents lblNroPresup As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblEquipo As System.Windows.Forms.Label
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarProductos As System.Windows.Forms.Button
    Friend WithEvents btnBuscarCliente As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmsLineas As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtEquipo As System.Windows.Forms.TextBox
    Friend WithEvents gbxPresup As System.Windows.Forms.GroupBox
    Friend WithEvents btnModificarEquipo As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnQuitarLinea As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents spcAgregarLinea As System.Windows.Forms.SplitContainer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarTrabajos As System.Windows.Forms.Button
    Friend WithEvents txtProducto As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnDescuento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblTitTotal As System.Windows.Forms.Label
    Friend WithEvents btnModificarDescripcion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRecargo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnQuitarPromo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAceptar As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents btnGenerarOrden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlDatosCliente As System.Windows.Forms.Panel
    Friend WithEvents lblTitDatosCliente As System.Windows.Forms.Label
    Friend WithEvents cbxFormaPago As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTrabajo As System.Windows.Forms.TextBox
    Friend WithEvents btnEstadoEquipo As System.Windows.Forms.Button
    Friend WithEvents btnModificarPrecio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents erpAdvertencia As ErrorProvider
    Friend WithEvents btnGenerarOrdenAgil As ToolStripMenuItem
    Friend WithEvents btnImagenes As Button
    Protected Friend WithEvents btnEstadoCuenta As Button
    Friend WithEvents btnModificarCliente As Button
End Class
