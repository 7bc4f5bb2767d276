' Shows a Windows Forms dialog that creates or edits a trámite record held in one ClsTramite
' instance. The constructors seed that record as empty, as an existing trámite, or with a preset
' client. On load the form applies styles, hotkeys and a title, binds the type list, and calls
' CargarTramite, which copies the record into the controls and ends with MostrarCliente and
' MostrarBeneficiario. The two search buttons either clear a person or pick one through
' DlgCliente. Accept validates the controls, asks for confirmation, copies the controls back into
' the record, checks for a repeated number, and persists inside a transaction that is committed or
' rolled back.
Imports modEntities
Imports modEntidad

Public Class FrmTramite
    ''' <summary>
    ''' Every handler reads and writes the record through this instance's Tramite, and
    ''' ReiniciarPantalla replaces it.
    ''' </summary>
    Private Cls As New ClsTramite

    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub
    ''' <summary>
    ''' The given record is assigned as is, so its id decides whether the Load handler treats it as
    ''' stored or new.
    ''' </summary>
    Sub New(ByVal Tramite As tramite)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Tramite = Tramite
    End Sub
    ''' <summary>
    ''' Both the reference and the key are set: MostrarCliente reads the reference, and the key is
    ''' ready before the first save.
    ''' </summary>
    Sub New(ByVal Cliente As cliente)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Cls.Tramite.Cliente = Cliente
        Cls.Tramite.cliente_id = Cliente.id

    End Sub
    Private Sub FrmTramite_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim _ClsEstilos As New modEstilos.ClsEstilo(Nothing)
        _ClsEstilos.AplicarEstilo(Me, False)
        _ClsEstilos.AddHotKey(Me, btnBuscarCliente, "BUSCAR", "Buscar Cliente")
        _ClsEstilos.AddHotKey(Me, btnBuscarBeneficiario, "BUSCAR2", "Buscar Beneficiario")
        Me.Text = ""

        ' An id above zero marks a stored record; with id 7 and numero "123" the title becomes
        ' "Modificación de Trámite Nro.: 123", and with id 0 it is just "Trámite Nro.: " plus the
        ' number.
        If Cls.Tramite.id > 0 Then Me.Text = "Modificación de "
        Me.Text &= "Trámite Nro.: " & Cls.Tramite.numero

        '-- COMBO TIPOS
        cbxTipo.DataSource = modEntities.ClsEnumerados.Instancia.lst_TipoTramite

        '-- CARGAR LOS DATOS
        CargarTramite()

        btnBuscarCliente.Enabled = btnBuscarCliente.Enabled

        txtNroTramite.Select()

    End Sub
    Private Sub CargarTramite()

        With Cls.Tramite

            ' A stored record shows its own date and type and locks the number; a new one shows
            ' today's date and keeps the number editable.
            If .id > 0 Then
                lblFecha.Text = .fechahora.ToShortDateString
                txtNroTramite.Text = .numero
                txtNroTramite.Enabled = False
                ' This depends on the Load handler binding the type list before it calls
                ' CargarTramite.
                cbxTipo.SelectedItem = .tipo_tramite
            Else
                lblFecha.Text = ClsMain.FechaHoy
            End If

            txtObservaciones.Text = .observaciones

            MostrarCliente()

            MostrarBeneficiario()

        End With

    End Sub
#Region "CLIENTE"
    Private Sub MostrarCliente()

        ' One button serves both actions: with a client it shows the delete image and "Quitar
        ' Cliente", otherwise the search image; the label is bold only when a name is shown.
        If Cls.Tramite.Cliente.id > 0 Then
            btnBuscarCliente.Image = My.Resources.Resources.borrar
            tipCliente.SetToolTip(btnBuscarCliente, "Quitar Cliente")
            lblCliente.Text = Cls.Tramite.Cliente.ApeyNom
            lblCliente.Font = New Font(lblCliente.Font.FontFamily.Name, 8, FontStyle.Bold)
        Else
            btnBuscarCliente.Image = My.Resources.Resources.buscar
            tipCliente.SetToolTip(btnBuscarCliente, "Buscar Cliente")
            lblCliente.Text = "(Sin especificar)"
            lblCliente.Font = New Font(lblCliente.Font.FontFamily.Name, 8, FontStyle.Regular)
        End If

    End Sub
    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click

        ' The action follows the state MostrarCliente displayed: a present client is cleared by
        ' zeroing both key and reference, otherwise the picker opens.
        If Cls.Tramite.Cliente.id > 0 Then 'Borrar
            Cls.Tramite.cliente_id = 0
            Cls.Tramite.Cliente = Nothing
        Else 'buscar

            Dim DlgCliente As New DlgCliente
            If DlgCliente.ShowDialog = DialogResult.OK Then

                Dim _Cliente As New cliente
                ' DlgCliente returns the chosen client through its Tag; the record changes only on
                ' OK, and the dialog is disposed either way.
                _Cliente = CType(DlgCliente.Tag, cliente)
                Cls.Tramite.Cliente = _Cliente
            End If
            DlgCliente.Dispose()
        End If

        MostrarCliente()

    End Sub
#End Region

