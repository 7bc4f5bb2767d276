' Lets the user assign zones to a person and remove zones from a vendor. The shared ClsLogistica
' instance fills three binding sources (users, vendors, zones), and a fourth shows the zone list
' of the vendor chosen in cbxVendedores. The radio buttons pick which combo is active: rbtnConZona
' enables the vendor combo and its zone grid, and rbtnSinZona enables the user combo. Assign and
' delete set Cls.Zona and Cls.Usuario, call PersistirZonaUsuario, reload every source and refresh
' the zone grid. DataBindingComplete handlers enable each button only while its grid has rows.
Imports modEntities
Public Class FrmVendedorZona
    ''' <summary>
    ''' Zona and Usuario on this instance must be set before each PersistirZonaUsuario call.
    ''' </summary>
    Dim Cls As New ClsLogistica
    Dim bgsUsuario As New BindingSource
    Dim bgsVendedores As New BindingSource
    Dim bgsZonas As New BindingSource
    ''' <summary>
    ''' Receives the selected vendor's lst_Zona, or Nothing when no vendor applies.
    ''' </summary>
    Dim bgsZonasVededores As New BindingSource

    Private Sub FrmAdmLogistica_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        modEstilos.ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)
        ' Only the designer-defined columns are shown.
        dgvZonasVendedor.AutoGenerateColumns = False
        dgvZonas.AutoGenerateColumns = False

        ' The sources are loaded before the combos and grids are bound to them.
        Cls.CargarBindings(bgsUsuario, bgsVendedores, bgsZonas)

        With cbxUsuarios
            .DisplayMember = "AyN"
            .ValueMember = "id"
            .DataSource = bgsUsuario
        End With

        With cbxVendedores
            .DisplayMember = "AyN"
            .ValueMember = "id"
            .DataSource = bgsVendedores
        End With

        dgvZonasVendedor.DataSource = bgsZonasVededores

        dgvZonas.DataSource = bgsZonas
    End Sub

    Private Sub cbxVendedores_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxVendedores.SelectedIndexChanged
        If rbtnConZona.Checked AndAlso cbxVendedores.SelectedItem IsNot Nothing Then
            bgsZonasVededores.DataSource = CType(cbxVendedores.SelectedItem, usuario).lst_Zona
            lblZonasVendedor.Text = "Zonas del vendedor: " + CType(cbxVendedores.SelectedItem, usuario).AyN
        Else
            bgsZonasVededores.DataSource = Nothing
            lblZonasVendedor.Text = "Zonas del vendedor: "
        End If
        ' Forces dgvZonasVendedor to re-read the new list, which re-evaluates btnEliminar.
        bgsZonasVededores.ResetBindings(False)
    End Sub

    ''' <summary>
    ''' Handles both radio buttons, so one switch may run it twice. The call with Nothing arguments
    ''' refreshes the zone grid for the new mode.
    ''' </summary>
    Private Sub rbtnConZona_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnConZona.CheckedChanged, rbtnSinZona.CheckedChanged
        cbxUsuarios.Enabled = rbtnSinZona.Checked
        cbxVendedores.Enabled = rbtnConZona.Checked
        cbxVendedores_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub dgvZonas_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvZonas.DataBindingComplete
        If dgvZonas.RowCount > 0 Then
            btnAsignar.Enabled = True
        Else
            btnAsignar.Enabled = False
        End If
    End Sub

    Private Sub dgvZonasVendedor_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvZonasVendedor.DataBindingComplete
        If dgvZonasVendedor.RowCount > 0 Then
            btnEliminar.Enabled = True
        Else
            btnEliminar.Enabled = False
        End If
    End Sub

    Private Sub btnAsignar_Click(sender As Object, e As EventArgs) Handles btnAsignar.Click
        Cls.Zona = CType(dgvZonas.CurrentRow.DataBoundItem(), zona)

        If rbtnConZona.Checked Then
            Cls.Usuario = CType(cbxVendedores.SelectedItem, usuario)
        Else
            Cls.Usuario = CType(cbxUsuarios.SelectedItem, usuario)
        End If

        ' 'N' here and 'D' in btnEliminar_Click select the operation.
        Cls.PersistirZonaUsuario("N"c)
        ' Reloading makes the vendor's lst_Zona reflect the change before the grid is refreshed.
        Cls.CargarBindings(bgsUsuario, bgsVendedores, bgsZonas)
        cbxVendedores_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        Cls.Zona = CType(dgvZonasVendedor.CurrentRow.DataBoundItem(), zona)
        ' Removal always uses the vendor combo, because the zone grid is filled only in the
        ' rbtnConZona mode.
        Cls.Usuario = CType(cbxVendedores.SelectedItem, usuario)
        Cls.PersistirZonaUsuario("D"c)
        Cls.CargarBindings(bgsUsuario, bgsVendedores, bgsZonas)
        cbxVendedores_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub dgvZonas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvZonas.CellContentClick

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub

    Private Sub dgvZonasVendedor_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvZonasVendedor.CellContentClick

    End Sub

    Private Sub lblZonasVendedor_Click(sender As Object, e As EventArgs) Handles lblZonasVendedor.Click

    End Sub

    Private Sub gbxUsuarios_Enter(sender As Object, e As EventArgs) Handles gbxUsuarios.Enter

    End Sub
End Class
