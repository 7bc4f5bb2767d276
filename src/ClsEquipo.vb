' Holds the working state for equipment screens (the current equipo, cliente and equipo_estado,
' plus filtered, selected and loaded lists) and writes it to the database through the entity
' classes. Read accessors create empty objects or lists on demand, so callers never get Nothing
' back. PersistirEquipo, Baja, PersistirEquipoEstado and DarDeBaja write through getConn/gettrn
' but never begin, commit or roll back a transaction, so that is left to the caller.
' VincularEquipoCliente is the one method that opens and closes its own transaction.
' EnviarMensajesProximoServicio works on lstSeleccionadosEquipoEstado, which a screen fills after
' CargarListaEquipoProximoServicio.
Imports System.Windows.Forms
Imports modEntities
Imports modEntities.ClsEnumerados
Imports modEntities.ClsVariablesSesion
Imports modWebServices

Public Class ClsEquipo
    Inherits ClsMain

#Region "Propiedades"
    Private _Equipo As equipo
    Private _Cliente As cliente
    Private _EquipoEstado As equipo_estado

    Private _lstFiltradosEquipoEstado As List(Of equipo_estado)
    Private _lstSeleccionadosEquipoEstado As List(Of equipo_estado)
    Private _configuracionFormulario As String
    Private _ConfiguracionForm As formulario_configuracion

    Private _lstEquipo As List(Of equipo)

    ''' <summary>
    ''' Untyped, so it returns Object. The JSON is read from the form configuration once and cached,
    ''' so later changes to that configuration are not reflected here.
    ''' </summary>
    Public ReadOnly Property configuracionFormulario
        Get
            If _configuracionFormulario Is Nothing Then
                _configuracionFormulario = ConfiguracionFormEquipoEstado.json
            End If
            Return _configuracionFormulario
        End Get
    End Property

    Public Property Equipo() As equipo
        Get
            If _Equipo Is Nothing Then
                _Equipo = New equipo
            End If
            Return _Equipo
        End Get
        Set(ByVal value As equipo)
            _Equipo = value
        End Set
    End Property

    Public Property Cliente() As cliente
        Get
            If _Cliente Is Nothing Then
                _Cliente = New cliente
            End If
            Return _Cliente
        End Get
        Set(ByVal value As cliente)
            _Cliente = value
        End Set
    End Property

    Public Property EquipoEstado() As equipo_estado
        Get
            If _EquipoEstado Is Nothing Then
                _EquipoEstado = New equipo_estado
            End If
            Return _EquipoEstado
        End Get
        Set(ByVal value As equipo_estado)
            _EquipoEstado = value
        End Set
    End Property

    Private Property ConfiguracionFormEquipoEstado() As formulario_configuracion
        Get
            ' Loads the configuration on first access. CargarConfiguracionEquipoEstado always
            ' assigns an object, so this getter does not return Nothing after loading.
            If _ConfiguracionForm Is Nothing Then CargarConfiguracionEquipoEstado()
            Return _ConfiguracionForm
        End Get
        Set(ByVal value As formulario_configuracion)
            _ConfiguracionForm = value
        End Set
    End Property

