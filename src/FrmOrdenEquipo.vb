' Declares the designer-managed controls of FrmOrdenEquipo, which are grid columns, a menu item, a
' split container, a panel and two buttons, and overrides Dispose to release the form's component
' container before base cleanup.
Imports modEntidad
Imports modEntities
Imports modStock
Imports modServicios
Imports modFunciones

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmOrdenEquipo
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees MyBase.Dispose still runs if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), and are
            ' skipped when the container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields let handlers attach through Handles clauses; reassigning a field rewires
    ''' those handlers.
    ''' </summary>
    Friend WithEvents btnModificarCantidad As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Image columns show pictures per row rather than editable text.
    ''' </summary>
    Friend WithEvents colProd As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colAnulado As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colCantidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCodigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colImporte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescuento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSubTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOrdenTrabajo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOrdenProducto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLstOT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLstOP As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The split container divides the form's area between its two panels.
    ''' </summary>
    Friend WithEvents spcLineas As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAbajo As System.Windows.Forms.Button
    Friend WithEvents btnArriba As System.Windows.Forms.Button

End Class
