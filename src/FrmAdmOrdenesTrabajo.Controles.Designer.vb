Partial Class FrmAdmOrdenesTrabajo
    Inherits System.Windows.Forms.Form

    Friend WithEvents tbcPestanias As System.Windows.Forms.TabControl
    Friend WithEvents spcPresupuestos As System.Windows.Forms.SplitContainer
    Friend WithEvents gbxOTrabajos As System.Windows.Forms.GroupBox
    Friend WithEvents gbxPresupLinea As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents tsOTrabajo As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAgregar As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btnOTNueva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsOTrabajo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnIniciarServicio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents dgvOTrabLinea As System.Windows.Forms.DataGridView
    Friend WithEvents btnIndicarMecanico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnFinalizarServicio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnModificar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsEstados As System.Windows.Forms.ToolStrip
    Friend WithEvents btnEstados As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents cmsOrdenLinea As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnQuitarMecanico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cbxSucursal As System.Windows.Forms.ComboBox
    Friend WithEvents btnSupervisarServicio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnVueltaAuto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnImprimirOrden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDeshacerEstado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOrdAdvertencia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOrdNuevaAdvertencia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOrdDialogos As System.Windows.Forms.Button
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents btnAsignarStock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAnular As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnOrdServicioAgil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkVerOrdenAnulados As System.Windows.Forms.CheckBox
    Friend WithEvents btnGenerarPresupuesto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnGarantias As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblSucursal As System.Windows.Forms.Label
    Public WithEvents tbpOTrabajos As System.Windows.Forms.TabPage
    Protected Friend WithEvents btnOpcionesFactura As System.Windows.Forms.ToolStripMenuItem
    Protected Friend WithEvents btnOrdFactura As System.Windows.Forms.ToolStripMenuItem
    Protected Friend WithEvents btnOrdFactura_PruebaV As System.Windows.Forms.ToolStripMenuItem
    Protected Friend WithEvents btnOrdFacturaOtroCli As System.Windows.Forms.ToolStripMenuItem
End Class
