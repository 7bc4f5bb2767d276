''' <summary>What Mono's grid leaves undone for a grid bound to a BindingSource, done as the .NET grid does it by itself:
''' a grid bound before the source gets its list leaves its designer columns unbound (empty cells), so it is bound again,
''' once, when the first list arrives; DataBindingComplete is raised again when the list changes; and a shorter new list
''' moves the current row back inside it before the grid reads it.</summary>
Partial Public Class ClsEstilo

    Private Shared ReadOnly Enlazadas As New Runtime.CompilerServices.ConditionalWeakTable(Of DataGridView, Object)
    Private Shared ReadOnly AlCompletar As Reflection.MethodInfo = GetType(DataGridView).GetMethod("OnDataBindingComplete", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

    ''' <summary>Applied by AplicarEstilo to each grid, once (only under Mono).</summary>
    Private Shared Sub EnlazarColumnas(dgv As DataGridView)
        If Type.GetType("Mono.Runtime") Is Nothing Then Return
        Dim marca As Object = Nothing
        If Enlazadas.TryGetValue(dgv, marca) Then Return
        Enlazadas.Add(dgv, dgv)
        Dim hecho = False
        Dim enlazar As EventHandler = Sub(s, e)
                                          If hecho Then Return
                                          Dim bs = TryCast(dgv.DataSource, BindingSource)
                                          If bs Is Nothing OrElse bs.DataSource Is Nothing Then Return
                                          If Not dgv.Columns.Cast(Of DataGridViewColumn).Any(Function(c) c.DataPropertyName <> "" AndAlso Not c.IsDataBound) Then Return
                                          hecho = True
                                          dgv.DataSource = Nothing
                                          dgv.DataSource = bs
                                      End Sub
        Dim completar As ComponentModel.ListChangedEventHandler =
            Sub(s, e)
                If e.ListChangedType <= ComponentModel.ListChangedType.ItemChanged Then AlCompletar.Invoke(dgv, {New DataGridViewBindingCompleteEventArgs(e.ListChangedType)})
            End Sub
        Dim fuente As BindingSource = Nothing
        Dim cambio As EventHandler = Sub(s, e)
                                         If fuente IsNot Nothing Then
                                             RemoveHandler fuente.DataSourceChanged, enlazar
                                             RemoveHandler fuente.ListChanged, completar
                                         End If
                                         fuente = TryCast(dgv.DataSource, BindingSource)
                                         If fuente Is Nothing Then Return
                                         AddHandler fuente.DataSourceChanged, enlazar
                                         AddHandler fuente.ListChanged, completar
                                         RemoveHandler fuente.CurrencyManager.MetaDataChanged, AddressOf AjustarPosicion
                                         AddHandler fuente.CurrencyManager.MetaDataChanged, AddressOf AjustarPosicion
                                     End Sub
        AddHandler dgv.DataSourceChanged, cambio
        cambio(dgv, EventArgs.Empty)
        enlazar(dgv, EventArgs.Empty)
    End Sub

    ''' <summary>A new list is in the source and its grid is about to read the current row: a position past the new end is
    ''' brought back inside it (Refresh sets it to the last row) first.</summary>
    Private Shared Sub AjustarPosicion(sender As Object, e As EventArgs)
        Dim cm = CType(sender, CurrencyManager)
        If cm.Position >= cm.Count Then cm.Refresh()
    End Sub

End Class
