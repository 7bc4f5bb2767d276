''' <summary>The zones the user drives (zona.usuario_chofer_id), as held in ClsEnumerados.lstZona.</summary>
Partial Public Class usuario
    Public ReadOnly Property lst_ZonaChoferes As List(Of zona)
        Get
            Return ClsEnumerados.Instancia.lstZona.FindAll(Function(z) z.usuario_chofer_id = id)
        End Get
    End Property
End Class
