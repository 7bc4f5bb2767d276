Imports System.ComponentModel

''' <summary>A bindable list that a grid sorts by clicking its column headers.</summary>
Public Class SortList(Of T)
    Inherits BindingList(Of T)

    Private _ordenada As Boolean
    Private _direccion As ListSortDirection
    Private _propiedad As PropertyDescriptor

    Public Sub New(lista As IList(Of T))
        ' A List(Of T) is wrapped as it is, so sorting in the grid also reorders the caller's
        ' list. Any other IList is copied first.
        MyBase.New(If(TryCast(lista, List(Of T)), New List(Of T)(lista)))
    End Sub

    Protected Overrides ReadOnly Property SupportsSortingCore As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides ReadOnly Property IsSortedCore As Boolean
        Get
            Return _ordenada
        End Get
    End Property

    Protected Overrides ReadOnly Property SortDirectionCore As ListSortDirection
        Get
            Return _direccion
        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore As PropertyDescriptor
        Get
            Return _propiedad
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(prop As PropertyDescriptor, direction As ListSortDirection)
        ' The cast holds because the constructor always hands the base class a List(Of T).
        Dim items = CType(Me.Items, List(Of T))
        ' OrderBy is stable, and Nothing sorts first. Comparer(Of Object).Default needs the
        ' column's values to be mutually comparable.
        Dim orden = items.OrderBy(Function(x) prop.GetValue(x), Comparer(Of Object).Default).ToList
        ' Reversing the ascending result also reverses the order of equal keys.
        If direction = ListSortDirection.Descending Then orden.Reverse()
        items.Clear()
        items.AddRange(orden)
        _ordenada = True : _direccion = direction : _propiedad = prop
        ' Reset tells a bound grid to redraw every row, since all positions may have changed.
        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub

    Protected Overrides Sub RemoveSortCore()
        ' Only the flag is cleared; the items stay in their sorted order.
        _ordenada = False
    End Sub

End Class
