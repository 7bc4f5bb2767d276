' Designer-side part of a Windows Forms form: it holds the form's component container, declares
' its controls and grid columns as fields, and releases the container when the form is disposed.
Imports modEntities
Imports modImagenes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPresupuestoEquipo
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's cleanup run even if disposing the container
        ' throws.
        Try
            ' The container is released only on an explicit Dispose, not during finalization, and
            ' only if it was created.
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
    ''' WithEvents lets Handles clauses bind event handlers automatically whenever one of these
    ''' fields is assigned.
    ''' </summary>
    Friend WithEvents btnAgregarDescuentos As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents LinkLblTelefono As LinkLabel
    Friend WithEvents colCantidad As DataGridViewTextBoxColumn
    Friend WithEvents colOT As DataGridViewImageColumn
    Friend WithEvents colCodigo As DataGridViewTextBoxColumn
    Friend WithEvents colDescripcion As DataGridViewTextBoxColumn
    Friend WithEvents colImporte As DataGridViewTextBoxColumn
    Friend WithEvents colDescuento As DataGridViewTextBoxColumn
    Friend WithEvents colSubTotal As DataGridViewTextBoxColumn
    Friend WithEvents dtpFechaVencimiento As DateTimePicker
    Friend WithEvents Label7 As Label
    Friend WithEvents btnFechaVencimiento As Button
    Friend WithEvents spcLineas As SplitContainer
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnAbajo As Button
    Friend WithEvents btnArriba As Button

End Class
