''' <summary>A brand; pertenece lists what it is a brand of ("VEHICULO,NEUMATICO,EQUIPO").</summary>
Public Class marca
    Inherits EntidadBase

    Public Property id As Integer
    Public Property descripcion As String = ""
    Public Property pertenece As String = ""
    Public Property activo As Boolean = True

    Public ReadOnly Property v_Baja As Boolean
        Get
            ' True for a deactivated brand.
            Return Not activo
        End Get
    End Property

    ''' <summary>The brand's active models.</summary>
    Public ReadOnly Property v_LstModeloActivos As List(Of modelo)
        Get
            Dim s = ClsVariablesSesion.Instancia
            ' Not cached: every read runs a new query on the session's connection and transaction,
            ' and returns only models with activo = 1.
            Return FillList(Of modelo)("SELECT * FROM modelo WHERE marca_id = @p0 AND activo = 1", s.getConn, s.getTrn, id)
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' ToString gives the description.
        Return descripcion
    End Function

End Class