#End Region

    Private Sub CargarConfiguracionEquipoEstado()
        ' An empty configuration is assigned first so the property still holds an object when no
        ' entry matches.
        ConfiguracionFormEquipoEstado = New formulario_configuracion()
        ' The form name is compared after Trim and ToUpper, so an entry named " frmequipoestado"
        ' also matches.
        Dim resultado = ClsEnumerados.Instancia.lstFormularioConfiguracion.Find(Function(x) x.nombre_form.Trim.ToUpper = "FrmEquipoEstado".Trim.ToUpper)
        If Not resultado Is Nothing Then
            ConfiguracionFormEquipoEstado = resultado
        End If
    End Sub

    ''' <summary>
    ''' Any avisado value other than exactly "SI" or "NO" keeps the whole list, including the
    ''' default "AMBOS" and a lowercase "si". The list is replaced, not merged.
    ''' </summary>
    Public Sub CargarListaEquipoProximoServicio(ByVal desde As Date, ByVal hasta As Date, Optional ByVal avisado As String = "AMBOS")
        _lstFiltradosEquipoEstado = equipo_estado.FillListProximosServicios(desde, hasta)
        Select Case avisado
            Case "SI"
                _lstFiltradosEquipoEstado = _lstFiltradosEquipoEstado.FindAll(Function(x) x.v_TieneAviso = True)
            Case "NO"
                _lstFiltradosEquipoEstado = _lstFiltradosEquipoEstado.FindAll(Function(x) x.v_TieneAviso = False)
        End Select
    End Sub

    Public Property lstFiltradosEquipoEstado() As List(Of equipo_estado)
        Get
            If _lstFiltradosEquipoEstado Is Nothing Then
                _lstFiltradosEquipoEstado = New List(Of equipo_estado)
            End If
            Return _lstFiltradosEquipoEstado
        End Get
        Set(ByVal value As List(Of equipo_estado))
            _lstFiltradosEquipoEstado = value
        End Set
    End Property

    Public Property lstSeleccionadosEquipoEstado() As List(Of equipo_estado)
        Get
            If _lstSeleccionadosEquipoEstado Is Nothing Then
                _lstSeleccionadosEquipoEstado = New List(Of equipo_estado)
            End If
            Return _lstSeleccionadosEquipoEstado
        End Get
        Set(ByVal value As List(Of equipo_estado))
            _lstSeleccionadosEquipoEstado = value
        End Set
    End Property

    Public Property lstEquipo() As List(Of equipo)
        Get
            If _lstEquipo Is Nothing Then
                _lstEquipo = New List(Of equipo)
            End If
            Return _lstEquipo
        End Get
        Set(ByVal value As List(Of equipo))
            _lstEquipo = value
        End Set
    End Property

    Public Sub CargarEquipo(ByVal texto As String)
        ' Filters by the current Cliente.id. If no cliente was set, the getter supplies a new
        ' empty cliente and its default id is used.
        lstEquipo = equipo.FillListbyFilter(getConn, texto, Cliente.id)
    End Sub

    Public Sub CargarLstEquipo()
        lstEquipo = equipo.FillList(getConn)
    End Sub

    ''' <summary>
    ''' The equipo must already be marked "D", otherwise the method throws. A logical removal stamps
    ''' every client link with today's date and deactivates the equipo. A physical removal deletes
    ''' the links before the equipo row.
    ''' </summary>
    Public Sub Baja(ByVal baja_logica As Boolean)
        Try
            With Equipo
                If .EstadoFila <> "D" Then
                    Throw New Exception("Error en la instanciación del objeto")
                Else
                    If baja_logica Then
                        For Each cliente_equipo In .lstClienteEquipo
                            cliente_equipo.baja = FechaHoy
                            cliente_equipo.Update(getConn, gettrn)
                        Next
                        .activo = False
                        .Update(getConn, gettrn)
                    Else
                        For Each cliente_equipo In .lstClienteEquipo
                            cliente_equipo.Delete(getConn, gettrn)
                        Next
                        .Delete(getConn, gettrn)
                    End If
                End If
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' A "D" row becomes a logical removal. "N" and "U" rows are saved, and other states write
    ''' nothing. Every path still clears the cliente's cached links and reloads lstEquipo.
    ''' </summary>
    Public Sub PersistirEquipo()
        With Equipo
            Select Case .EstadoFila
                Case "D"c
                    Baja(True)
                Case "N"c, "U"c
                    ' InsertUpdate's return value is written back to id, so a new equipo has its
                    ' id before the link row below uses it.
                    .id = .InsertUpdate(getConn, gettrn)

                    'Preguntar si ya estaba vinculado, si es asi no volver a desvincular
                    If Not .lstClienteEquipo.Exists(Function(x) x.cliente_id = Cliente.id) Then
                        ' A link is only created when a real cliente is selected, so saving an
                        ' equipo with no cliente leaves it unlinked.
                        If Cliente.id > 0 Then
                            Dim cliente_equipo As New cliente_equipo
                            cliente_equipo.cliente_id = Cliente.id
                            cliente_equipo.equipo_id = .id
                            cliente_equipo.Insert(getConn, gettrn)
                        End If
                    Else
                        'Si Existe
                        Dim Clienteequipo = .lstClienteEquipo.FirstOrDefault(Function(x) x.equipo_id = .id)
                        If Not Clienteequipo Is Nothing AndAlso Clienteequipo.id > 0 Then
                            Clienteequipo.Update(getConn, gettrn)
                        End If
                    End If
            End Select
        End With
        'Actualización de lista de clientes
        Cliente.lstClienteEquipo = Nothing
        CargarLstEquipo()
    End Sub

    Public Sub PersistirEquipoEstado(equipoEst As equipo_estado)
        With equipoEst
            ' equipo_id is copied from the attached Equipo object before saving, so that object
            ' must be set and already have its id.
            .equipo_id = .Equipo.id
            If .EstadoFila = "D" Then
                .Delete(getConn, gettrn)
            Else
                .InsertUpdate(getConn, gettrn)
            End If
            ' Clears the equipo's cached state list so the next read does not return the list held
            ' before this save.
            .Equipo.lstEquipoEstado = Nothing
        End With
    End Sub

    ''' <summary>
    ''' Both ids must be above zero, otherwise the method throws. For example, with cliente 7 and
    ''' equipo 12, an active link (7,12) raises an error, an ended link (7,12) is reactivated, and
    ''' no link at all inserts a new one dated with the session's FechaHora.
    ''' </summary>
    Public Sub VincularEquipoCliente(darDeBajaRestoDeLosClientes As Boolean)
        Try
            If Cliente.id > 0 AndAlso Equipo.id > 0 Then
                'Busca todos los equipos del cliente
                Dim lstClienteEquipo As New List(Of cliente_equipo)
                ' Only the links of the selected cliente are loaded. Links of this equipo to other
                ' clientes are handled later through Equipo.lstClienteEquipo.
                lstClienteEquipo = cliente_equipo.FillListByCliente(Cliente.id, getConn)

                'Si existe una vinculación del mismo equipo y el mismo cliente pero está dada de baja solo hay que modificar la baja
                Dim _ClienteEquipo As New cliente_equipo

                'Pregunta si donde el cliente sea el seleccionado y el equipo sea el seleccionado, y además esté vacío el campo Baja(No dado de baja)
                If lstClienteEquipo.Count > 0 AndAlso Not lstClienteEquipo.Find(Function(x) x.equipo_id = Equipo.id) Is Nothing AndAlso
                    Not lstClienteEquipo.Find(Function(x) x.equipo_id = Equipo.id).vDadoDeBaja Then
                    Throw New Exception("Error, puede ser que la vinculación ya exista y esté activa")
                Else
                    'Si la relación del cliente con el equipo existe, y la relacion es el equipo seleccionado y no está dado de baja
                    If lstClienteEquipo.Count > 0 AndAlso Not lstClienteEquipo.Find(Function(x) x.equipo_id = Equipo.id) Is Nothing AndAlso
                        lstClienteEquipo.Find(Function(x) x.equipo_id = Equipo.id).vDadoDeBaja Then

                        'El registro se recupera y se actualiza su fecha de baja a nulo
                        _ClienteEquipo = lstClienteEquipo.Find(Function(x) x.equipo_id = Equipo.id)

                        ' Setting baja back to the default value of its own type is how the link
                        ' is marked active again. DarDeBaja uses the same test to recognise active
                        ' links.
                        _ClienteEquipo.baja = getDefaultValue(_ClienteEquipo.baja.[GetType]())
                        _ClienteEquipo.EstadoFila = "U"c
                    Else
                        'Si la vinculación es nueva o no fue dada de baja todavia, a la relación del cliente con el equipo nueva se le carga valores para insertarlos
                        _ClienteEquipo.alta = ClsVariablesSesion.Instancia.FechaHora
                        _ClienteEquipo.Cliente = Cliente
                        _ClienteEquipo.cliente_id = Cliente.id
                        _ClienteEquipo.EstadoFila = "N"c
                        _ClienteEquipo.Equipo = Equipo
                        _ClienteEquipo.equipo_id = Equipo.id
                    End If
                    If _ClienteEquipo.cliente_id > 0 AndAlso _ClienteEquipo.equipo_id > 0 Then
                        'Iniciar transacción
                        Me.IniciarTrn()
                        Try
                            'Persistir relacion cliente equipo
                            If _ClienteEquipo.EstadoFila = "N" Then
                                _ClienteEquipo.Insert(getConn, gettrn)
                            Else
                                _ClienteEquipo.Update(getConn, gettrn)
                            End If
                            'Verifica si al cliente tiene otros equipos activos
                            If darDeBajaRestoDeLosClientes = True Then
                                'Reportar dar de baja otras relaciones con el mismo cliente
                                DarDeBaja(Equipo.lstClienteEquipo.FindAll(Function(x) x.cliente_id <> _ClienteEquipo.cliente_id))
                            End If
                            gettrn.Commit()
                            'Actualización de lista de clientes del equipo
                            Equipo.lstClienteEquipo = Nothing
                        Catch ex As Exception
                            ' The transaction is rolled back before rethrowing, so a partial link
                            ' change is not left pending.
                            gettrn.Rollback()
                            Throw ex
                        End Try
                    End If
                End If
            Else
                Throw New Exception("Error, identificador cero." & vbCrLf & "Comuníquese con el proveedor del servicio")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Only links whose baja still holds the default value (that is, still active) are stamped with
    ''' FechaHora and updated. Links that already ended keep their original date. Writes go through
    ''' the caller's current transaction.
    ''' </summary>
    Public Sub DarDeBaja(ByVal lstClienteEquipo As List(Of cliente_equipo))
        'Recorre la lista cargando registros para actualizar fecha de baja
        For Each item As cliente_equipo In lstClienteEquipo
            If item.baja = getDefaultValue(item.baja.[GetType]()) Then
                item.baja = FechaHora
                item.EstadoFila = "U"c
                item.Update(getConn, gettrn)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only "SMS" does anything, and any other value returns without effect. A header row is
    ''' created for every run that reaches sending, and each successfully sent item gets its own
    ''' line under it.
    ''' </summary>
    Public Sub EnviarMensajesProximoServicio(tipo_mensaje As String)
        If tipo_mensaje = "SMS" Then
            'Buscar telefono
            Dim lst_telefonos As List(Of telefono)
            For Each objEquipoEstado As equipo_estado In lstSeleccionadosEquipoEstado
                lst_telefonos = objEquipoEstado.vCliente.lst_Telefono
                ' A cliente phone flagged as the default for messages is used without asking,
                ' built as area code followed by number.
                If lst_telefonos.Exists(Function(x) x.v_es_mensajes_default = True) Then
                    Dim aux = lst_telefonos.Find(Function(x) x.v_es_mensajes_default = True)
                    objEquipoEstado.v_TelefonoDepurado = aux.cod_area & aux.numero
                Else
                    'Verificar que el cliente tenga telefono
                    Using frm As New FrmTelefonoSeleccion(lst_telefonos, objEquipoEstado.vCliente.Entidad, False)
                    modEstilos.ClsEstilo.AplicarEstilo(frm, ClsVariablesSesion.Instancia)
                    Dim telefono As String
                    ' A cancelled dialog leaves v_TelefonoDepurado as it was, so that item is
                    ' skipped below unless it already held a phone.
                    If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        telefono = frm.Tag
                        objEquipoEstado.v_TelefonoDepurado = telefono
                    End If
                    End Using
                End If
            Next
            'Vuelvo a Cargar el listado que tiene telefono Definido ya sea por default o Elegido en el Formulario de Arriba
            'Aqui Solo Tendría que Llegar los Que Tienen TE LEFONO Definido
            Dim _lstSeleccionadosEquipoEstado = lstSeleccionadosEquipoEstado.FindAll(Function(t) t.v_TelefonoDepurado <> "")
            Try
                If _lstSeleccionadosEquipoEstado.Count = 0 Then
                    Throw New Exception("No se enviaron SMS porque no se encontraron teléfonos cargados correctamente.")
                Else
                    'Envio SMS
                    Dim objWS As New ClsMensajes
                    Dim Nivel As Integer = 1
                    'Buscar o generar la salutacion
                    Dim salu As New salutacion
                    With salu
                        .empresa_id = ClsVariablesSesion.Instancia.Empresa.id
                        .usuario_id = ClsVariablesSesion.Instancia.Usuario.id
                        ' The category is looked up by its exact description in the cached list
                        ' and inserted when missing. Either way the header gets a category id
                        ' before it is inserted.
                        If Not ClsEnumerados.Instancia.lst_Salutacion_categoria.Exists(Function(x) x.descripcion = "AVISO PROXIMO SERVICIO") Then
                            Dim cat As New salutacion_categoria
                            cat.descripcion = "AVISO PROXIMO SERVICIO"
                            .salutacion_categoria_id = cat.Insert(getConn, gettrn)
                        Else
                            .salutacion_categoria_id = ClsEnumerados.Instancia.lst_Salutacion_categoria.Find(Function(x) x.descripcion = "AVISO PROXIMO SERVICIO").id
                        End If
                        .fecha_desde = FechaHoy
                        .fecha_hasta = FechaHoy
                        ' The header row is inserted before any message is sent, so it exists even
                        ' if every send fails.
                        .id = .Insert(getConn, gettrn)
                    End With

                    For Each cEquipoEstado As equipo_estado In _lstSeleccionadosEquipoEstado
                        Dim mensaje = objWS.TextoMensajeProximoServicio(cEquipoEstado.Equipo)
                        ' The equipo_estado id is passed as the third argument to EnviarMensaje,
                        ' and only the exact reply "OK" counts as sent.
                        Dim res = objWS.EnviarMensaje(cEquipoEstado.v_TelefonoDepurado, mensaje, CStr(cEquipoEstado.id))
                        If res = "OK" Then
                            Dim sala_linea As New salutacion_linea
                            sala_linea.salutacion_id = salu.id
                            sala_linea.cliente_id = cEquipoEstado.vCliente.id
                            sala_linea.fecha_salutacion = FechaHoy
                            sala_linea.equipo_estado_id = cEquipoEstado.id
                            ' Nivel rises only after a successful send, so the numbers have no
                            ' gaps. For example, if the second of three messages fails, the lines
                            ' saved are numbered 1 and 2.
                            sala_linea.numero = Nivel
                            sala_linea.Insert(getConn, gettrn)
                            Nivel += 1
                            ' "E" marks an item as sent. The check after the loop counts these
                            ' marks to see whether any item was not sent.
                            cEquipoEstado.EstadoFila = "E"c
                        Else
                            cEquipoEstado.EstadoFila = Nothing
                        End If
                    Next
                    ' The equal counts skip the notice only when every item with a phone was
                    ' marked "E".
                    If _lstSeleccionadosEquipoEstado.Count <> _lstSeleccionadosEquipoEstado.FindAll(Function(t) t.EstadoFila = "E").Count Then
                        MessageBox.Show("Es Posible que No Se Hayan Enviados algunos SMS, Revisar los Teléfonos de los Clientes Seleccionados por favor.", "Revisar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Catch ex As Exception
                ' Only the message is kept when rethrowing, so the caller sees the text but not
                ' the original exception type or stack trace.
                Throw New Exception(ex.Message)
            End Try

        End If

    End Sub
End Class
