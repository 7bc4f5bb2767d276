' A modal dialog that asks for the quantity to credit on an invoice line, a reason, optionally a
' sales warehouse, and a package count for products measured by weight. Either constructor decides
' whether decimals are allowed and whether the package spinner is shown. The Load event then fills
' the controls. Accept validates the input and copies the choices into Cls.CredDebito. It stores
' that object in Tag and closes with OK, while Cancel clears Tag, so callers read Tag only after
' an OK result.
Imports modEntities
Imports modFunciones

Public Class FrmNotaCreditoCantidad
    Dim Cls As New ClsLogistica
    Dim elegirDeposito As Boolean
    Dim PermiteIngresarDecimal As Boolean
    Dim CantidadDecimales As String
    Dim ProductoPeso As Boolean
    Dim permitirSeleccCantidad As Boolean = True

    Dim cantRemanente As Decimal
    Dim Linea As factura_linea
    <Obsolete("debe usarse el otro constructor")>
    Public Sub New(ByVal CredDeb As cred_deb, Optional ByVal elegirDep As Boolean = False)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.CredDebito = CredDeb
        Linea = CredDeb.Cred_Deb_Linea

        elegirDeposito = elegirDep
        CantidadDecimales = cfg_Configuracion.Param_PRODUCTO_CANTIDAD_CON_DECIMALES
        ProductoPeso = If(Cls.CredDebito.Cred_Deb_Linea.Producto.magnitud = "PESO", True, False)

        ' A setting other than "SI" or "NO" leaves PermiteIngresarDecimal at its default False.
        ' For example, "NO" with a PESO product still gives True.
        If CantidadDecimales.Equals("SI") Then
            PermiteIngresarDecimal = True
        ElseIf CantidadDecimales.Equals("NO") Then
            If ProductoPeso Then
                PermiteIngresarDecimal = True
            Else
                PermiteIngresarDecimal = False
            End If
        End If
        If ProductoPeso Then
            lblBultos.Visible = True
            numBultos.Visible = True
            Dim bultos As String = Cls.CredDebito.Cred_Deb_Linea.getAdicional("bultos")
            ' The "bultos" string stored on the line is implicitly converted to the spinner's
            ' Decimal maximum, so it must hold a number of at least 1.
            numBultos.Maximum = bultos
            numBultos.Minimum = 1

        Else
            lblBultos.Visible = False
            numBultos.Visible = False
        End If
    End Sub
   
    ''' <summary>
    ''' Here the remaining quantity is shown as the starting value. Passing seleccionarCantidad as
    ''' False locks the quantity box.
    ''' </summary>
    Public Sub New(ByVal cantRemanente As Decimal, ByVal factLinea As factura_linea, Optional ByVal elegirDep As Boolean = False, Optional ByVal seleccionarCantidad As Boolean = True)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.cantRemanente = cantRemanente
        Linea = factLinea
        elegirDeposito = elegirDep
        permitirSeleccCantidad = seleccionarCantidad
        CantidadDecimales = cfg_Configuracion.Param_PRODUCTO_CANTIDAD_CON_DECIMALES
        ProductoPeso = If(Linea.Producto.magnitud = "PESO", True, False)

        If CantidadDecimales.Equals("SI") Then
            PermiteIngresarDecimal = True
        ElseIf CantidadDecimales.Equals("NO") Then
            If ProductoPeso Then
                PermiteIngresarDecimal = True
            Else
                PermiteIngresarDecimal = False
            End If
        End If
        If ProductoPeso Then
            lblBultos.Visible = True
            numBultos.Visible = True
            Dim bultos As String = Linea.getAdicional("bultos")
            numBultos.Maximum = bultos
            numBultos.Minimum = 1

        Else
            lblBultos.Visible = False
            numBultos.Visible = False
        End If
    End Sub

    Private Sub FrmNotaCreditoCantidad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtCantidad.Text = cantRemanente
        txtCantidad.Enabled = permitirSeleccCantidad
        lblDescripcion.Text = "(" & Linea.cod_bar & ") " & Linea.descripcion
        With cbxMotivo
            .DisplayMember = "Descripcion"
            .ValueMember = "id"
            .DataSource = ClsEnumerados.Instancia.lstCaracteristica.FindAll(Function(x) x.tipo.Contains("MOTIVO NOTA DE CREDITO"))
            ' This second assignment replaces the first, leaving only reasons not marked as
            ' withdrawn, sorted by orden.
            .DataSource = ClsEnumerados.Instancia.lstCaracteristica.Where(Function(x) x.tipo.Contains("MOTIVO NOTA DE CREDITO") And x.baja = False).OrderBy(Function(x) x.orden).ToList
        End With
        If elegirDeposito Then
            With cbxDeposito
                .DisplayMember = "nombre"
                .ValueMember = "id"
                ' Only warehouses whose sector type is VENTA are offered.
                .DataSource = ClsEnumerados.Instancia.lst_DepositoSucursal.Where(Function(x) x.vSectorTipo = "VENTA").ToList
            End With
        Else
            lblDeposito.Visible = False
            cbxDeposito.Visible = False
        End If
        txtCantidad.SelectAll()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Linea is set by both constructors, and this fallback reads it from the credit/debit
        ' object if it is still empty.
        If Linea Is Nothing Then
            Linea = Cls.CredDebito.Cred_Deb_Linea
        End If

        '---Validamos
        Dim msgError As String = ""
        If txtCantidad.Text.Trim = "" Then
            msgError = " - No ingreso Cantidad." & vbNewLine
        ElseIf PermiteIngresarDecimal AndAlso CDec(txtCantidad.Text) > Linea.cantidad Then
            msgError = " - La cantidad ingresada es incorrecta." & vbNewLine
        ElseIf Not PermiteIngresarDecimal AndAlso CInt(txtCantidad.Text) > Linea.cantidad Then
            msgError = " - La cantidad ingresada es incorrecta." & vbNewLine
        End If

        If cbxMotivo.SelectedItem Is Nothing OrElse cbxMotivo.SelectedIndex = -1 Then
            msgError = msgError & ("No selecciono un motivo.")
        End If

        If msgError.Trim() <> "" Then
            MessageBox.Show("SURGIERON LOS SIGUIENTES ERRORES: " & vbNewLine & msgError, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        'Asignar los datos
        Cls.CredDebito.Cred_Deb_Linea = Linea.Clone
        Cls.CredDebito.Cred_Deb_Linea.cantidad = txtCantidad.Text
        ' The warehouse is only overridden when the combo was offered and a positive id is
        ' selected; otherwise the line keeps its own v_deposito_id.
        If cbxDeposito.Visible AndAlso cbxDeposito.SelectedValue > 0 Then
            Cls.CredDebito.Cred_Deb_Linea.v_deposito_id = cbxDeposito.SelectedValue
        End If
        ' The reason's visible text becomes the observations and its id the characteristic.
        Cls.CredDebito.observaciones = cbxMotivo.Text
        Cls.CredDebito.caracteristica_id = cbxMotivo.SelectedValue

        If ProductoPeso Then
            Dim num As Decimal = numBultos.Value
            ' The chosen package count is stored back on the line under the same "bultos" key that
            ' set the spinner's maximum.
            Cls.CredDebito.Cred_Deb_Linea.setAdicional("bultos", num)
        End If
        Me.Tag = Cls.CredDebito
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Tag = Nothing
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub tbxCantidad_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidad.KeyPress
        If PermiteIngresarDecimal Then
            ' The allowed decimal places follow the scale of the cantidad column in factura_linea.
            ' Integer mode instead passes True with 2.
            Dim NumeroDeDecimales = dbCOLUMNS.getNumericScale("factura_linea", "cantidad")
            e.KeyChar = FuncUtiles.contDecimal(sender, e.KeyChar, False, NumeroDeDecimales)
        Else
            e.KeyChar = FuncUtiles.contDecimal(sender, e.KeyChar, True, 2)
        End If
    End Sub
End Class
