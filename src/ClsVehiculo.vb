' Holds one vehicle with its client, phone and service-state records, and turns them into database
' reads and writes through the connection and transaction inherited from ClsMain. Searches fill
' lstVehiculo, and the upcoming-service query fills the filtered state list.
' EnviarMensajesProximoServicio works only on lstSeleccionadosVehiculoEstado, so that list must be
' filled beforehand. Each entity's EstadoFila flag decides the write: "D" deletes, "N" inserts,
' "U" updates. VincularVehiculoCliente and Baja open and commit their own transaction, while
' PersistirVehiculo, PersistirVehiculoEstado and DarDeBaja write on whatever transaction is
' current.
Imports System.Windows.Forms
Imports modEntities
Imports modRecursos

Public Class ClsVehiculo
    Inherits ClsMain

#Region "Atributos"
    Dim _Vehiculo As vehiculo
    Dim _Cliente As cliente
    Dim _Telefono As telefono
    Dim _VehiculoEstado As vehiculo_estado

#End Region

#Region "Propiedades"
    ''' <summary>
    ''' Like the other properties here, the getter creates an empty instance on first read, or after
    ''' being set to Nothing, so a read never returns Nothing.
    ''' </summary>
    Public Property Vehiculo() As vehiculo
        Get
            If _Vehiculo Is Nothing Then _Vehiculo = New vehiculo
            Return _Vehiculo
        End Get
        Set(ByVal value As vehiculo)
            _Vehiculo = value
        End Set
    End Property
    Public Property Cliente() As cliente
        Get
            If _Cliente Is Nothing Then _Cliente = New cliente
            Return _Cliente
        End Get
        Set(ByVal value As cliente)
            _Cliente = value
        End Set
    End Property
    Public Property Telefono() As telefono
        Get
            If _Telefono Is Nothing Then _Telefono = New telefono
            Return _Telefono
        End Get
        Set(ByVal value As telefono)
            _Telefono = value
        End Set
    End Property
    Dim _lstFiltradosVehiculoEstado As List(Of vehiculo_estado)
    Public Property lstFiltradosVehiculoEstado() As List(Of vehiculo_estado)
        Get
            If _lstFiltradosVehiculoEstado Is Nothing Then _lstFiltradosVehiculoEstado = New List(Of vehiculo_estado)
            Return _lstFiltradosVehiculoEstado
        End Get
        Set(ByVal value As List(Of vehiculo_estado))
            _lstFiltradosVehiculoEstado = value
        End Set
    End Property
    Dim _lstSeleccionadosVehiculoEstado As List(Of vehiculo_estado)
    Public Property lstSeleccionadosVehiculoEstado() As List(Of vehiculo_estado)
        Get
            If _lstSeleccionadosVehiculoEstado Is Nothing Then _lstSeleccionadosVehiculoEstado = New List(Of vehiculo_estado)
            Return _lstSeleccionadosVehiculoEstado
        End Get
        Set(ByVal value As List(Of vehiculo_estado))
            _lstSeleccionadosVehiculoEstado = value
        End Set
    End Property
    ''' <summary>
    ''' Only "SI" and "NO" narrow the list: "SI" keeps entries with a notice and "NO" keeps those
    ''' without. "AMBOS" or any other text keeps every entry from the date range.
    ''' </summary>
    Public Sub CargarListaVehiculoProximoServicio(ByVal desde As Date, ByVal hasta As Date, Optional ByVal avisado As String = "AMBOS")
        _lstFiltradosVehiculoEstado = vehiculo_estado.FillListProximosServicios(desde, hasta)
        Select Case avisado
            Case "SI"
                _lstFiltradosVehiculoEstado = _lstFiltradosVehiculoEstado.FindAll(Function(x) x.v_TieneAviso)

            Case "NO"
                _lstFiltradosVehiculoEstado = _lstFiltradosVehiculoEstado.FindAll(Function(x) Not x.v_TieneAviso)

        End Select

    End Sub
    Public Property VehiculoEstado() As vehiculo_estado
        Get
            If _VehiculoEstado Is Nothing Then _VehiculoEstado = New vehiculo_estado
            Return _VehiculoEstado
        End Get
        Set(ByVal value As vehiculo_estado)
            _VehiculoEstado = value
        End Set
    End Property

#End Region

