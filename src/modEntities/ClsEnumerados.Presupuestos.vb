''' <summary>The lists the quote screens read: branches, the heading tree and the quote situations.</summary>
Partial Public Class ClsEnumerados

    ''' <summary>The branches of the session's company, first an item "TODAS" (id 0) when conTodas.</summary>
    Public Function get_lst_SucursalesSesionTodas(Optional soloSesion As Boolean = False, Optional conTodas As Boolean = True, Optional dummy As Boolean = False) As List(Of sucursal)
        Dim s = ClsVariablesSesion.Instancia
        Dim lst = If(soloSesion, New List(Of sucursal) From {s.Sucursal},
                     EntidadBase.FillList(Of sucursal)("SELECT * FROM sucursal WHERE empresa_id = @p0 ORDER BY nro", s.getConn, s.getTrn, s.Empresa.id))
        If conTodas Then lst.Insert(0, New sucursal With {.id = 0, .nombre = "TODAS"})
        Return lst
    End Function

    Public Function lst_SucursalesSesionTodas(Optional soloSesion As Boolean = False, Optional conTodas As Boolean = True) As List(Of sucursal)
        Return get_lst_SucursalesSesionTodas(soloSesion, conTodas)
    End Function

    ''' <summary>The headings as a tree (each followed by its children, indented), first an item "TODOS" (id 0) when conTodos.</summary>
    Public Function get_TreeRubros(conTodos As Boolean, Optional raiz As rubro = Nothing) As List(Of rubro)
        Dim todos = lst_Rubro
        Dim res As New List(Of rubro)
        If conTodos Then res.Add(New rubro With {.id = 0, .descripcion = "TODOS"})
        Dim agregar As Action(Of Integer, Integer) = Nothing
        agregar = Sub(padre As Integer, nivel As Integer)
                      For Each r In todos.Where(Function(x) x.rubro_padre_id = padre AndAlso x.id <> padre).OrderBy(Function(x) x.descripcion)
                          r.vNivel = nivel
                          res.Add(r)
                          agregar(r.id, nivel + 1)
                      Next
                  End Sub
        agregar(If(raiz Is Nothing, 0, raiz.id), 0)
        Return res
    End Function

    ''' <summary>The situations a quote may be put in (characteristics of type PRESUPUESTO.SITUACION).</summary>
    Public Function get_lst_CaracteristicaPresupuestoSituacion(Optional incluirBajas As Boolean = False) As List(Of caracteristica)
        Return lstCaracteristica.FindAll(Function(x) x.tipo = "PRESUPUESTO.SITUACION" AndAlso (incluirBajas OrElse Not x.baja))
    End Function

End Class
