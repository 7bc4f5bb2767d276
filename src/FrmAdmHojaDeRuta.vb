' Declares the designer-held half of a Windows Forms form and releases its component container
' when the form is disposed. The fields cover grid columns, split and flow layout panels, a pair
' of date pickers in a shift panel, load buttons, a bag search box with a not-found label, and an
' error provider. Private date and font fields are also kept here. Option Strict Off permits late
' binding and implicit narrowing conversions throughout the file.
Option Strict Off
Imports modEntidad.ClsConsult
Imports modEstilos.ClsEstilo
Imports modEstilos

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmAdmHojaDeRuta
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets the rest of the class attach handlers through Handles clauses, and
    ''' assigning a new object to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents colVehiculo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUsuarioResp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlDesdeHasta As System.Windows.Forms.Panel
    Friend WithEvents pnlTurnos As System.Windows.Forms.Panel
    Friend WithEvents dtpTurnoDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpTurnoHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTurnos As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents colCargada As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colNroRemito As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNombCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDireccion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZonaRemito As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNroCodBolsa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCantBulto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNtoOE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDireccCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZonaCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCargado As System.Windows.Forms.DataGridViewImageColumn
    ''' <summary>
    ''' ErrorProvider draws an error icon with a tooltip beside whichever control it is given a
    ''' message for.
    ''' </summary>
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' Despite its prefix, btnIniciarCarga is a menu item, not a Button.
    ''' </summary>
    Friend WithEvents btnIniciarCarga As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnGuardarCarga As System.Windows.Forms.Button
    Friend WithEvents btnCancelarCarga As System.Windows.Forms.Button
    Friend WithEvents spcDetalleBulto As System.Windows.Forms.SplitContainer
    Friend WithEvents AlreroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubirHojaDeRutaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gbxBuscarBolsa As System.Windows.Forms.GroupBox
    Friend WithEvents txtBuscarBolsa As System.Windows.Forms.TextBox
    Friend WithEvents lblProdNoEncontrado As System.Windows.Forms.Label

    ''' <summary>
    ''' Date fields start at Date.MinValue until code assigns them.
    ''' </summary>
    Private desde As Date
    Private hasta As Date
    ''' <summary>
    ''' A class-level Dim is a private field; these fonts are not added to components, so the
    ''' Dispose below does not release them.
    ''' </summary>
    Dim fuente As Font
    Dim fuenteCabecera As Font

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes base disposal run even if disposing the container throws.
        Try
            ' The container is disposed only on explicit disposal, not from a finalizer, and is
            ' skipped when no container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal releases the window handle and the child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
