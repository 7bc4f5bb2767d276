' Keeps one zone and a list of zones, both drawn from the ClsEnumerados cache. CargarLstZona
' filters and orders the cached zones. PersistirZona writes the zone according to its EstadoFila
' and then clears the cached lstZona so later reads see the change. BajaZona retires a zone by
' stamping baja and saving it as an update.
Imports modEntities
Imports modRecursos
Public Class ClsZona
    Inherits ClsMain

#Region "Atributos"
    Dim _Zona As zona
#End Region

#Region "Propiedades"
    Public Property Zona() As zona
        Get
            If _Zona Is Nothing Then _Zona = New zona
            Return _Zona
        End Get
        Set(ByVal value As zona)
            _Zona = value
        End Set
    End Property
#End Region

#Region "Listas Genericas"
    Dim _lstZona As List(Of zona)
    Public Property lstZona() As List(Of zona)
        Get
            If _lstZona Is Nothing Then _lstZona = New List(Of zona)
            Return _lstZona
        End Get
        Set(ByVal value As List(Of zona))
            _lstZona = value
        End Set
    End Property

#End Region

#Region " Métodos "
    ''' <summary>
    ''' The search is case-insensitive and matches either descripcion or nombre. An empty string
    ''' copies the whole cache into a new list, so the sorting below never reorders the cached list
    ''' itself.
    ''' </summary>
    Public Sub CargarLstZona(Optional ByVal Str As String = "")
        If Str.Length > 0 Then
            lstZona = ClsEnumerados.Instancia.lstZonaTodas.Where(Function(z) z.descripcion.ToLower.Contains(Str.ToLower) Or z.nombre.ToLower.Contains(Str.ToLower)).ToList
        Else
            lstZona = ClsEnumerados.Instancia.lstZonaTodas.Select(Function(z) z).ToList
        End If
        If lstZona IsNot Nothing Then
            If lstZona.Count > 0 Then lstZona = lstZona.OrderBy(Function(x) x.v_CodNombre).ToList
        End If
    End Sub
    Public Sub PersistirZona()
        With Zona
            Select Case .EstadoFila
                Case "N"
                    ' Insert returns the new key, which is stored so the zone can be updated or
                    ' deleted later.
                    .id = .Insert(getConn, gettrn)
                Case "U"
                    .Update(getConn, gettrn)
                Case "D"
                    .Delete(getConn, gettrn)
            End Select
        End With
        ' The cached list is cleared whatever the flag was, even when nothing was written.
        ClsEnumerados.Instancia.lstZona = Nothing
    End Sub
    ''' <summary>
    ''' A retirement is an update that sets baja to the session time. The row is not deleted.
    ''' </summary>
    Public Sub BajaZona()
        With Zona
            .baja = ClsVariablesSesion.Instancia.FechaHora
            .EstadoFila = "U"
        End With
        PersistirZona()
    End Sub
#End Region


End Class
