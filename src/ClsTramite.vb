' Coordinates a tramite (a case with dated novelty lines) with its client, its budget links and
' its audit log, on top of the connection and transaction that ClsMain exposes through getConn,
' gettrn and IniciarTrn. The Tramite and TramiteLinea properties hold the working state that every
' operation reads: AnularTramite, RelacionarPresupuesto and AgregarNovedad each open and commit
' their own transaction. PersistirTramite and ConfirmarPresupuesto write on the current gettrn but
' never commit it, so the caller decides when those writes become final. Several operations first
' show an FrmIngresar dialog and store the text it leaves in Tag.
Imports modEntities
Imports modFunciones
Imports modEstilos

Public Class ClsTramite
    Inherits ClsMain

    Private Property _Cliente As cliente

    ''' <summary>
    ''' Each of these lazily created properties builds an empty entity on first read, so callers
    ''' never get Nothing back unless they set it explicitly.
    ''' </summary>
    Public Property Cliente As cliente
        Get
            If _Cliente Is Nothing Then _Cliente = New cliente
            Return _Cliente
        End Get
        Set(value As cliente)
            _Cliente = value
        End Set
    End Property

    Private Property _Tramite As tramite
    Public Property Tramite As tramite
        Get
            If _Tramite Is Nothing Then _Tramite = New tramite
            Return _Tramite
        End Get
        Set(value As tramite)
            _Tramite = value
        End Set
    End Property

    Private Property _TramiteLinea As tramite_linea
    Public Property TramiteLinea As tramite_linea
        Get
            If _TramiteLinea Is Nothing Then _TramiteLinea = New tramite_linea
            Return _TramiteLinea
        End Get
        Set(value As tramite_linea)
            _TramiteLinea = value
        End Set
    End Property

    Private Property _lstTramite As List(Of tramite)

    Public Property lstTramite As List(Of tramite)
        Get
            If _lstTramite Is Nothing Then _lstTramite = New List(Of tramite)
            Return _lstTramite
        End Get
        Set(value As List(Of tramite))
            _lstTramite = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces lstTramite with the filtered query result, then loads the related entities for the
    ''' whole list in one call.
    ''' </summary>
    Friend Sub CargarTramitesCliente(desde As Date, hasta As Date, cliente As cliente, esBeneficiario As Boolean, sucursalId As Integer, anulados As Boolean, Optional lstEstadoTramite As List(Of String) = Nothing)
        lstTramite = tramite.FillListByFiltros(desde, hasta, cliente.id, esBeneficiario, sucursalId, anulados, lstEstadoTramite)
        tramite.CargarRelaciones(lstTramite)
    End Sub

    ''' <summary>
    ''' Writes the current Tramite on the caller's transaction and logs field changes; there is no
    ''' commit here, so the caller must commit or roll back gettrn.
    ''' </summary>
    Friend Sub PersistirTramite()

        Dim LogVariosAnterior As String = ""
        With Me.Tramite
            ' Only a new tramite (id 0) takes the session user and branch; an existing one keeps
            ' its stored owner.
            If .id = 0 Then
                .usuario_id = ClsVariablesSesion.Instancia.Usuario.id
                .sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
            End If
            ' The stored row is reloaded and compared before saving, because after InsertUpdate
            ' the old values could no longer be read.
            If .id > 0 Then
                Dim anterior As New tramite
                With anterior
                    .FillBytramite(Me.Tramite.id, getConn)
                    If .id > 0 Then
                        ' Each changed field adds "label: old->new" to the log text. For example,
                        ' a changed number 12 to 15 yields "Nro.: 12->15 | ".
                        If .cliente_id <> Me.Tramite.cliente_id Then LogVariosAnterior += "Cliente: " & .Cliente.ApeyNom + "->" + Me.Tramite.Cliente.ApeyNom + " | "
                        If .cliente_beneficiario_id <> Me.Tramite.cliente_beneficiario_id Then LogVariosAnterior += "Beneficiario: " & .ClienteBeneficiario.ApeyNom + "->" + Me.Tramite.ClienteBeneficiario.ApeyNom + " | "
                        If .numero <> Me.Tramite.numero Then LogVariosAnterior += "Nro.: " & .numero + "->" + Me.Tramite.numero + " | "
                        If .observaciones <> Me.Tramite.observaciones Then LogVariosAnterior += "Observaciones: " & .observaciones + "->" + Me.Tramite.observaciones
                    End If
                End With
            End If
            .InsertUpdate(getConn, gettrn)
        End With

        ' A log row is written only when at least one compared field changed; new tramites never
        ' produce one.
        If LogVariosAnterior.Trim.Length > 0 Then
            Dim log As New log("MODIFICACION TRAMITES", "tramite", LogVariosAnterior)
            log.setAdicional("id", Me.Tramite.id)
            log.Insert(Me.getConn, gettrn)
        End If

    End Sub

    ''' <summary>
    ''' Lines come out newest first, ordered by fechahora.
    ''' </summary>
    Friend Function getSourceLineasTramite()
        Return Me.Tramite.lstTramiteLinea.OrderByDescending(Function(tl) tl.fechahora).ToList
    End Function

    Public Function AnularTramite(Optional anular As Boolean = True, Optional tipoCaracteristica As String = "") As Boolean

        ' The reason is saved through AgregarNovedad, in its own transaction, before annulment
        ' starts. It therefore stays recorded even if the annulment below rolls back, and if the
        ' dialog is cancelled no reason line is written.
        Dim frm As Form = New FrmIngresar("Ingrese el motivo de la Anulación:", "Novedades", "", "V", 0, True, True)
        ClsEstilo.AplicarEstilo(frm, ClsVariablesSesion.Instancia)
        If frm.ShowDialog = DialogResult.OK Then
            Dim TLinea As New tramite_linea
            TLinea.observacion = frm.Tag
            Me.AgregarNovedad(TLinea)
        End If

        Dim result As Boolean = False

        IniciarTrn()
        Try
            'Si el tramite tiene presupuestos asignados hay que quitarlos
            For Each TLinea In Me.Tramite.lstTramiteLinea.FindAll(Function(x) x.presupuesto_id > 0)
                ' The budget number is read into the note before the line's budget reference is
                ' cleared below.
                TLinea.observacion += vbNewLine & " (Se Quitó el Presupuesto " & TLinea.Presupuesto.nro_presupuesto & ")"
                TLinea.presupuesto_id = 0
                ' Only the budget's characteristics of type PRESUPUESTO.TRAMITE are deleted; the
                ' budget itself remains.
                For Each item In TLinea.Presupuesto.lst_PresupuestoCaracteristica.FindAll(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.TRAMITE").ToList
                    item.Delete(getConn, gettrn)
                Next
                TLinea.Presupuesto = Nothing
                TLinea.Update(getConn, gettrn)
            Next

            ' The tramite is marked annulled by stamping today's date in anulado, in the same
            ' transaction as the unlinking, so either all of it persists or none does.
            Me.Tramite.anulado = ClsMain.FechaHoy
            Me.Tramite.Update(getConn, gettrn)
            gettrn.Commit()
            result = True
        Catch ex As Exception
            gettrn.Rollback()
            MessageBox.Show(ex.Message)
        End Try

        Return result

    End Function

    Public Function TienePresupuestosAsignados() As Boolean
        Return Me.Tramite.lstTramiteLinea.Exists(Function(x) x.presupuesto_id > 0)
    End Function

    ''' <summary>
    ''' Links a budget to the tramite by recording a pending characteristic on the budget plus a
    ''' novelty line pointing at it, and optionally a communication entry; the budget is saved first
    ''' if it is new.
    ''' </summary>
    Public Function RelacionarPresupuesto(Pres As modEntities.presupuesto, caracteristica As caracteristica, Optional texto As String = "Estado Pendiente") As Boolean
        Dim pcar As New presupuesto_caracteristica
        Dim TLinea As New tramite_linea

        'Indagamos el motivo del estado
        Dim frm As Form = New FrmIngresar(texto + ": " & caracteristica.descripcion, "Obs.", "", "V", 0, True, True)
        ClsEstilo.AplicarEstilo(frm, ClsVariablesSesion.Instancia)
        If frm.ShowDialog = DialogResult.OK Then
            pcar.observacion_inicio = frm.Tag
        End If

        ' caracteristica_id is set before the communication block reads pcar.Caracteristica.
        pcar.inicio = ClsMain.FechaHora
        pcar.caracteristica_id = caracteristica.id
        pcar.usuario_inicio_id = ClsVariablesSesion.Instancia.Usuario.id

        ' The novelty line reuses the dialog's Tag text even when the dialog was not confirmed.
        TLinea.observacion = frm.Tag
        TLinea.tramite_id = Me.Tramite.id
        TLinea.usuario_id = ClsVariablesSesion.Instancia.Usuario.id

        'Y si esta instalado el módulo de comunicaciones lo armamos
        Dim cLinea As New comunicacion_linea
        ' The communication line is prepared only when the USA COMUNICACIONES parameter is true;
        ' the parameter defaults to "0", which reads as False.
        If CBool(parametro.GetValor("USA COMUNICACIONES", "0", "Si el sistema utiliza o no comunicaciones en los procesos.", ClsEnumerados.Acceso.INTERNO, "INTERNO")) = True Then
            'Tenemos comunicaciones instalado !!
            cLinea.entidad_id = pcar.usuario_inicio_id
            cLinea.fechahora = pcar.inicio
            ' The motive is looked up by the characteristic's tipo, with the motive of
            ' "PRESUPUESTO" passed as the fallback id.
            cLinea.motivo_id = motivo.getMotivoId(pcar.Caracteristica.tipo, motivo.getMotivoId("PRESUPUESTO", 0, ""), "INTERNA")
            cLinea.sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
            cLinea.valoracion = "MUY BUENA"
            cLinea.usuario_id = ClsVariablesSesion.Instancia.Usuario.id
            cLinea.observaciones = "*" & pcar.Caracteristica.descripcion.Trim & "*" + vbCrLf + vbCrLf +
                                       "Detalle: " & pcar.observacion_inicio.Trim
        End If

        Dim resultado As Boolean = False
        IniciarTrn()
        Try
            Dim PObj As New ClsPresupuesto
            PObj.Presupuesto = Pres
            ' A budget without an id is persisted through ClsPresupuesto first, so the ids
            ' assigned below refer to a saved row.
            If PObj.Presupuesto.id = 0 Then
                PObj.PersistirPresupuesto()
            End If

            pcar.presupuesto_id = PObj.Presupuesto.id
            TLinea.presupuesto_id = PObj.Presupuesto.id
            cLinea.comunicacion_id = PObj.Presupuesto.Comunicacion_linea.comunicacion_id

            TLinea.Insert(getConn, gettrn)

            pcar.Insert(getConn, gettrn)

            ' The communication line is inserted only when the budget carries a communication id.
            If cLinea.comunicacion_id > 0 Then
                cLinea.Insert(getConn, gettrn)
            End If

            gettrn.Commit()
            resultado = True

        Catch ex As Exception
            gettrn.Rollback()
            MessageBox.Show("Ha ocurrido un error." + vbCrLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' A success message is shown only after the commit; failures already showed their own
        ' message in the Catch.
        If resultado Then
            MessageBox.Show("Los datos se han guardado correctamente.", "Éxito", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Stamps the line with the current tramite and session user, then inserts it in a standalone
    ''' transaction; returns False after a rollback and error message.
    ''' </summary>
    Public Function AgregarNovedad(TramiteLinea As tramite_linea) As Boolean

        TramiteLinea.tramite_id = Me.Tramite.id
        TramiteLinea.usuario_id = ClsVariablesSesion.Instancia.Usuario.id

        Dim resultado As Boolean = False
        IniciarTrn()
        Try
            TramiteLinea.Insert(getConn, gettrn)
            gettrn.Commit()
            resultado = True
        Catch ex As Exception
            gettrn.Rollback()
            MessageBox.Show("Ha ocurrido un error." + vbCrLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        If resultado Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Acts only when the current line's budget has a PRESUPUESTO.TRAMITE characteristic: it closes
    ''' that characteristic and creates a confirmed copy of the budget for the beneficiary.
    ''' Otherwise it returns a new, unsaved presupuesto. All writes use the caller's transaction,
    ''' which is never committed here.
    ''' </summary>
    Public Function ConfirmarPresupuesto() As presupuesto
        Dim PresConf As New presupuesto
        If Me.TramiteLinea.Presupuesto.lst_PresupuestoCaracteristica.Exists(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.TRAMITE") Then
            Dim pcar As presupuesto_caracteristica = Me.TramiteLinea.Presupuesto.lst_PresupuestoCaracteristica.Find(Function(x) x.Caracteristica.tipo = "PRESUPUESTO.TRAMITE")

            'Indagamos el motivo del estado
            With pcar
                .usuario_fin_id = ClsVariablesSesion.Instancia.Usuario.id
                .fin = ClsMain.FechaHora
            End With

            Dim frm As Form = New FrmIngresar("Confirma Presupuesto: " + pcar.Caracteristica.descripcion, "Obs.", "", "V", 0, True, True)
            ClsEstilo.AplicarEstilo(frm, ClsVariablesSesion.Instancia)
            If frm.ShowDialog = DialogResult.OK Then
                pcar.observacion_fin = frm.Tag
            End If

            ' The characteristic is closed before the copy is built, so an exception thrown below
            ' leaves this update pending on the open transaction.
            pcar.Update(getConn, gettrn)
            'Ya di de baja, ahora doy de alta
            PresConf = Me.TramiteLinea.Presupuesto.Clone
            With PresConf
                .id = 0
                .sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
                .usuario_id = ClsVariablesSesion.Instancia.Usuario.id
                .entidad_id = Me.TramiteLinea.Tramite.cliente_beneficiario_id
                .lstPresupuestoLinea = New List(Of presupuesto_linea)
                .nro_presupuesto = FuncUtiles.CerosAIzq(ClsVariablesSesion.Instancia.Sucursal.nro, 4, "0", True) + "-" + FuncUtiles.CerosAIzq(.ReturnLastNro, 8, "0", True)
            End With

            Dim dtoAsegurado As String = parametro.GetValor("IDENTIFICADOR_PROMOCION_DTO_SALDO_A_ASEGURADO", 171, "Identificador de la promocion linea que se le descuenta al seguro que paga el asegurado")
            Dim dtoSeguro As String = parametro.GetValor("IDENTIFICADOR_PROMOCION_DTO_RECONOCIMIENTO_SEGURO", 21, "Identificador de la promocion linea que aplica para el descuento que reconoce el seguro y luego llevar al beneficiario")
            ' Both promotion line ids, read from parameters, must exist; if either is missing, the
            ' method throws before anything further is inserted.
            If Not promocion_linea.ExistePromocionLineaId(dtoAsegurado) Or Not promocion_linea.ExistePromocionLineaId(dtoSeguro) Then
                Throw New Exception("Faltan dar de altas los descuentos del seguro." + vbCrLf +
                                    "Reconocimiento Seguro / Saldo Reconocimiento Franquicia")
            End If

            'Primero, de todas las lineas de presupuesto que no son el descuento del saldo al asegurado, las copiamos
            Dim Lin As presupuesto_linea
            ' Every original line except the one carrying the dtoAsegurado promotion is cloned
            ' into the copy.
            For Each Linea In Me.TramiteLinea.Presupuesto.lstPresupuestoLinea.FindAll(Function(x) x.promocion_linea_id <> dtoAsegurado)
                Lin = New presupuesto_linea
                Lin = Linea.Clone
                PresConf.lstPresupuestoLinea.Add(Lin)
            Next

            'Ahora agregamos la linea del reconocimiento del seguro
            Lin = New presupuesto_linea
            Dim pl As promocion_linea = New promocion_linea
            pl = ClsEnumerados.Instancia.lstPromocionLinea.Find(Function(x) x.id = dtoSeguro)
            Lin.cantidad = 1
            Lin.promocion_linea_id = pl.id
            ' The added line's discount equals the original budget's vPrecioTotal, with quantity 1
            ' and moneda_id 1.
            Lin.descuento = Me.TramiteLinea.Presupuesto.vPrecioTotal
            Lin.moneda_id = 1
            Lin.descripcion = pl.descripcion
            PresConf.lstPresupuestoLinea.Add(Lin)

            ' The header is inserted first so its new id exists. Each line then receives that id
            ' and has its id reset to 0, so the clones become new rows instead of reusing the ids
            ' copied from the original.
            PresConf.Insert(getConn, gettrn)
            For Each linp As presupuesto_linea In PresConf.lstPresupuestoLinea
                linp.presupuesto_id = PresConf.id
                linp.id = 0
                linp.Insert(getConn, gettrn)
            Next

            'Agrego una nueva novedad con el presupuesto confirmado
            TramiteLinea = New tramite_linea
            With TramiteLinea
                ' The note is the closing observation when one was entered, otherwise the
                ' reconocimiento line's description.
                .observacion = If(pcar.observacion_fin.Length <> 0, pcar.observacion_fin, Lin.descripcion)
                .tramite_id = Me.Tramite.id
                .usuario_id = ClsVariablesSesion.Instancia.Usuario.id
                .presupuesto_id = PresConf.id
            End With

            TramiteLinea.Insert(getConn, gettrn)

        End If

        Return PresConf

    End Function

    ''' <summary>
    ''' Returns True only when all of these hold: the current line is saved, its budget belongs to
    ''' the beneficiary and has no work order numbers yet, and some other line of the tramite holds
    ''' a different budget that belongs to the client and is client-confirmed.
    ''' </summary>
    Public Function PuedeGenerarOTBeneficiario() As Boolean

        If Me.TramiteLinea Is Nothing OrElse Me.TramiteLinea.id <= 0 OrElse
           Me.TramiteLinea.Presupuesto.entidad_id <> Me.TramiteLinea.Tramite.cliente_beneficiario_id OrElse
           Me.TramiteLinea.Presupuesto.vOrdenesTrabajoNro.Length > 0 OrElse
           Not Me.Tramite.lstTramiteLinea.Exists(Function(x) x.presupuesto_id > 0 AndAlso x.Presupuesto.entidad_id = Me.Tramite.cliente_id AndAlso x.Presupuesto.v_TramiteClienteConfirmado = True AndAlso x.presupuesto_id <> Me.TramiteLinea.presupuesto_id) Then
            Return False
        End If
        Return True

    End Function

End Class
