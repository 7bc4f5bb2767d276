' Assigns zones to users and removes them from users. On load, Cls.CargarBindings fills the user,
' vendor and zone binding sources, and the two combos show "AyN" while keying on "id". While "con
' zona" is checked, the selected vendor's zones that are not dropped fill the vendor-zone grid.
' Both buttons load the selected zone and user into Cls and call PersistirZonaUsuario. They then
' reload the bindings and rebuild the vendor-zone grid.
Imports modEntities

Public Class FrmAdmLogistica
    ''' <summary>
    ''' Cls carries Zona and Usuario into PersistirZonaUsuario, so both must be set before each
    ''' call.
    ''' </summary>
    Private Cls As New ClsLogistica
    Private bgsUsuario As New BindingSource
    Private bgsVendedores As New BindingSource
    Private bgsZonas As New BindingSource
    ''' <summary>
    ''' This source is filled only from the selected vendor's own zone list, never by
    ''' CargarBindings.
    ''' </summary>
    Private bgsZonasVededores As New BindingSource

    Private Sub FrmAdmLogistica_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call modEstilos.ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)
        dgvZonasVendedor.AutoGenerateColumns = False
        dgvZonas.AutoGenerateColumns = False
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
        If rbtnConZona.Checked AndAlso Not cbxVendedores.SelectedItem Is Nothing Then
            ' FindAll builds a new list of the zones whose vEsBaja is False: a vendor with zone A
            ' active and zone B dropped shows only A.
            bgsZonasVededores.DataSource = DirectCast(cbxVendedores.SelectedItem, usuario).lst_Zona.FindAll(Function(x) Not x.vEsBaja)
            gbxZonasVendedor.Text = "Zonas del vendedor: " & DirectCast(DirectCast(cbxVendedores.SelectedItem, usuario), entidad).ApeyNom
        Else
            bgsZonasVededores.DataSource = Nothing
            gbxZonasVendedor.Text = "Zonas del vendedor: "
        End If
        ' The grid picks up the replaced list here, and its DataBindingComplete then sets
        ' btnEliminar.
        bgsZonasVededores.ResetBindings(False)
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so only the combo matching the checked option stays
    ''' enabled. Choosing "sin zona" clears the vendor-zone grid.
    ''' </summary>
    Private Sub rbtnConZona_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnConZona.CheckedChanged, rbtnSinZona.CheckedChanged
        cbxUsuarios.Enabled = rbtnSinZona.Checked
        cbxVendedores.Enabled = rbtnConZona.Checked
        cbxVendedores_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub dgvZonas_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvZonas.DataBindingComplete
        ' Assigning is offered only while at least one zone row is listed.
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
        Cls.Zona = CType(dgvZonas.CurrentRow.DataBoundItem, zona)
        If rbtnConZona.Checked Then
            Cls.Usuario = CType(cbxVendedores.SelectedItem, usuario)
        Else
            Cls.Usuario = CType(cbxUsuarios.SelectedItem, usuario)
        End If
        ' "N" marks an assignment and "D" a removal.
        Cls.PersistirZonaUsuario("N"c)
        Cls.CargarBindings(bgsUsuario, bgsVendedores, bgsZonas)
        ' This runs after the reload so the vendor-zone grid is rebuilt from the refreshed vendor
        ' list.
        cbxVendedores_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        Cls.Zona = CType(dgvZonasVendedor.CurrentRow.DataBoundItem, zona)
        ' Removal always takes the vendor combo, because only the vendor-zone grid lists assigned
        ' zones.
        Cls.Usuario = CType(cbxVendedores.SelectedItem, usuario)
        Cls.PersistirZonaUsuario("D"c)
        Cls.CargarBindings(bgsUsuario, bgsVendedores, bgsZonas)
        cbxVendedores_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub dgvZonas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvZonas.CellContentClick

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub dgvZonasVendedor_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvZonasVendedor.CellContentClick

    End Sub

    Private Sub lblZonasVendedor_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub gbxUsuarios_Enter(sender As Object, e As EventArgs) Handles gbxUsuarios.Enter

    End Sub
End Class
