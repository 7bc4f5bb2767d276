Imports modEntities

''' <summary>
''' Records who did each job of an order: pick a user, tick jobs and assign them (Todos / Ninguno / Sin asignar tick
''' them in bulk). The users end up on the order's job lines in memory; the caller saves them on OK. The program's
''' form lays the controls out (cbxUsuario, clbTrabajos, btnAsignar, btnTodos, btnNinguno, lklTodos, lklNinguno,
''' lklSinasignar, btnAceptar, btnCancelar, lblOrden); this form finds them by name when it loads and runs them.
''' </summary>
Public Class FrmTrabajosUsuario
    Inherits Form

    Protected ReadOnly Orden As orden
    Private ReadOnly _antes As New Dictionary(Of orden_trabajo, Integer)

    ''' <summary>A job line as the list shows it.</summary>
    Private Class Item
        Public ReadOnly Trabajo As orden_trabajo
        Public Sub New(t As orden_trabajo)
            Trabajo = t
        End Sub
        Public Overrides Function ToString() As String
            Return Trabajo.vCodDescripcion & "  -  " & If(Trabajo.usuario_id = 0, "(sin asignar)", Trabajo.Usuario.ApeyNom)
        End Function
    End Class

    Public Sub New()
    End Sub

    Public Sub New(orden As orden)
        Me.Orden = orden
        For Each t In Trabajos()
            _antes(t) = t.usuario_id
        Next
    End Sub

    ''' <summary>The jobs of the order a user can be recorded for (not voided, not discount lines).</summary>
    Private Function Trabajos() As List(Of orden_trabajo)
        Return Orden.lst_OrdenTrabajo.Where(Function(x) x.EstadoFila <> "D" AndAlso Not x.vAnulado AndAlso x.trabajo_precio_id > 0).ToList
    End Function

    Private Function Ctl(Of T As Control)(nombre As String) As T
        Return TryCast(Controls.Find(nombre, True).FirstOrDefault, T)
    End Function

    Private ReadOnly Property Lista As CheckedListBox
        Get
            Return Ctl(Of CheckedListBox)("clbTrabajos")
        End Get
    End Property

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If Orden Is Nothing Then Return
        Dim lbl = Ctl(Of Label)("lblOrden")
        If lbl IsNot Nothing Then lbl.Text = "Orden Nro: " & Orden.nro_orden
        Dim cbx = Ctl(Of ComboBox)("cbxUsuario")
        cbx.DisplayMember = "ApeyNom"
        cbx.DataSource = EntidadBase.FillList(Of usuario)("SELECT * FROM usuario WHERE activo = 1 ORDER BY apellido, nombre", ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
        Mostrar(Function(t) t.usuario_id = 0)
        AddHandler Ctl(Of Button)("btnAsignar").Click, AddressOf Asignar
        For Each n In {"btnTodos", "lklTodos"}
            AddHandler Ctl(Of Control)(n).Click, Sub() Marcar(Function(t) True)
        Next
        For Each n In {"btnNinguno", "lklNinguno"}
            AddHandler Ctl(Of Control)(n).Click, Sub() Marcar(Function(t) False)
        Next
        AddHandler Ctl(Of Control)("lklSinasignar").Click, Sub() Marcar(Function(t) t.usuario_id = 0)
        AddHandler Ctl(Of Button)("btnAceptar").Click, Sub()
                                                            DialogResult = DialogResult.OK
                                                            Close()
                                                        End Sub
        AddHandler Ctl(Of Button)("btnCancelar").Click, Sub()
                                                             DialogResult = DialogResult.Cancel
                                                             Close()
                                                         End Sub
    End Sub

    ''' <summary>Cancelling gives every job back the user it had.</summary>
    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        If DialogResult <> DialogResult.OK Then
            For Each kv In _antes
                kv.Key.usuario_id = kv.Value
            Next
        End If
        MyBase.OnFormClosed(e)
    End Sub

    Private Sub Mostrar(marcado As Func(Of orden_trabajo, Boolean))
        Lista.Items.Clear()
        For Each t In Trabajos()
            Lista.Items.Add(New Item(t), marcado(t))
        Next
    End Sub

    Private Sub Marcar(marcado As Func(Of orden_trabajo, Boolean))
        For i = 0 To Lista.Items.Count - 1
            Lista.SetItemChecked(i, marcado(CType(Lista.Items(i), Item).Trabajo))
        Next
    End Sub

    ''' <summary>Records the user chosen on the ticked jobs.</summary>
    Private Sub Asignar(sender As Object, e As EventArgs)
        Dim u = TryCast(Ctl(Of ComboBox)("cbxUsuario").SelectedItem, usuario)
        If u Is Nothing Then MessageBox.Show("Seleccione el usuario.") : Return
        If Lista.CheckedItems.Count = 0 Then MessageBox.Show("Marque los trabajos realizados por " & u.ApeyNom & ".") : Return
        For Each it As Item In Lista.CheckedItems
            it.Trabajo.Usuario = u
        Next
        Mostrar(Function(t) t.usuario_id = 0)
    End Sub

End Class
