Imports System.IO
Imports System.Net.Mail

''' <summary>
''' E-mails of the templates (salutacion rows whose category has the adicional TIPO: "PEDIDO EN CAMINO",
''' "ORDEN DE TRABAJO", "PRESUPUESTO", ...). Mail goes through SmtpClient; the parameters deliver it to
''' a pickup folder on this machine ("MAIL CARPETA ENVIO").
''' </summary>
Public Class ClsCampaniaComunicacion

    Public Shared Sub EnviarPlantilla(entidadId As Integer, tipo As String, lstReportes As List(Of Telerik.Reporting.Report), ByRef enviado As Boolean)
        EnviarPlantilla(entidadId, tipo, lstReportes, Nothing, enviado, True, Nothing, False, 0)
    End Sub

    ''' <summary>
    ''' Mails the active template of the type to the entity, with the reports (as PDF) and the files of the
    ''' fotos attached, its fields filled from the entity, the session and the invoice (if any). Each mail sent
    ''' leaves a salutacion_linea of the template and, with comunicacionId, an entry of that communication.
    ''' enviado becomes True once a mail went out; an entity without e-mail is skipped (with mostrarMensaje, told).
    ''' </summary>
    Public Shared Sub EnviarPlantilla(entidadId As Integer, tipo As String, lstReportes As List(Of Telerik.Reporting.Report), lstFotos As List(Of foto),
                                      ByRef enviado As Boolean, mostrarMensaje As Boolean, fac As factura, copiaAlRemitente As Boolean, comunicacionId As Integer)
        Dim s = ClsVariablesSesion.Instancia
        Dim plantilla = salutacion.getPlantilla(tipo)
        If plantilla.id = 0 Then Throw New Exception("No hay una plantilla de mail activa para '" & tipo & "'.")
        Dim ent = entidad.FillById(entidadId, s.getConn, s.getTrn)
        If ent Is Nothing OrElse String.IsNullOrWhiteSpace(ent.email) Then
            If mostrarMensaje Then MessageBox.Show("El cliente no tiene una dirección de mail cargada.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Dim remitente = parametro.GetValor("MAIL REMITENTE", "avisos@localhost", "Dirección desde la que salen los mails a clientes.", ClsEnumerados.Acceso.Sistema, "MAIL")
        Using msg As New MailMessage()
            msg.From = New MailAddress(remitente, s.Empresa.razonsocial)
            For Each d In ent.email.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                msg.To.Add(d.Trim)
            Next
            If copiaAlRemitente Then msg.Bcc.Add(remitente)
            msg.Subject = Completar(plantilla.asunto, ent, fac)
            msg.Body = Completar(plantilla.texto, ent, fac)
            msg.SubjectEncoding = Text.Encoding.UTF8
            msg.BodyEncoding = Text.Encoding.UTF8
            Dim n = 0
            For Each r In If(lstReportes, New List(Of Telerik.Reporting.Report))
                n += 1
                Dim nombre = $"{tipo} {n}.pdf"
                msg.Attachments.Add(New Attachment(New MemoryStream(modReportes.ClsReportes.ReporteToPDFBytes(r, nombre)), nombre, "application/pdf"))
            Next
            For Each f In If(lstFotos, New List(Of foto)).Where(Function(x) x.fotoReal IsNot Nothing)
                msg.Attachments.Add(New Attachment(New MemoryStream(f.fotoReal), f.vAdicNombreArchivo))
            Next
            Correo().Send(msg)
        End Using

        Dim numero = CInt(EntidadBase.Escalar("SELECT COUNT(*) FROM salutacion_linea WHERE salutacion_id = @p0", s.getConn, s.getTrn, plantilla.id)) + 1
        Call New salutacion_linea With {.salutacion_id = plantilla.id, .cliente_id = entidadId, .fecha_salutacion = s.FechaHoy, .numero = numero}.Insert(s.getConn, s.getTrn)
        If comunicacionId > 0 Then
            Call New comunicacion_linea With {.comunicacion_id = comunicacionId, .entidad_id = entidadId, .fechahora = s.FechaHora, .sucursal_id = s.Sucursal.id,
                                              .usuario_id = s.Usuario.id, .observaciones = "Mail enviado a " & ent.email & ": " & Completar(plantilla.asunto, ent, fac)}.Insert(s.getConn, s.getTrn)
        End If
        enviado = True
        If mostrarMensaje Then MessageBox.Show("El mail se envió a " & ent.email, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>The SmtpClient of the settings: it drops each mail as a file in the pickup folder.</summary>
    Public Shared Function Correo() As SmtpClient
        Dim carpeta = parametro.GetValor("MAIL CARPETA ENVIO", Path.Combine(Path.GetTempPath(), "modLogistica-mail"), "Carpeta de este equipo donde quedan los mails a enviar.", ClsEnumerados.Acceso.Sistema, "MAIL")
        Directory.CreateDirectory(carpeta)
        Return New SmtpClient With {.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory, .PickupDirectoryLocation = Path.GetFullPath(carpeta)}
    End Function

    ''' <summary>The template text with its fields: [CLIENTE], [EMPRESA], [SUCURSAL], [FECHA], [COMPROBANTE], [FECHA COMPROBANTE], [TOTAL].</summary>
    Public Shared Function Completar(texto As String, ent As entidad, fac As factura) As String
        Dim s = ClsVariablesSesion.Instancia
        texto = If(texto, "").Replace("[CLIENTE]", ent.ApeyNom).Replace("[EMPRESA]", s.Empresa.razonsocial) _
                             .Replace("[SUCURSAL]", s.Sucursal.nombre).Replace("[FECHA]", s.FechaHoy.ToString("dd/MM/yyyy"))
        If fac IsNot Nothing Then
            texto = texto.Replace("[COMPROBANTE]", fac.vNroComprobante).Replace("[FECHA COMPROBANTE]", fac.fecha.ToString("dd/MM/yyyy")) _
                         .Replace("[TOTAL]", fac.v_TotalFactura.ToString("N2"))
        End If
        Return texto
    End Function

End Class
