' Shows, for one seller and one day name, which client branches are to be visited and which zones
' and clients have a visit frequency on that day. The constructor stores the orders, the seller
' and the day, and copies the visit list. The Load handler merges each order's branch into that
' list, binds it sorted by name, and colours the branches that have an order. It then fills and
' binds the zone and client frequency lists. Both search methods keep an item once by id when a
' frequency entry whose type contains PREVENTISTA has the flag for the day set, and panels with no
' matching rows are collapsed.
Imports modEntities
Imports modEstilos
Public Class DlgClienteSucursalZona
    Dim Cls As New ClsLogistica
    ''' <summary>
    ''' Own list, so branches added in Load never change the list passed by the caller.
    ''' </summary>
    Dim lstClientesSucursalAVisitar As New List(Of cliente_sucursal)
    Dim lstClientesSucursalVisitados As New List(Of cliente_sucursal)
    ''' <summary>
    ''' Filled by buscarClientesConFrecuencias; each branch appears at most once by id.
    ''' </summary>
    Dim lstClientesConFrecuenciaVisita As New List(Of cliente_sucursal)
    ''' <summary>
    ''' Filled by buscarZonasVendedorConFrecuencias from the seller's zones; each zone appears at
    ''' most once by id.
    ''' </summary>
    Dim lstZonasVendedorConFrecuenciaVisita As New List(Of zona)
    ''' <summary>
    ''' Used in Load to add branches to the visit list, and later to decide which grid rows are
    ''' coloured.
    ''' </summary>
    Dim lstPedidos As List(Of pedido)
    Dim Vendedor As usuario
    ''' <summary>
    ''' Compared against the literal day names in both search methods and shown in the labels.
    ''' </summary>
    Dim strDia As String
    Public Sub New(lstPedidos As List(Of pedido), lstClientesAVisitar As List(Of cliente_sucursal), vendedor As usuario, strDia As String)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Me.Vendedor = vendedor
        Me.strDia = strDia
        ' AddRange copies the caller's references into the field's own list instead of keeping the
        ' caller's list.
        lstClientesSucursalAVisitar.AddRange(lstClientesAVisitar)
        Me.lstPedidos = lstPedidos
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

    Private Sub DlgClienteSucursalZona_Load(sender As Object, e As EventArgs) Handles Me.Load
        ClsEstilo.AplicarEstilo(Me, ClsVariablesSesion.Instancia)
        dgvClientesZonas.AutoGenerateColumns = False
        dgvZonas.AutoGenerateColumns = False : dgvClientes.AutoGenerateColumns = False
        ' Order branches missing from the visit list by id are appended, so a branch with an order
        ' is listed even if it was not scheduled; visit ids {3,5} with orders for 5 and 8 give
        ' {3,5,8}.
        For Each p In lstPedidos
            If Not lstClientesSucursalAVisitar.Exists(Function(c) c.id = p.cliente_sucursal_id) Then
                lstClientesSucursalAVisitar.Add(p.ClienteSucursal)
            End If
        Next

        ' The grid is bound to a new sorted list, so later changes to the field do not reach it.
        dgvClientesZonas.DataSource = lstClientesSucursalAVisitar.OrderBy(Function(x) x.Cliente.ApeyNom).ToList
        ' Runs after binding because it walks the grid's rows.
        PintarClientesVisitados()
        ' Filled before binding, because a bound List(Of T) does not tell the grid about later
        ' additions.
        buscarZonasVendedorConFrecuencias()
        dgvZonas.DataSource = lstZonasVendedorConFrecuenciaVisita
        ' Runs after the order merge above, so branches that come only from orders are also
        ' checked for frequencies.
        buscarClientesConFrecuencias()
        dgvClientes.DataSource = lstClientesConFrecuenciaVisita.OrderBy(Function(x) x.Cliente.ApeyNom).ToList
        Me.Text = "Vendedor: " & Vendedor.ApeyNom
        lblVendedor.Text = "Vendedor: " & Vendedor.ApeyNom
        lblClientes.Text = "Clientes con frecuencias el día: " & strDia
        lblZonas.Text = "Zonas con frecuencias el día: " & strDia

        ' The client panel is collapsed and its label hidden when no client matches the day; zones
        ' are handled the same way below.
        If lstClientesConFrecuenciaVisita.Count = 0 Then
            SplitContainer1.Panel2Collapsed = True
            lblClientes.Visible = False
        End If
        If lstZonasVendedorConFrecuenciaVisita.Count = 0 Then
            SplitContainer1.Panel1Collapsed = True
            lblZonas.Visible = False
        End If
        ' When neither list has rows, the outer container's first panel is collapsed as well.
        If lstClientesConFrecuenciaVisita.Count = 0 And lstZonasVendedorConFrecuenciaVisita.Count = 0 Then
            SplitContainer2.Panel1Collapsed = True
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub PintarClientesVisitados()
        For Each row As DataGridViewRow In dgvClientesZonas.Rows
            If row IsNot Nothing Then
                ' Compares the row's id cell with each order's branch id; a match means the branch
                ' already has an order.
                If lstPedidos.Exists(Function(x) x.cliente_sucursal_id = row.Cells(colIdZonaCliente.Index).Value) Then
                    row.DefaultCellStyle.BackColor = Color.DarkOliveGreen
                    ' The selection colour is set to the same green, so a selected visited row
                    ' keeps its marking.
                    row.DefaultCellStyle.SelectionBackColor = Color.DarkOliveGreen
                End If
            End If
        Next
        ' Back and fore colours are equal, so the legend box shows a solid swatch with no readable
        ' text.
        txtColorClientesVisitados.BackColor = Color.DarkOliveGreen
        txtColorClientesVisitados.ForeColor = Color.DarkOliveGreen
    End Sub

    Private Function buscarZonasVendedorConFrecuencias() As List(Of zona)
        If Vendedor.lst_Zona.Count > 0 Then
            For Each z In Vendedor.lst_Zona
                For Each fz In z.vListaFrecuenciaVisita.lstFrecuenciaVisitas
                    ' ToUpper makes the type check case-insensitive, and Contains accepts any type
                    ' text that includes the word.
                    If fz.tipo.ToUpper.Contains("PREVENTISTA") Then
                        ' Only these exact day strings are handled: "miércoles" is matched only
                        ' with the accent, while Saturday is matched with or without it. Any other
                        ' value, such as "domingo", matches no case and adds nothing.
                        Select Case strDia
                            Case "lunes"
                                If fz.lunes Then
                                    ' The id check keeps a zone single even when several entries
                                    ' match; two PREVENTISTA entries with martes set add the zone
                                    ' once.
                                    If Not lstZonasVendedorConFrecuenciaVisita.Exists(Function(x) x.id = z.id) Then
                                        lstZonasVendedorConFrecuenciaVisita.Add(z)
                                    End If
                                End If
                            Case "martes"
                                If fz.martes Then
                                    If Not lstZonasVendedorConFrecuenciaVisita.Exists(Function(x) x.id = z.id) Then
                                        lstZonasVendedorConFrecuenciaVisita.Add(z)
                                    End If
                                End If
                            Case "miércoles"
                                If fz.miercoles Then
                                    If Not lstZonasVendedorConFrecuenciaVisita.Exists(Function(x) x.id = z.id) Then
                                        lstZonasVendedorConFrecuenciaVisita.Add(z)
                                    End If
                                End If
                            Case "jueves"
                                If fz.jueves Then
                                    If Not lstZonasVendedorConFrecuenciaVisita.Exists(Function(x) x.id = z.id) Then
                                        lstZonasVendedorConFrecuenciaVisita.Add(z)
                                    End If
                                End If
                            Case "viernes"
                                If fz.viernes Then
                                    If Not lstZonasVendedorConFrecuenciaVisita.Exists(Function(x) x.id = z.id) Then
                                        lstZonasVendedorConFrecuenciaVisita.Add(z)
                                    End If
                                End If
                            Case "sabado", "sábado"
                                If fz.sabado Then
                                    If Not lstZonasVendedorConFrecuenciaVisita.Exists(Function(x) x.id = z.id) Then
                                        lstZonasVendedorConFrecuenciaVisita.Add(z)
                                    End If
                                End If
                        End Select
                    End If
                Next
            Next
        End If
    End Function

    ''' <summary>
    ''' Applies the same scan as the zone search to every branch in the visit list, including the
    ''' branches merged from orders.
    ''' </summary>
    Private Function buscarClientesConFrecuencias()
        If lstClientesSucursalAVisitar.Count > 0 Then
            For Each c In lstClientesSucursalAVisitar
                ' Every frequency entry of a branch is checked; the first matching entry adds the
                ' branch, and the id check skips later matches.
                For Each fc In c.vListaFrecuenciaVisita.lstFrecuenciaVisitas
                    If fc.tipo.ToUpper.Contains("PREVENTISTA") Then
                        Select Case strDia
                            Case "lunes"
                                If fc.lunes Then
                                    If Not lstClientesConFrecuenciaVisita.Exists(Function(x) x.id = c.id) Then
                                        lstClientesConFrecuenciaVisita.Add(c)
                                    End If
                                End If
                            Case "martes"
                                If fc.martes Then
                                    If Not lstClientesConFrecuenciaVisita.Exists(Function(x) x.id = c.id) Then
                                        lstClientesConFrecuenciaVisita.Add(c)
                                    End If
                                End If
                            Case "miércoles"
                                If fc.miercoles Then
                                    If Not lstClientesConFrecuenciaVisita.Exists(Function(x) x.id = c.id) Then
                                        lstClientesConFrecuenciaVisita.Add(c)
                                    End If
                                End If
                            Case "jueves"
                                If fc.jueves Then
                                    If Not lstClientesConFrecuenciaVisita.Exists(Function(x) x.id = c.id) Then
                                        lstClientesConFrecuenciaVisita.Add(c)
                                    End If
                                End If
                            Case "viernes"
                                If fc.viernes Then
                                    If Not lstClientesConFrecuenciaVisita.Exists(Function(x) x.id = c.id) Then
                                        lstClientesConFrecuenciaVisita.Add(c)
                                    End If
                                End If
                            Case "sabado", "sábado"
                                If fc.sabado Then
                                    If Not lstClientesConFrecuenciaVisita.Exists(Function(x) x.id = c.id) Then
                                        lstClientesConFrecuenciaVisita.Add(c)
                                    End If
                                End If
                        End Select
                    End If
                Next
            Next
        End If
    End Function

End Class
