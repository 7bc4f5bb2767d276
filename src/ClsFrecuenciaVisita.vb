' Fills WinForms combo boxes for a client branch and for a zone's driver and presales user, and
' saves a client branch or a zone inside a database transaction. Combo loading binds user lists
' filtered by role text from the shared active-users list, then preselects users named in the
' zone's visit-frequency entries. Both save overloads open a transaction on the session singleton,
' pass its connection and transaction to the entity's Update, and commit, handing back any
' exception instead of throwing it.
Imports modEntities
Imports modFunciones
Imports modEntities.npJsonFrecuenciaVisita

Public Class ClsFrecuenciaVisita

    Private _FrecuenciaVisita As npJsonFrecuenciaVisita.FrecuenciaVisitas

    Protected Friend Property FrecuenciaVisitas() As npJsonFrecuenciaVisita.FrecuenciaVisitas
        Get
            ' Each read replaces the backing field with a new instance, so a read returns a fresh
            ' object rather than one given to the setter.
            _FrecuenciaVisita = New npJsonFrecuenciaVisita.FrecuenciaVisitas
            Return _FrecuenciaVisita

        End Get
        Set(ByVal value As npJsonFrecuenciaVisita.FrecuenciaVisitas)
            _FrecuenciaVisita = value
        End Set
    End Property

    Protected Friend Sub CargarComboClienteSucursal(ByRef cbxClienteSucursal As ComboBox, listaClienteSucursal As List(Of cliente_sucursal))
        With cbxClienteSucursal
            .DataSource = listaClienteSucursal
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .AutoCompleteMode = AutoCompleteMode.Suggest
        End With
        FuncUtiles.cbxAjustaAncho(cbxClienteSucursal)
    End Sub

    Friend Sub CargarCombosRepartidorPreventista(ByRef comboRepartidor As ComboBox, ByRef comboPreventista As ComboBox, ByVal zonaEnUso As zona)
        Dim vPreventistaId As Integer = 0
        Dim vRepartidorId As Integer = 0
        Dim vFrecuenciaVisita As FrecuenciaVisitas
        ' Entries are only read when the zone carries JSON text; otherwise both ids stay 0 and
        ' nothing is preselected.
        If Not String.IsNullOrWhiteSpace(zonaEnUso.json) Then
            ' If several entries match a role, the last one in the list sets the id.
            For Each vFrecuenciaVisita In zonaEnUso.vListaFrecuenciaVisita.lstFrecuenciaVisitas
                If vFrecuenciaVisita.tipo.ToUpper.Contains("PREVENTISTA") Then
                    vPreventistaId = vFrecuenciaVisita.usuario_id
                End If
                If vFrecuenciaVisita.tipo.ToUpper.Contains("REPARTIDOR") Then
                    vRepartidorId = vFrecuenciaVisita.usuario_id
                End If
            Next

        End If

        With comboRepartidor
            .DataSource = ClsEnumerados.Instancia.lst_UsuariosActivos.FindAll(Function(x) x.vRoles.ToUpper.Contains("CHOFER"))
            .DisplayMember = "ApeyNom"
            .ValueMember = "id"
            .AutoCompleteMode = AutoCompleteMode.Suggest
        End With
        FuncUtiles.cbxAjustaAncho(comboRepartidor)

        With comboPreventista
            ' Only a seller whose id equals the zone's usuario_id is listed, so this combo holds
            ' at most the zone's own user.
            .DataSource = ClsEnumerados.Instancia.lst_UsuariosActivos.FindAll(Function(x) x.vRoles.ToUpper.Contains("VENDEDOR") AndAlso zonaEnUso.usuario_id = x.id)
            .DisplayMember = "ApeyNom"
            .ValueMember = "id"
            .AutoCompleteMode = AutoCompleteMode.Suggest
        End With
        FuncUtiles.cbxAjustaAncho(comboPreventista)

        ' Selection runs after DataSource is bound, since setting SelectedItem before binding has
        ' no list to select from; 0 means no entry was found.
        If vPreventistaId > 0 Then
            comboPreventista.SelectedItem = ClsEnumerados.Instancia.lst_UsuariosActivos.Find(Function(x) x.id = vPreventistaId)
        End If

        If vRepartidorId > 0 Then
            comboRepartidor.SelectedItem = ClsEnumerados.Instancia.lst_UsuariosActivos.Find(Function(x) x.id = vRepartidorId)
        End If
    End Sub

    Protected Friend Function guardar(ByVal clienteSucursal As cliente_sucursal) As Exception
        ' Nothing means success; the caller checks the returned exception instead of catching one.
        guardar = Nothing
        Try
            'guarda como una transaccion.
            ClsVariablesSesion.Instancia.IniciarTrn()
            With clienteSucursal
                .Update(ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
            End With

            'comiteo la transaccion.
            ClsVariablesSesion.Instancia.getTrn.Commit()
        Catch ex As Exception
            ' The exception is returned before rollback, so a failing rollback would throw out of
            ' this function.
            guardar = ex
            'reversion en todo momento de la transaccion.
            ClsVariablesSesion.Instancia.getTrn.Rollback()
        End Try
    End Function

    ''' <summary>
    ''' Same transactional pattern as the client-branch overload, applied to a zone.
    ''' </summary>
    Protected Friend Function guardar(ByVal zonaEnUso As zona) As Exception
        guardar = Nothing
        Try
            'guarda como una transaccion.
            ClsVariablesSesion.Instancia.IniciarTrn()
            With zonaEnUso
                .Update(ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
            End With

            'comiteo la transaccion.
            ClsVariablesSesion.Instancia.getTrn.Commit()
        Catch ex As Exception
            guardar = ex
            'reversion en todo momento de la transaccion.
            ClsVariablesSesion.Instancia.getTrn.Rollback()
        End Try
    End Function

End Class
