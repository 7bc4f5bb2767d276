''' <summary>The tree of headings: a heading may hang from another (rubro_padre_id).</summary>
Partial Public Class rubro

    Public Property rubro_padre_id As Integer

    ''' <summary>Depth in the tree, set by ClsEnumerados.get_TreeRubros.</summary>
    Public Property vNivel As Integer

    ''' <summary>The description indented by its depth, for lists.</summary>
    Public ReadOnly Property DescripcionModif As String
        Get
            Return New String(" "c, vNivel * 3) & descripcion
        End Get
    End Property

    ''' <summary>All headings below this one (children, grandchildren...).</summary>
    Public ReadOnly Property v_lst_Hijos As List(Of rubro)
        Get
            Dim todos = ClsEnumerados.Instancia.lst_Rubro
            Dim res As New List(Of rubro)
            Dim nivel = todos.FindAll(Function(x) x.rubro_padre_id = id AndAlso id > 0)
            While nivel.Count > 0
                res.AddRange(nivel)
                Dim ids = nivel.Select(Function(x) x.id).ToList
                nivel = todos.FindAll(Function(x) ids.Contains(x.rubro_padre_id) AndAlso Not res.Contains(x))
            End While
            Return res
        End Get
    End Property

End Class
