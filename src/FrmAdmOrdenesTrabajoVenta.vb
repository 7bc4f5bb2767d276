Imports modEntities
Imports modFunciones
Imports modVentas

''' <summary>
''' The orders screen the program opens: all the orders, or those of a client (where "Nueva OT" makes one), and the two jobs the base form leaves to
''' the form that derives from it: invoicing the selected orders (ClsFacturaVta.CargarFacturaOrdenesVehiculos, shown
''' for confirmation and saved with PersistirFacturaVenta) and e-mailing the order (ClsServicios' order e-mail).
''' </summary>
Public Class FrmAdmOrdenesTrabajoVenta
    Inherits FrmAdmOrdenesTrabajo

    Public Sub New()
        MyBase.New(True)
    End Sub

    Public Sub New(cliente As cliente)
        MyBase.New(cliente)
    End Sub

    ''' <summary>Invoices the selected orders: a test invoice (not conciliado) or not, to the orders' client or to another one.</summary>
    Protected Overrides Sub btnOrdFactura_Click(sender As Object, e As EventArgs)
        Dim prueba = sender Is btnOrdFactura_PruebaV OrElse sender Is btnOrdFacturaOtroCli_PruebaV
        Dim ordenes = dgvOTrabajo.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, orden)).ToList
        Dim msg = ""
        For Each o In ordenes
            If Not Cls.sePuedeFacturar(o, msg, 0) Then MessageBox.Show(msg & " OT Nro: " & o.nro_orden) : Return
        Next
        Dim otraEntidad As entidad = Nothing
        If sender Is btnOrdFacturaOtroCli OrElse sender Is btnOrdFacturaOtroCli_PruebaV Then
            Dim dlg As New modEntidad.DlgCliente
            If dlg.ShowDialog <> DialogResult.OK Then Return
            otraEntidad = CType(dlg.Tag, cliente)
        End If
        Dim fac As New ClsFacturaVta
        fac.lstOrden = ordenes
        fac.CargarFacturaOrdenesVehiculos(Not prueba, otraEntidad)
        Dim detalle = String.Join(vbNewLine, fac.Factura.lst_FacturaLinea.Select(Function(l) l.cantidad.ToString("0.##") & " x " & l.descripcion & ": " & l.v_Subtotal.ToString("c2"))) &
                      vbNewLine & "Total: " & fac.Factura.lst_FacturaLinea.Sum(Function(l) l.v_Subtotal).ToString("c2")
        Dim frm As New FrmConfirmar(If(prueba, "¿Genera la factura de prueba?", "¿Genera la factura?") & " " & fac.Factura.Entidad.ApeyNom, detalle, MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, False, False)
        If frm.ShowDialog <> DialogResult.Yes Then Return
        Try
            fac.PersistirFacturaVenta(False)
        Catch ex As Exception
            MessageBox.Show(My.Resources.ERROR_GUARDAR & vbNewLine & ex.Message, My.Resources.ATENCION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try
        MessageBox.Show(My.Resources.EXITO_GUARDAR, "Éxito")
        btnBuscar_Click(Nothing, Nothing)
    End Sub

    ''' <summary>Sends the order by e-mail with the ORDEN DE TRABAJO template, in the layout of the company's brand.</summary>
    Protected Overrides Sub btnEnviarMailOT_Click(sender As Object, e As EventArgs)
        Try
            If ClsVariablesSesion.Instancia.Empresa.marca = "LanmeNia" Then
                Cls.EnvairMailOTLanmeNia()
            Else
                Cls.ImprimirOrdenNortario(False, True, True)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Resources.ATENCION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