#Region "Listas Genericas"
    Dim _lstVehiculo As List(Of vehiculo)
    Public Property lstVehiculo() As List(Of vehiculo)
        Get
            If _lstVehiculo Is Nothing Then _lstVehiculo = New List(Of vehiculo)
            Return _lstVehiculo
        End Get
        Set(ByVal value As List(Of vehiculo))
            _lstVehiculo = value
        End Set
    End Property

#End Region


#Region " Métodos "
    ''' <summary>
    ''' A partial search is limited to the current client and skips the ids in lstBlackIds. An exact
    ''' search uses only the text and ignores both.
    ''' </summary>
    Public Sub CargarVehiculos(ByVal texto As String, Optional ByVal busquedaExacta As Boolean = False, Optional ByVal lstBlackIds As List(Of Integer) = Nothing)
        If busquedaExacta = False Then
            lstVehiculo = vehiculo.FillListbyFilter(getConn, texto, Cliente.id, lstBlackIds)
        Else
            lstVehiculo = vehiculo.FillListbyUnVehiculo(getConn, texto)
        End If
    End Sub
    ''' <summary>
    ''' No transaction is begun or committed here, so the caller must have one open on
    ''' getConn/gettrn.
    ''' </summary>
    Public Sub PersistirVehiculo()
        With Vehiculo
            Select Case .EstadoFila
                ' Client links are deleted before the vehicle row, so no link is left pointing at
                ' a deleted vehicle.
                Case "D"
                    For Each Item As cliente_vehiculo In .lstClienteVehiculo
                        Item.Delete(getConn, gettrn)
                    Next
                    .Delete(getConn, gettrn)
                Case Else
                    .InsertUpdate(getConn, gettrn)
                    'Pasé esta linea por acá para que se garantice la insercion.
                    If Cliente.id > 0 Then
                        ' A link is added only when the vehicle has none for this client, so
                        ' saving twice does not duplicate it. .id is read after InsertUpdate, so a
                        ' new vehicle already has its key.
                        If Not .lstClienteVehiculo.Exists(Function(x) x.cliente_id = Cliente.id) Then
                            Dim nuevoCliente_vehiculo As New cliente_vehiculo
                            nuevoCliente_vehiculo.cliente_id = Cliente.id
                            nuevoCliente_vehiculo.vehiculo_id = .id
                            nuevoCliente_vehiculo.Insert(getConn, gettrn)
                        End If
                    End If
            End Select
            ' Clearing the flag means a second call falls into the insert/update branch instead of
            ' repeating the same action.
            .EstadoFila = Nothing
        End With
    End Sub
    Public Sub PersistirVehiculoEstado(ByVal vehiculoEst As vehiculo_estado)
        With vehiculoEst
            ' The foreign key is copied from the attached vehicle just before the write, so it
            ' follows that vehicle's current id.
            .vehiculo_id = .Vehiculo.id
            Select Case .EstadoFila
                Case "D"
                    .Delete(getConn, gettrn)
                Case Else
                    .InsertUpdate(getConn, gettrn)
            End Select
            ' The vehicle's state list is dropped after the write, so the change does not sit
            ' beside stale entries.
            .Vehiculo.lstVehiculoEstado = Nothing
        End With
    End Sub
    ''' <summary>
    ''' Both ids must already be positive, otherwise the method throws. When
    ''' darDeBajaRestoDeLosClientes is set, the vehicle's other client links are retired in the same
    ''' transaction.
    ''' </summary>
    Public Sub VincularVehiculoCliente(ByVal darDeBajaRestoDeLosClientes As Boolean)

        Try
            If Cliente.id > 0 AndAlso Vehiculo.id > 0 Then
                Dim biw As New cliente_vehiculo
                Dim lstCliente_vehiculo As New List(Of cliente_vehiculo)
                lstCliente_vehiculo = cliente_vehiculo.FillListByCliente(Cliente.id, getConn)

                biw = New cliente_vehiculo
                ' An active link for this client and vehicle is a duplicate, so the method stops
                ' before opening a transaction.
                If lstCliente_vehiculo.Count > 0 AndAlso lstCliente_vehiculo.Find(Function(x) x.vehiculo_id = Vehiculo.id) IsNot Nothing AndAlso lstCliente_vehiculo.Find(Function(x) x.vehiculo_id = Vehiculo.id).vDadoDeBaja = False Then
                    Throw New Exception("Error, puede ser que la vinculación ya exista y esté activa")
                End If
                ' A retired link is reused rather than duplicated. Resetting baja to its type's
                ' default value marks it active again, and "U" routes it to Update.
                If lstCliente_vehiculo.Count > 0 AndAlso lstCliente_vehiculo.Find(Function(x) x.vehiculo_id = Vehiculo.id) IsNot Nothing AndAlso lstCliente_vehiculo.Find(Function(x) x.vehiculo_id = Vehiculo.id).vDadoDeBaja = True Then
                    biw = lstCliente_vehiculo.Find(Function(x) x.vehiculo_id = Vehiculo.id)
                    biw.baja = dbCOLUMNS.getDefaultValue(biw.baja.GetType)
                    biw.EstadoFila = "U"
                Else
                    ' Otherwise a fresh link is built, stamped with the session time and flagged
                    ' "N" for Insert.
                    biw.alta = ClsVariablesSesion.Instancia.FechaHora
                    biw.Cliente = Cliente
                    biw.cliente_id = Cliente.id
                    biw.EstadoFila = "N"
                    biw.Vehiculo = Vehiculo
                    biw.vehiculo_id = Vehiculo.id
                End If

                If biw.cliente_id > 0 AndAlso biw.vehiculo_id > 0 Then
                    IniciarTrn()
                    Try
                        Select Case biw.EstadoFila
                            Case "N"
                                biw.Insert(Me.getConn, Me.gettrn)
                            Case Else
                                biw.Update(Me.getConn, Me.gettrn)

                        End Select

                        ' DarDeBaja runs on this same transaction, so the reactivation and the
                        ' retirements commit or roll back together.
                        If darDeBajaRestoDeLosClientes = True Then
                            DarDeBaja(Vehiculo.lstClienteVehiculo.FindAll(Function(x) x.cliente_id <> biw.cliente_id))
                        End If

                        Me.gettrn.Commit()

                        ' Cleared after commit so the vehicle's link list does not keep the
                        ' pre-change state.
                        Vehiculo.lstClienteVehiculo = Nothing
                    Catch ex As Exception
                        gettrn.Rollback()
                        Throw ex
                    End Try

                End If

            Else
                Throw New Exception("Error, identificador cero." & vbCrLf & "Comuníquese con el proveedor del servicio")

            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Only a vehicle flagged "D" is accepted, otherwise the method throws and the transaction
    ''' opened here is rolled back. A logical removal stamps today's date on every client link and
    ''' sets activo to False. A physical removal deletes the links and then the vehicle.
    ''' </summary>
    Public Sub Baja(ByVal baja_logica As Boolean)
        IniciarTrn()
        Try
            With Vehiculo
                If .EstadoFila <> "D" Then
                    Throw New Exception("Error en la instanciación del objeto")
                ElseIf baja_logica = True Then
                    For Each item As cliente_vehiculo In .lstClienteVehiculo
                        item.baja = FechaHoy
                        item.Update(getConn, gettrn)
                    Next
                    .activo = False
                    .Update(getConn, gettrn)
                Else
                    ' Links go first, matching the delete order in PersistirVehiculo.
                    For Each item As cliente_vehiculo In .lstClienteVehiculo
                        item.Delete(getConn, gettrn)
                    Next
                    .Delete(getConn, gettrn)

                End If
            End With
            gettrn.Commit()
        Catch ex As Exception
            gettrn.Rollback()
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Uses the caller's transaction. Only links whose baja still holds the default value get
    ''' FechaHora, so an already retired link keeps its original date.
    ''' </summary>
    Public Sub DarDeBaja(ByVal lstClienteVehiculo As List(Of cliente_vehiculo))
        For Each item As cliente_vehiculo In lstClienteVehiculo
            If item.baja = dbCOLUMNS.getDefaultValue(item.baja.GetType) Then
                item.baja = FechaHora
                item.EstadoFila = "U"
                item.Update(getConn, gettrn)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Only "SI"/"SMS" style input matters: any tipo_mensaje other than "SMS" does nothing at all.
    ''' </summary>
    Public Sub EnviarMensajesProximoServicio(ByVal tipo_mensaje As String)
        If tipo_mensaje = "SMS" Then
            For Each vehEst As vehiculo_estado In lstSeleccionadosVehiculoEstado
                Dim lstTel As List(Of telefono)
                lstTel = vehEst.vCliente.lst_Telefono
                ' A phone marked as the default for messages wins, and its area code and number
                ' are joined into one dialable string.
                If lstTel.Exists(Function(x) x.v_es_mensajes_default) Then
                    Dim telDefault As telefono = lstTel.Find(Function(x) x.v_es_mensajes_default)
                    vehEst.v_TelefonoDepurado = telDefault.cod_area & telDefault.numero
                Else
                    ' With no default phone, the user picks one in a dialog. Cancelling leaves
                    ' v_TelefonoDepurado as it was, so that entry may be dropped by the filter
                    ' below.
                    Dim FSelTelefono As New modWebServices.FrmTelefonoSeleccion(lstTel, vehEst.vCliente.Entidad, False)
                    modEstilos.ClsEstilo.AplicarEstilo(FSelTelefono, ClsVariablesSesion.Instancia)
                    If FSelTelefono.ShowDialog = DialogResult.OK Then
                        Dim Tel As String = CStr(FSelTelefono.Tag)
                        vehEst.v_TelefonoDepurado = Tel
                    End If
                    FSelTelefono.Dispose()
                End If
            Next

            Dim lstLine As List(Of vehiculo_estado)
            ' Only entries that ended up with a phone number are sent. If none qualify, nothing is
            ' written and an exception is raised.
            lstLine = lstSeleccionadosVehiculoEstado.FindAll(Function(t) CStr(t.v_TelefonoDepurado) <> "")
            Try

                If lstLine.Count = 0 Then
                    Throw New Exception("No se enviaron SMS porque no se encontraron teléfonos cargados correctamente.")
                Else

                    Dim msges As New modWebServices.ClsMensajes

                    Dim sal As New salutacion()
                    With sal
                        .empresa_id = ClsVariablesSesion.Instancia.Empresa.id
                        .usuario_id = ClsVariablesSesion.Instancia.Usuario.id
                        ' The "AVISO PROXIMO SERVICIO" category is created on first use, and after
                        ' that the cached one is reused. The header row covers today only.
                        If Not ClsEnumerados.Instancia.lst_Salutacion_categoria.Exists(Function(x) x.descripcion = "AVISO PROXIMO SERVICIO") Then
                            Dim sal_cat As New salutacion_categoria()
                            With sal_cat
                                .descripcion = "AVISO PROXIMO SERVICIO"
                            End With
                            .salutacion_categoria_id = sal_cat.Insert(getConn, gettrn)
                        Else
                            .salutacion_categoria_id = ClsEnumerados.Instancia.lst_Salutacion_categoria.Find(Function(x) x.descripcion = "AVISO PROXIMO SERVICIO").id
                        End If

                        .fecha_desde = FechaHoy
                        .fecha_hasta = FechaHoy
                        .id = .Insert(getConn, gettrn)
                    End With
                    Dim cont As Integer = 1
                    For Each vehEst As vehiculo_estado In lstLine
                        Dim texto As String = msges.TextoMensajeProximoServicio(vehEst.Vehiculo)
                        If msges.EnviarMensaje(vehEst.v_TelefonoDepurado, texto, CStr(vehEst.id)) = "OK" Then
                            Dim salLin As New salutacion_linea
                            salLin.salutacion_id = sal.id
                            salLin.cliente_id = vehEst.vCliente.id
                            salLin.fecha_salutacion = FechaHoy
                            salLin.vehiculo_estado_id = vehEst.id
                            salLin.numero = cont
                            salLin.Insert(getConn, gettrn)
                            cont += 1
                            ' "E" marks an entry as sent, and the count check below compares it
                            ' with the attempted entries.
                            vehEst.EstadoFila = "E"
                        Else
                            vehEst.EstadoFila = Nothing
                        End If
                    Next
                End If
                ' With four entries attempted and three marked "E", the counts differ and the user
                ' is told to check the phones. The rows already inserted stay.
                If lstLine.Count <> lstLine.FindAll(Function(t) t.EstadoFila = "E").Count Then
                    MessageBox.Show("Es Posible que No Se Hayan Enviados algunos SMS, Revisar los Teléfonos de los Clientes Seleccionados por favor.", "Revisar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                ' Any failure is rethrown as a plain Exception carrying only the original message.
                Throw New Exception(ex.Message)
            End Try
        End If
    End Sub
#End Region

End Class
