''' <summary>Under Mono a grid bound to a BindingSource before the source gets its list leaves its designer columns unbound
''' (empty cells); the grid is bound again, once, when the source's first list arrives, as the .NET grid does by itself.</summary>
Partial Public Class ClsEstilo

    ''' <summary>Applies it to the grids of the form (only under Mono).</summary>
    Public Shared Sub EnlazarGrillas(c As Control)
        If Type.GetType("Mono.Runtime") Is Nothing Then Return
        If TypeOf c Is DataGridView Then EnlazarColumnas(CType(c, DataGridView))
        For Each h As Control In c.Controls
            EnlazarGrillas(h)
        Next
    End Sub

    Private Shared Sub EnlazarColumnas(dgv As DataGridView)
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
        Dim fuente As BindingSource = Nothing
        Dim cambio As EventHandler = Sub(s, e)
                                         If fuente IsNot Nothing Then RemoveHandler fuente.DataSourceChanged, enlazar
                                         fuente = TryCast(dgv.DataSource, BindingSource)
                                         If fuente IsNot Nothing Then AddHandler fuente.DataSourceChanged, enlazar
                                     End Sub
        AddHandler dgv.DataSourceChanged, cambio
        cambio(dgv, EventArgs.Empty)
        enlazar(dgv, EventArgs.Empty)
    End Sub

End Class
