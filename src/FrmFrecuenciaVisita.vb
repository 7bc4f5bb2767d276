''' <summary>
''' A dialog that shows and edits the weekly visit days, Monday to Saturday, for two roles: presale
''' ("Preventista") and delivery ("Repartidor"). It works either on a client branch picked from a
''' combo or on a zone passed to the second constructor. On load it hides the header panel the
''' current mode does not use, fills the combos through cls, and copies the stored frequency entries
''' into the checkboxes. On accept it validates, and CargarJson rebuilds the entity's frequency list
''' from the screen. The entity's json is then regenerated, and if guardar is set, cls.guardar's
''' result decides whether the dialog closes with OK or shows the error.
''' </summary>
Public Class FrmFrecuenciaVisita

    ''' <summary>
    ''' Helper kept for the form's lifetime; it fills the combos, supplies the frequency records
    ''' built in CargarJson and persists the edited entity.
    ''' </summary>
    Private cls As New ClsFrecuenciaVisita
    Protected Friend Property listaClienteSucursal As List(Of modEntities.cliente_sucursal)

    ''' <summary>
    ''' Bandera para saber si se envia información para persistir en la Base de datos.
    ''' </summary>
    Protected Friend Property guardar As Boolean = True

    ''' <summary>
    ''' Assigned only by the zone constructor; in that mode it is the object whose frequency list is
    ''' read, rewritten and saved.
    ''' </summary>
    Protected Friend Property zonaEnUso As modEntities.zona

    ''' <summary>
    ''' Mode switch: True for the parameterless constructor, False for the zone constructor. It
    ''' decides the visible panel, the source object, which validators act and what gets saved.
    ''' </summary>
    Private frecuenciaVisitaClientes As Boolean = True

    ''' <summary>
    ''' Constructor para presentar el formulario de frecuencia de visitas para la pestaña de clientes
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Constructor para la pestaña de Repartidor y Preventista afectados a esta zona
    ''' </summary>
    ''' <param name="zonaActual">Zona logística</param>
    ''' <param name="persistir">Indica si la información se persiste en la Base de datos</param>
    Public Sub New(ByRef zonaActual As modEntities.zona, persistir As Boolean)
        InitializeComponent()
        ' The form keeps the same zona reference the caller passed, so edits made on accept reach
        ' the caller's object even when guardar is False.
        Me.zonaEnUso = zonaActual
        guardar = persistir
        frecuenciaVisitaClientes = False
    End Sub

    Private Sub FrmFrecuenciaVisita_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        modEstilos.ClsEstilo.AplicarEstilo(Me, modEntities.ClsVariablesSesion.Instancia)
        If frecuenciaVisitaClientes Then
            spcCabecera.Panel2Collapsed = True
        Else
            spcCabecera.Panel1Collapsed = True
        End If
        ' Combos are loaded before ActualizarFrecuenciaVisita because, in client mode, the
        ' checkboxes are filled from the branch currently selected.
        If frecuenciaVisitaClientes Then
            cls.CargarComboClienteSucursal(cbxClienteSucursal, Me.listaClienteSucursal)
            lblZonaDescripcion.Text = (CType(cbxClienteSucursal.SelectedItem, modEntities.cliente_sucursal)).vZonaNombre
        Else
            cls.CargarCombosRepartidorPreventista(cbxRepartidor, cbxPreventista, Me.zonaEnUso)
        End If

        ActualizarFrecuenciaVisita()
        Me.Text = "Frecuencia de Visitas"
    End Sub

    ''' <summary>
    ''' Uses an Object variable with late binding so one loop serves both cliente_sucursal and zona
    ''' through their vListaFrecuenciaVisita. Roles are matched by uppercasing tipo, so
    ''' "Preventista" and "Repartidor" as written by CargarJson both match. If two entries share a
    ''' role, the later one wins. A role with no entry leaves its checkboxes as they were.
    ''' </summary>
    Private Sub ActualizarFrecuenciaVisita()
        Dim objeto As Object = Nothing
        If frecuenciaVisitaClientes Then
            If cbxClienteSucursal.SelectedItem IsNot Nothing Then objeto = CType(cbxClienteSucursal.SelectedItem, modEntities.cliente_sucursal)
        Else
            objeto = Me.zonaEnUso
        End If
        If Not objeto Is Nothing Then
            With objeto
                For Each o In (.vListaFrecuenciaVisita.lstFrecuenciaVisitas)
                    If o.tipo.ToUpper.Contains("PREVENTISTA") Then
                        chkLunesPreventa.Checked = o.lunes
                        chkMartesPreventa.Checked = o.martes
                        chkMircolesPreventa.Checked = o.miercoles
                        chkJuevesPreventa.Checked = o.jueves
                        chkViernesPreventa.Checked = o.viernes
                        chkSabadoPreventa.Checked = o.sabado
                    End If

                    If o.tipo.ToUpper.Contains("REPARTIDOR") Then
                        chkLunesReparto.Checked = o.lunes
                        chkMartesReparto.Checked = o.martes
                        chkMiercolesReparto.Checked = o.miercoles
                        chkJuevesReparto.Checked = o.jueves
                        chkViernesReparto.Checked = o.viernes
                        chkSabadoReparto.Checked = o.sabado
                    End If
                Next
            End With
        End If
    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each new branch selection refreshes the zone label and reloads the checkboxes from that
    ''' branch's list.
    ''' </summary>
    Private Sub CbxClienteSucursal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxClienteSucursal.SelectedIndexChanged
        If Not cbxClienteSucursal.SelectedItem Is Nothing Then
            lblZonaDescripcion.Text = (CType(cbxClienteSucursal.SelectedItem, modEntities.cliente_sucursal)).vZonaNombre
            ActualizarFrecuenciaVisita()
        End If
    End Sub

    ''' <summary>
    ''' Handles cbxRepartidor despite its name and only acts in zone mode. Setting e.Cancel makes
    ''' ValidateChildren return False.
    ''' </summary>
    Private Sub CbxPreventista_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbxRepartidor.Validating
        If Not frecuenciaVisitaClientes Then
            If cbxRepartidor.SelectedItem Is Nothing Then
                ErrorProvider1.SetError(Me.cbxRepartidor, "Debe seleccionar un repartidor.")
                e.Cancel = True
                Exit Sub
            End If
            ErrorProvider1.SetError(Me.cbxRepartidor, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Handles cbxPreventista despite its name, with the same zone-mode-only rule.
    ''' </summary>
    Private Sub CbxRepartidor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbxPreventista.Validating
        If Not frecuenciaVisitaClientes Then
            If cbxPreventista.SelectedItem Is Nothing Then
                ErrorProvider1.SetError(Me.cbxPreventista, "Debe seleccionar un preventista.")
                e.Cancel = True
                Exit Sub
            End If
            ErrorProvider1.SetError(Me.cbxPreventista, Nothing)
        End If
    End Sub

    Private Sub CbxClienteSucursal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbxClienteSucursal.Validating
        If frecuenciaVisitaClientes Then
            If cbxClienteSucursal.SelectedItem Is Nothing Then
                ErrorProvider1.SetError(Me.cbxClienteSucursal, "Debe seleccionar una sucursal.")
                e.Cancel = True
                Exit Sub
            End If
            ErrorProvider1.SetError(Me.cbxClienteSucursal, Nothing)
        End If
    End Sub

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim repartidor = cbxRepartidor.SelectedValue
        ' ValidateChildren runs the Validating handlers above. Their mode checks mean only the
        ' combos relevant to the current mode can block acceptance.
        If Me.ValidateChildren() Then
            ' Must run before getJson so the serialized json reflects the checkboxes as the user
            ' left them.
            CargarJson()

            If frecuenciaVisitaClientes Then
                With CType(cbxClienteSucursal.SelectedItem, modEntities.cliente_sucursal)
                    .json = .vListaFrecuenciaVisita.getJson
                End With
            Else
                'Validamos que sea un repartidor
                If cbxRepartidor.SelectedValue > 0 Then
                    ' The driver id is only replaced when the selected value compares above zero;
                    ' otherwise the zone keeps its previous usuario_chofer_id.
                    zonaEnUso.usuario_chofer_id = cbxRepartidor.SelectedValue
                End If
                zonaEnUso.json = zonaEnUso.vListaFrecuenciaVisita.getJson
            End If

            ' When guardar is False, the edited entity stays in memory for the caller and the
            ' dialog just closes.
            If Me.guardar Then
                Dim ex As Exception = Nothing
                If frecuenciaVisitaClientes Then
                    ' cls.guardar reports failure by returning an Exception rather than throwing;
                    ' Nothing means the save succeeded.
                    ex = cls.guardar((CType(cbxClienteSucursal.SelectedItem, modEntities.cliente_sucursal)))
                Else
                    ex = cls.guardar(Me.zonaEnUso)
                End If

                If ex Is Nothing Then
                    ' Tag receives the branch combo's selected item in both modes, for the caller
                    ' to read after OK.
                    Me.Tag = (CType(cbxClienteSucursal.SelectedItem, modEntities.cliente_sucursal))
                    MessageBox.Show("La nueva frecuencia ha sido creada con éxito", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                Else
                    MessageBox.Show(ex.Message, "Contacte al administrador del sistema", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the entity's frequency list with exactly two records, Preventista then Repartidor,
    ''' each taken from cls.FrecuenciaVisitas. Each record gets the six day flags and the id
    ''' selected in the matching combo. Example: with only Monday and Thursday checked for presale,
    ''' the first record has lunes and jueves True and the rest False. In client mode with no branch
    ''' selected, nothing is changed.
    ''' </summary>
    Private Sub CargarJson()
        Dim objeto As Object = Nothing
        If frecuenciaVisitaClientes Then
            If Not cbxClienteSucursal.SelectedItem Is Nothing Then
                objeto = (CType(cbxClienteSucursal.SelectedItem, modEntities.cliente_sucursal)).vListaFrecuenciaVisita.lstFrecuenciaVisitas
            End If
        Else
            objeto = Me.zonaEnUso.vListaFrecuenciaVisita.lstFrecuenciaVisitas
        End If
        If Not objeto Is Nothing Then
            With objeto
                Dim frecuenciaPreventa As modEntities.npJsonFrecuenciaVisita.FrecuenciaVisitas = cls.FrecuenciaVisitas
                With frecuenciaPreventa
                    .tipo = "Preventista"
                    .lunes = chkLunesPreventa.Checked
                    .martes = chkMartesPreventa.Checked
                    .miercoles = chkMircolesPreventa.Checked
                    .jueves = chkJuevesPreventa.Checked
                    .viernes = chkViernesPreventa.Checked
                    .sabado = chkSabadoPreventa.Checked
                    .usuario_id = Me.cbxPreventista.SelectedValue
                End With
                ' Clearing before adding keeps the list at two entries, however many times the
                ' user presses accept.
                .clear()
                .Add(frecuenciaPreventa)
                Dim frecuenciaReparto As modEntities.npJsonFrecuenciaVisita.FrecuenciaVisitas = cls.FrecuenciaVisitas
                With frecuenciaReparto
                    .tipo = "Repartidor"
                    .lunes = chkLunesReparto.Checked
                    .martes = chkMartesReparto.Checked
                    .miercoles = chkMiercolesReparto.Checked
                    .jueves = chkJuevesReparto.Checked
                    .viernes = chkViernesReparto.Checked
                    .sabado = chkSabadoReparto.Checked
                    .usuario_id = Me.cbxRepartidor.SelectedValue
                End With
                .Add(frecuenciaReparto)
            End With
        End If
    End Sub
End Class
