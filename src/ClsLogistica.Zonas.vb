Imports modEntities

''' <summary>Zones of the salespeople, route agendas and the search of customer branches.</summary>
Partial Public Class ClsLogistica

    ''' <summary>Users without zones, salespeople (users with zones) and the zones no one holds.</summary>
    Public Sub CargarBindings(bsUsuarios As BindingSource, bsVendedores As BindingSource, bsZonasNoAsignadas As BindingSource)
        ClsEnumerados.Instancia.lst_Usuario = Nothing
        ClsEnumerados.Instancia.lstZonaTodas = Nothing
        Dim activos = ClsEnumerados.Instancia.lst_UsuariosActivos
        bsUsuarios.DataSource = activos.FindAll(Function(u) u.lst_Zona.Count = 0)
        bsVendedores.DataSource = activos.FindAll(Function(u) u.lst_Zona.Count > 0)
        bsZonasNoAsignadas.DataSource = ClsEnumerados.Instancia.lstZonaTodas.FindAll(Function(z) z.usuario_id = 0 AndAlso Not z.vEsBaja)
    End Sub

    ''' <summary>"N" makes Usuario the salesperson of Zona, "D" takes the zone from them; in its own transaction.</summary>
    Public Sub PersistirZonaUsuario(estado As Char)
        IniciarTrn()
        Try
            Zona.usuario_id = If(estado = "D"c, 0, Usuario.id)
            Zona.Update(getConn, gettrn)
            gettrn.Commit()
        Catch
            gettrn.Rollback()
            Throw
        End Try
        ClsEnumerados.Instancia.lstZona = Nothing
    End Sub

    Public Sub BuscarAgendas()
        lstAgendaRuta = agenda_ruta.FillListAgendas(getConn, gettrn)
    End Sub

    ''' <summary>The message when another agenda visits the zone at the same time on one of the days (comma-joined); "" when none does.</summary>
    Public Function VerificarZonaHorarioDuplicado(dias As String, zona As zona, horario As Date) As String
        Dim misDias = dias.Split(","c).Select(Function(d) d.Trim.ToUpper).Where(Function(d) d <> "").ToList
        For Each ag In agenda_ruta.FillListAgendas(getConn, gettrn).Where(Function(a) a.id <> AgendaRuta.id)
            Dim comunes = ag.dias.Split(","c).Select(Function(d) d.Trim.ToUpper).Intersect(misDias).ToList
            If comunes.Count > 0 AndAlso ag.lstAgendaRutaLinea.Exists(Function(l) l.zona_id = zona.id AndAlso l.horario.TimeOfDay = horario.TimeOfDay) Then
                Return "Atención la Zona: " & zona.v_CodNombre & " en el horario " & horario.TimeOfDay.ToString & " ya está en la agenda de ruta " & ag.codigo & " (" & String.Join(",", comunes) & ")"
            End If
        Next
        Return ""
    End Function

    ''' <summary>The branches whose name, address or customer contains the text, in the zone (id 0: every zone).</summary>
    Public Sub BuscarClienteSucursal(texto As String, zonaId As Object)
        lstClienteSucursal = cliente_sucursal.FillListByTextoZona(If(texto, "").Trim, CInt(If(zonaId, 0)), getConn, gettrn)
    End Sub

End Class
