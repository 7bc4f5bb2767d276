' Serves route sheet screens. It loads pending delivery notes and unassigned invoices and filters
' them by zone into a BindingSource. It supplies zone, driver and vehicle lookups from the
' ClsEnumerados cache, and saves the route sheet and its document rows through the class's
' connection and transaction. GetRemitosVNL must fill lstRemitos before FiltrarComprobantesPorZona
' can show delivery notes. The Persistir methods work on the shared HojaDeRuta and stamp it only
' after their financial steps finish.
Imports modEntities
Imports MySql.Data.MySqlClient

Partial Public Class ClsLogistica
    Inherits ClsMain

    ''' <summary>
    ''' The Select Case match is exact, so only "VNL" loads lstRemitos. Any other value, "vnl"
    ''' included, shows a warning and leaves lstRemitos as it was.
    ''' </summary>
    Public Sub GetRemitosVNL(ByVal tipo As String)

        Select Case tipo

            Case "VNL"

                lstRemitos = remito.FillListByRemitosVNLSinHRC

            Case Else

                MessageBox.Show($"No está definido el proceso para {tipo.ToUpper}", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Return

        End Select
    End Sub

  ''' <summary>
  ''' Does nothing when zona is Nothing. pertenece is compared case-insensitively. A value other
  ''' than VNL or FACTURA leaves the DataSource untouched.
  ''' </summary>
  Public Sub FiltrarComprobantesPorZona(ByVal Comprobantes As BindingSource, ByVal zona As zona, ByVal pertenece As String)

    If Not zona Is Nothing Then

      Dim lstRemitoAux As New List(Of remito)
      Dim lstFacturaAux As New List(Of factura)

      If zona.id = 0 Then 'todas las zonas

        If pertenece.ToUpper = "VNL" Then
          ' ToList builds a new list, so the sort below never reorders the shared lstRemitos.
          lstRemitoAux = lstRemitos.Select(Function(r) r).ToList
        ElseIf pertenece.ToUpper = "FACTURA" Then 'es factura
          lstFacturaAux = lstFacturaNoAsignadas.Select(Function(f) f).ToList
        End If

      Else
        If pertenece.ToUpper = "VNL" Then

          For Each comprobanteRemito As remito In lstRemitos

            ' A delivery note with a client branch matches when that branch is in the zone's list.
            ' Without one, it matches when its destination coordinates fall inside the zone.
            If comprobanteRemito.cliente_sucursal_id > 0 Then

              If zona.lstClienteSucursal.Exists(Function(cs) cs.id = comprobanteRemito.cliente_sucursal_id) Then lstRemitoAux.Add(comprobanteRemito)
            Else
              Dim ptoRemito As punto = New punto(comprobanteRemito.Sucursal_destino.latitud, comprobanteRemito.Sucursal_destino.longitud)
              If ptoRemito.inZona(zona) Then lstRemitoAux.Add(comprobanteRemito)

            End If

          Next

        ElseIf pertenece.ToUpper = "FACTURA" Then 'es factura

          For Each comprobanteFactura As factura In lstFacturaNoAsignadas

            ' Invoices with no client branch id are left out for a specific zone, though they
            ' appear under every zone.
            If comprobanteFactura.cliente_sucursal_id > 0 Then
              If zona.lstClienteSucursal.Exists(Function(cs) cs.id = comprobanteFactura.cliente_sucursal_id) Then lstFacturaAux.Add(comprobanteFactura)
            End If

          Next

        End If

      End If

      If pertenece.ToUpper = "VNL" Then

        If Not lstRemitoAux Is Nothing Then

          ' Rows with the highest v_Seleccionada come first, and ties go by ascending
          ' vAdicOrdenVisita. With a Boolean flag, (True,3), (False,1), (True,2) become (True,2),
          ' (True,3), (False,1).
          lstRemitoAux = lstRemitoAux.OrderByDescending(Function(r) r.v_Seleccionada).ThenBy(Function(x) x.vAdicOrdenVisita).ToList
          Comprobantes.DataSource = New SortList(Of remito)(lstRemitoAux)

        End If

      ElseIf pertenece.ToUpper = "FACTURA" Then 'es factura

        If Not lstFacturaAux Is Nothing Then

          lstFacturaAux = lstFacturaAux.OrderByDescending(Function(r) r.v_Seleccionada).ThenBy(Function(x) x.vAdicOrdenVisita).ToList
          Comprobantes.DataSource = New SortList(Of factura)(lstFacturaAux)

        End If

      End If

    End If

  End Sub

  ''' <summary>
  ''' Puts a TODAS entry ahead of the cached zones. Its id is never set, and the filter treats id 0
  ''' as every zone.
  ''' </summary>
  Public Function getZonas() As List(Of zona)

    Dim lstZona As New List(Of zona)

    Dim zonaAux As New zona

    zonaAux.nombre = "TODAS"
    zonaAux.descripcion = "(TODAS)"

    lstZona.Add(zonaAux)

    lstZona.AddRange(ClsEnumerados.Instancia.lstZona)

    Return lstZona

  End Function
  Public Function getChoferesVacio() As List(Of usuario)

    Return getChoferes(True)

  End Function


  ''' <summary>
  ''' With agregarVacio, the list starts with a blank driver with id 0 and a single-space name. The
  ''' rest are active users with a role named exactly CHOFER.
  ''' </summary>
  Public Function getChoferes(Optional agregarVacio As Boolean = False) As List(Of usuario)

    Dim lstUsuario As New List(Of usuario)
    Dim ChoferVacio As New usuario

    If agregarVacio Then
      ChoferVacio.id = 0
      ChoferVacio.nombre = " "
      lstUsuario.Add(ChoferVacio)
    End If

    lstUsuario.AddRange(ClsEnumerados.Instancia.lst_Usuario.FindAll(Function(x)
                                                                      If x.activo Then
                                                                        Return x.lst_UsuarioRol.Exists(Function(ur) ur.Rol.nombre = "CHOFER")
                                                                      Else
                                                                        Return False
                                                                      End If

                                                                    End Function))

    Return lstUsuario

  End Function

  ''' <summary>
  ''' CLIENTE or PROPIO, in any case, picks the matching cached list. An empty or unknown value uses
  ''' all vehicles. Only active vehicles are returned.
  ''' </summary>
  Public Function getVehiculos(Optional pertenece As String = "") As List(Of vehiculo)

    Dim lstVehiculo As New List(Of vehiculo)

    Select Case pertenece.ToUpper
      Case "CLIENTE"
        lstVehiculo = ClsEnumerados.Instancia.lstVehiculoPerteneceCliente.FindAll(Function(V) V.activo = True)

      Case "PROPIO"
        lstVehiculo = ClsEnumerados.Instancia.lstVehiculoPertenecePropio.FindAll(Function(V) V.activo = True)

      Case Else
        lstVehiculo = ClsEnumerados.Instancia.lstVehiculo.FindAll(Function(V) V.activo = True)
    End Select


    Return lstVehiculo

  End Function

    Public Sub FindClienteSucursal(ByVal ZonaId As Integer)

        ' The branches are reloaded on the class's connection and ordered by orden_reparto, which
        ' gives their delivery order.
        Me.lstClienteSucursal = cliente_sucursal.FillListByZona(ZonaId, False, Me.getConn).OrderBy(Function(cs) cs.orden_reparto).ToList
    End Sub

    ''' <summary>
    ''' A header with EstadoFila "N" is inserted with the session's branch, and any other header is
    ''' updated. Each row is then tied to Me.HojaDeRuta.id and reset to PENDIENTE. Unsaved rows
    ''' marked D are never written.
    ''' </summary>
    Public Sub PersistirHojaDeRuta()
        Dim hja As hoja_ruta = Me.HojaDeRuta
        If hja.EstadoFila = "N" Then ' -> estado fila 
            hja.sucursal_id = ClsVariablesSesion.Instancia.Sucursal.id
            hja.Insert(Me.getConn, Me.gettrn)
        Else
            hja.Update(Me.getConn, Me.gettrn)
        End If
        ' Only the local variable is cleared. Me.HojaDeRuta is still used below.
        hja = Nothing
        For Each hojaComprobante In Me.HojaDeRuta.lstHojaRutaComprobante
            hojaComprobante.hoja_ruta_id = Me.HojaDeRuta.id
            hojaComprobante.estado = "PENDIENTE"
            If hojaComprobante.id = 0 AndAlso hojaComprobante.EstadoFila <> "D" Then hojaComprobante.Insert(Me.getConn, Me.gettrn)
            If hojaComprobante.id <> 0 And hojaComprobante.EstadoFila = "D" Then hojaComprobante.Delete(Me.getConn, Me.gettrn)
            If hojaComprobante.id <> 0 AndAlso hojaComprobante.EstadoFila = "U" Then hojaComprobante.Update(Me.getConn, Me.gettrn)

            ' Both Remito and Factura are read on every row, so each row needs both objects
            ' present even though it refers to only one.
            If hojaComprobante.Remito.EstadoFila = "U" Then hojaComprobante.Remito.Update(Me.getConn, Me.gettrn)
            If hojaComprobante.Factura.EstadoFila = "U" Then hojaComprobante.Factura.Update(Me.getConn, Me.gettrn)

        Next

        ' Runs when no row survives deletion, which includes an empty list. A log is written
        ' first, while .id still names the sheet, and then the header is deleted. For example, a
        ' stored invoice "0001" produces ". Facturas: 0001 - . Remitos: ".
        If Not Me.HojaDeRuta.lstHojaRutaComprobante.Exists(Function(x) x.EstadoFila <> "D") Then
            With Me.HojaDeRuta
                Dim detalleEliminacion As String = "ELIMINACION HR " & .nro & ". Fecha: " & .fechahora & ". Usuario: " & .Usuario.ApeyNom & ". Vehiculo: " & .Vehiculo.vChapaMarcaModelo & ". Chofer: " & .Chofer.ApeyNom
                Dim strFacturas As String = ""
                Dim strRemitos As String = ""
                For Each hjaComp In .lstHojaRutaComprobante
                    ' Only rows already in the database are listed. A row with both ids set is
                    ' listed as an invoice.
                    If hjaComp.id > 0 Then
                        If hjaComp.factura_id > 0 Then
                            strFacturas &= hjaComp.Factura.nro_factura & " - "
                        ElseIf hjaComp.remito_id > 0 Then
                            strRemitos &= hjaComp.Remito.num_remito & " - "
                        End If
                    End If
                Next
                detalleEliminacion &= ". Facturas: " & strFacturas
                detalleEliminacion &= ". Remitos: " & strRemitos

                Dim log As New log("ELIMINACION HR", "hoja_ruta", .id, detalleEliminacion)
                log.Insert(Me.getConn, Me.gettrn)
                .Delete(Me.getConn, Me.gettrn)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Credit notes run with no list, then receipts and the responsible-party account. Only then is
    ''' liquidada stamped with the session time. Any failure is thrown again as a plain Exception
    ''' carrying just the message.
    ''' </summary>
    Public Sub PersistirHojaRutaLiquidar()
        Try
            GuardarNotaCredito(Nothing)
            SaveRecibo()
            SaveResponsableCtaCte()

            Me.HojaDeRuta.liquidada = ClsVariablesSesion.Instancia.FechaHora
            Me.HojaDeRuta.Update(Me.getConn, Me.gettrn)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reconciliation runs only when requested. Credit notes for lstFactNC follow, and
    ''' descarga_validada is stamped last.
    ''' </summary>
    Public Sub PersistirHojaRutaDescarga(conciliarFacturas As Boolean, PtoVtaConciliado As pto_vta, ByRef lstFactNoConciliadas As List(Of factura), ByRef lstFactNC As List(Of factura))
        Try

            If conciliarFacturas Then
                ConciliarFactura(PtoVtaConciliado, lstFactNoConciliadas)
            End If

            GuardarNotaCredito(lstFactNC)
            Me.HojaDeRuta.descarga_validada = ClsVariablesSesion.Instancia.FechaHora
            Me.HojaDeRuta.Update(Me.getConn, Me.gettrn)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Receipts are split across the reconciled and non-reconciled points of sale. The
    ''' responsible-party account is saved before liquidada is stamped.
    ''' </summary>
    Public Sub PersistirLiquidarHojaRuta(ByVal ptoVtaConciliado As pto_vta, ByVal ptoVtaNoConciliado As pto_vta)
        Try
            SaveReciboHojaRuta(ptoVtaConciliado, ptoVtaNoConciliado)

            'save responsable cta cte
            SaveResponsableCtaCte()

            Me.HojaDeRuta.liquidada = ClsVariablesSesion.Instancia.FechaHora
            Me.HojaDeRuta.Update(Me.getConn, Me.gettrn)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub PersistirGastosHojaRuta(ByVal lstFacturaId As List(Of Integer))
        Try
            ' Saves only the header as it is held in memory.
            Me.HojaDeRuta.Update(Me.getConn, Me.gettrn)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saves receipts only, then stamps liquidada with the session time.
    ''' </summary>
    Public Sub PersistirHojaRutaLiquidacion()
        Try
            SaveRecibo()
            Me.HojaDeRuta.liquidada = ClsVariablesSesion.Instancia.FechaHora
            Me.HojaDeRuta.Update(Me.getConn, Me.gettrn)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

End Class
