' Declares the designer-side members of a Windows Forms form: menu items, buttons, a combo box and
' grid columns, plus a few plain fields for dates, colors, a font, a dialog form and an event.
' Dispose releases the designer's component container before handing off to the base form.
' Controls are declared WithEvents so that handler methods can attach to them through Handles
' clauses.
Imports modComunicacion
Imports modEstilos
Imports modEntidad
Imports modEntities
Imports modFunciones
Imports modPermisos
Imports modRecursos
Imports modReportes
Imports modServicios
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmAdmOrdenesTrabajo
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base form's Dispose run even if disposing the component container
        ' throws.
        Try
            ' Components are released only on an explicit dispose (disposing True), and the field
            ' is Nothing when the designer registered no components.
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
    ''' Assigning a new control to any WithEvents field detaches Handles-bound handlers from the old
    ''' control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents btnEnviarMensajeSupervisado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnVerFotos As System.Windows.Forms.Button
    Friend WithEvents btnRegenerarArchivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEnviarMailOT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSuperusuario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnLiberarStockBloqueado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnVerUbicacionDelVehiculo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEstadosEquipo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbxFechaCreacionOCompromiso As ComboBox
    Friend WithEvents colOrdImagenes As DataGridViewImageColumn
    Friend WithEvents colEstado As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn28 As DataGridViewTextBoxColumn
    Friend WithEvents colCompromiso As DataGridViewTextBoxColumn
    Friend WithEvents colOrdNro As DataGridViewTextBoxColumn
    Friend WithEvents colOrdSucursal As DataGridViewTextBoxColumn
    Friend WithEvents colVehiculo As DataGridViewTextBoxColumn
    Friend WithEvents colEquipo As DataGridViewTextBoxColumn
    Friend WithEvents colCliente As DataGridViewTextBoxColumn
    Friend WithEvents colClienteSucursal As DataGridViewTextBoxColumn
    Friend WithEvents colOrdTotal As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn32 As DataGridViewTextBoxColumn
    Friend WithEvents colOrdFactura As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn33 As DataGridViewTextBoxColumn
    Friend WithEvents colLinImagenes As DataGridViewImageColumn
    Friend WithEvents colCantidad As DataGridViewTextBoxColumn
    Friend WithEvents colCodigo As DataGridViewTextBoxColumn
    Friend WithEvents colDescripcion As DataGridViewTextBoxColumn
    Friend WithEvents colPresupuesto As DataGridViewTextBoxColumn
    Friend WithEvents colUsuario As DataGridViewTextBoxColumn
    Friend WithEvents colLinPrecio As DataGridViewTextBoxColumn
    Friend WithEvents colLinDescuento As DataGridViewTextBoxColumn
    Friend WithEvents colLinSubTotal As DataGridViewTextBoxColumn
    Friend WithEvents colOrdenTrabajo As DataGridViewTextBoxColumn
    Friend WithEvents colOrdenProducto As DataGridViewTextBoxColumn
    Friend WithEvents colLstOP As DataGridViewTextBoxColumn
    Friend WithEvents colLstOT As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Both dates hold Date.MinValue until some code assigns them.
    ''' </summary>
    Dim desde, hasta As Date
    ''' <summary>
    ''' Color is a structure, so all four hold Color.Empty until assigned.
    ''' </summary>
    Dim colFore, colBack, colSelFore, colSelBack As Color
    ''' <summary>
    ''' Protected lets derived forms reach this dialog form; it is Nothing until assigned.
    ''' </summary>
    Protected frmDialogos As FrmDialogos
    ''' <summary>
    ''' RaiseEvent on this event does nothing when no handler is subscribed.
    ''' </summary>
    Public Event RefreshNeeded As RefreshNeededEventHandler
    Dim fuente As Font

End Class