#Region "BENEFICIARIO"

    Private Sub MostrarBeneficiario()

        If Cls.Tramite.ClienteBeneficiario.id > 0 Then
            btnBuscarBeneficiario.Image = My.Resources.Resources.borrar
            tipBeneficiario.SetToolTip(btnBuscarBeneficiario, "Quitar Beneficiario")
            lblBeneficiario.Text = Cls.Tramite.ClienteBeneficiario.ApeyNom
            lblBeneficiario.Font = New Font(lblBeneficiario.Font.FontFamily.Name, 8, FontStyle.Bold)
        Else
            btnBuscarBeneficiario.Image = My.Resources.Resources.buscar
            tipBeneficiario.SetToolTip(btnBuscarBeneficiario, "Buscar Beneficiario")
            lblBeneficiario.Text = "(Sin especificar)"
            lblBeneficiario.Font = New Font(lblCliente.Font.FontFamily.Name, 8, FontStyle.Regular)
        End If

    End Sub
    Private Sub btnBuscarBeneficiario_Click(sender As Object, e As EventArgs) Handles btnBuscarBeneficiario.Click

        ' Same toggle as the client button, applied to the beneficiary key and reference.
        If Cls.Tramite.ClienteBeneficiario.id > 0 Then
            Cls.Tramite.cliente_beneficiario_id = 0
            Cls.Tramite.ClienteBeneficiario = Nothing
        Else

            Dim DlgCliente As New DlgCliente
            If DlgCliente.ShowDialog = DialogResult.OK Then

                Dim _Cliente As New cliente
                _Cliente = CType(DlgCliente.Tag, cliente)
                Cls.Tramite.ClienteBeneficiario = _Cliente
            End If
            DlgCliente.Dispose()
        End If

        MostrarBeneficiario()

    End Sub
#End Region

    ''' <summary>
    ''' These Validating handlers run inside ValidateChildren in btnAceptar_Click; cancelling makes
    ''' it return False, and the ErrorProvider message stays until a later check passes.
    ''' </summary>
    Private Sub btnBuscarCliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles btnBuscarCliente.Validating
        If Cls.Tramite.Cliente.id = 0 Then
            ErrorProvider1.SetError(sender, "Indique el Cliente")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(sender, Nothing)
        End If

    End Sub

    Private Sub btnBuscarBeneficiario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles btnBuscarBeneficiario.Validating
        If Cls.Tramite.ClienteBeneficiario.id = 0 Then
            ErrorProvider1.SetError(sender, "Indique el Beneficiario")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(sender, Nothing)
        End If

    End Sub

    Private Sub txtNroTramite_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtNroTramite.Validating

        If txtNroTramite.TextLength = 0 Then
            ErrorProvider1.SetError(sender, "Indique el Nro. de Siniestro")
            e.Cancel = True
        Else
            ErrorProvider1.SetError(sender, Nothing)
        End If

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        With Cls.Tramite

            ' ValidateChildren requires a client, a beneficiary and a non-empty number before any
            ' prompt appears.
            If ValidateChildren Then

                Dim result As DialogResult
                ' The default button is No, so pressing Enter does not save.
                result = MessageBox.Show(My.Resources.Resources.CONFIRMACION_GUARDAR, "Atención", MessageBoxButtons.YesNo, _
                                         MessageBoxIcon.None, MessageBoxDefaultButton.Button2)


                If result = DialogResult.Yes Then

                    ' Values are copied before the duplicate check because NroRepetido runs on the
                    ' updated record; the keys are taken from the shown people, and the timestamp
                    ' is reset on every save, edits included.
                    .numero = txtNroTramite.Text.Trim
                    .observaciones = txtObservaciones.Text
                    .cliente_id = .Cliente.id
                    .cliente_beneficiario_id = .ClienteBeneficiario.id
                    .fechahora = ClsMain.FechaHora
                    .tipo_tramite = cbxTipo.SelectedItem

                    ' A repeated number stops the save before any transaction opens and leaves the
                    ' form open, with the copied values still in the record.
                    If Cls.Tramite.NroRepetido Then
                        MessageBox.Show("El Cliente ya tiene un Nro de Siniestro con el número indicado, por favor verifique lo cargado.", _
                                       "Atención", _
                                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub

                    End If

                    Dim Exito As Boolean = False

                    ' The transaction opened here is reached through gettrn; persisting and
                    ' committing share one Try, so any failure rolls back, shows the error and
                    ' keeps the form open.
                    Cls.IniciarTrn()

                    Try
                        Cls.PersistirTramite()
                        Cls.gettrn.Commit()
                        Exito = True

                    Catch ex As Exception
                        Cls.gettrn.Rollback()
                        MessageBox.Show(My.Resources.Resources.ERROR_GUARDAR & vbNewLine & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try


                    ' Exito turns True only after the commit, so the caller gets OK only for a
                    ' saved record.
                    If Exito Then
                        MessageBox.Show(My.Resources.Resources.EXITO_GUARDAR & vbNewLine & "Trámite Nro: " & .numero, "Éxito", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Me.DialogResult = DialogResult.OK
                        Me.Close()
                    End If

                End If

            End If
        End With

    End Sub
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click

        Dim result As DialogResult
        ' Unlike the save prompt, Yes is the default here.
        result = MessageBox.Show("¿Está seguro de que desea salir?",
                                 "Atención",
                                 MessageBoxButtons.YesNo,
                                 MessageBoxIcon.None,
                                 MessageBoxDefaultButton.Button1)

        If result = DialogResult.Yes Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Replacing the instance and rerunning the Load handler reapplies styles and title and reloads
    ''' every field from an empty record.
    ''' </summary>
    Private Sub ReiniciarPantalla()

        Cls = New ClsTramite

        FrmTramite_Load(Me, New EventArgs)
    End Sub

End Class
