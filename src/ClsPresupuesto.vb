Imports modEntities
Imports modFunciones
Imports modEstilos
Imports modComunicacion
Imports modPermisos
Imports modRecursos

Public Class ClsPresupuesto
    Inherits modServicios.ClsPresupuesto




    ''' <summary>
    ''' Para setear un vehículo ingresando su patente. Si se encuentra o no la patente
    ''' puede carga sus datos. Si está en la base carga los datos de esa, sino crea una
    ''' nueva.
    ''' Setea el cliente en los casos donde el vehículo ya esté asignado a un único
    ''' cliente; si hay varios, se pide elegir uno. Los vehículos no se dan de baja
    ''' </summary>
    Public Sub getVehiculo(patente As String, abrirForm As Boolean, Optional controlarDatosCaragos As Boolean = True, Optional deCliente As Boolean = True)

        With Presupuesto
            ' si el vehículo es distinto al que tiene el presupuesto, primero lo limpio
            If patente.ToUpper.Trim <> .Vehiculo.chapa.ToUpper.Trim Then
                .vehiculo_id = 0
                .Vehiculo = Nothing
                .Vehiculo.FillByPatente(patente, getConn, True)

            End If

            ' Si es una nueva patente
            If .Vehiculo.id = 0 Then

                .Vehiculo.chapa = patente.ToUpper.Trim
                ' A new plate opens the form only on request, or when data checking is on and its
                ' data is not loaded.
                If (abrirForm OrElse (controlarDatosCaragos AndAlso Not .Vehiculo.vDatosCargados)) Then

                    ModificarDatosVehiculo(deCliente)

                End If

            ElseIf abrirForm Or Not .Vehiculo.vDatosCargados Then
                ModificarDatosVehiculo(deCliente)

            Else

                ' Only links not dropped, whose customer is also not dropped, are offered.
                Dim clientesVehiculo = .Vehiculo.lstClienteVehiculo.FindAll(Function(x) Not x.vDadoDeBaja And Not x.Cliente.v_Baja)
                ' A customer already on the quote is never replaced, even if the vehicle has other
                ' active links.
                If clientesVehiculo.Count > 0 AndAlso .Cliente.id = 0 Then
                    If clientesVehiculo.Count = 1 Then
                        .Cliente = clientesVehiculo.First.Cliente
                    Else
                        Dim FrmClientes As New modFunciones.FrmIngresar("Clientes vinculados actualmente al vehículo:", "Cliente", clientesVehiculo.Select(Function(x) x.Cliente).ToList(), "entidad_id", "ApeYNom", "")
                        ClsEstilo.AplicarEstilo(FrmClientes, ClsVariablesSesion.Instancia)
                        ' If the user cancels, the quote keeps no customer.
                        If FrmClientes.ShowDialog = Windows.Forms.DialogResult.OK Then
                            .Cliente = FrmClientes.Tag
                        End If
                    End If
                End If

            End If

        End With

    End Sub


    Public Sub ModificarDatosVehiculo(Optional deCliente As Boolean = False)

        Dim Frm As Form = loadMForm(New FrmVehiculo(Presupuesto.Vehiculo, False, deCliente))
        ' ShowDialog fails on an MDI child, so the form loses its MDI parent before it is shown
        ' modally.
        Frm.MdiParent = Nothing

        If Frm.ShowDialog = Windows.Forms.DialogResult.OK Then

            Presupuesto.Vehiculo = Frm.Tag

        End If
    End Sub


    ''' <summary>
    ''' Para setear un equipo ingresando su código. Si se encuentra o no el código
    ''' puede carga sus datos. Si está en la base carga los datos de ese, sino crea uno
    ''' nuevo.
    ''' Setea el cliente en los casos donde el equipo ya esté asignado a un único
    ''' cliente; si hay varios, se pide elegir uno y luego su sucursal.
    ''' </summary>
    Public Sub getEquipo(codigo As String, abrirForm As Boolean, Optional controlarDatosCargados As Boolean = True)

        With Presupuesto
            ' si el equipo es distinto al que tiene el presupuesto, primero lo limpio
            If codigo.ToUpper.Trim <> .Equipo.codigo.ToUpper.Trim Then

                .equipo_id = 0
                .Equipo = Nothing
                .Equipo.FillByCodigo(codigo, getConn)

            End If

            If .Equipo.id = 0 Then
                .Equipo.codigo = codigo.ToUpper.Trim

                If (abrirForm OrElse (controlarDatosCargados AndAlso Not .Equipo.vDatosCargados)) Then
                    ModificarDatosEquipo()
                End If

            ElseIf abrirForm Or Not .Equipo.vDatosCargados Then
                ModificarDatosEquipo()
            Else

                ' A link counts as active only when both its baja and the customer's baja_cliente
                ' equal the fixed text "1900-01-01 00:00:00".
                Dim clientesEquipo = .Equipo.lstClienteEquipo.FindAll(Function(x) x.baja = "1900-01-01 00:00:00" And x.Cliente.baja_cliente = "1900-01-01 00:00:00")
                If clientesEquipo.Count > 0 AndAlso .Cliente.id = 0 Then
                    If clientesEquipo.Count = 1 Then
                        .Cliente = clientesEquipo.First.Cliente
                    Else
                        Dim FrmClientes As New modFunciones.FrmIngresar("Clientes vinculados actualmente al equipo:", "Cliente", clientesEquipo.Select(Function(x) x.Cliente).ToList(), "entidad_id", "ApeYNom", "")
                        ClsEstilo.AplicarEstilo(FrmClientes, ClsVariablesSesion.Instancia)
                        If FrmClientes.ShowDialog = Windows.Forms.DialogResult.OK Then

                            .Cliente = FrmClientes.Tag

                        End If

                        If .Cliente.lst_Cliente_sucursal IsNot Nothing Then
                            If .Cliente.lst_Cliente_sucursal.Count > 1 Then

                                ' The picker appears only with more than one branch, and Value
                                ' carries the chosen branch back through Tag.Value.
                                Dim frm2 As New modFunciones.FrmGrillaConBuscador(.Cliente.lst_Cliente_sucursal.Select(Function(l) New With {l.nombre, l.direccion, l.vZonaNombre, .Value = l}).ToList, "Seleccione una Sucursal", False, False)
                                ClsEstilo.AplicarEstilo(frm2, True, ClsVariablesSesion.Instancia)
                                If frm2.ShowDialog = Windows.Forms.DialogResult.OK Then

                                    Dim nuevaSuc As cliente_sucursal = frm2.Tag.Value

                                    .cliente_sucursal_id = nuevaSuc.id

                                End If
                            ElseIf .Cliente.lst_Cliente_sucursal.Count = 1 Then

                                .cliente_sucursal_id = .Cliente.lst_Cliente_sucursal.FirstOrDefault().id

                            End If
                        End If

                    End If
                End If
            End If
        End With

    End Sub

    Public Sub ModificarDatosEquipo()

        Dim Frm As Form = loadForm(New FrmEquipo(Presupuesto.Equipo, False), False)
        Frm.MdiParent = Nothing

        If Frm.ShowDialog = Windows.Forms.DialogResult.OK Then

            Presupuesto.Equipo = Frm.Tag
            ' equipo_id is kept in step with the returned equipment, while the vehicle form sets
            ' only the object.
            Presupuesto.equipo_id = Presupuesto.Equipo.id

        End If
    End Sub

End Class
