''' <summary>One run of greetings or notices of a category, by a user, for a span of dates.</summary>
Public Class salutacion
    Inherits EntidadBase

    Public Property id As Integer
    Public Property empresa_id As Integer
    Public Property usuario_id As Integer
    Public Property salutacion_categoria_id As Integer
    Public Property fecha_desde As Date = dbCOLUMNS.FechaVacia
    Public Property fecha_hasta As Date = dbCOLUMNS.FechaVacia
    ''' <summary>Subject and text of a mail template (see ClsCampaniaComunicacion for its fields).</summary>
    Public Property asunto As String = ""
    Public Property texto As String = ""

    Public ReadOnly Property Salutacion_categoria As salutacion_categoria
        Get
            Return PorId(Of salutacion_categoria)(salutacion_categoria_id)
        End Get
    End Property

    ''' <summary>The mail templates of the company in force today: those whose category has a TIPO, newest first.</summary>
    Public Shared Function FillListPlantillaActiva() As List(Of salutacion)
        Dim s = ClsVariablesSesion.Instancia
        Return FillList(Of salutacion)("SELECT * FROM salutacion WHERE empresa_id = @p0 AND DATE(fecha_desde) <= @p1 AND DATE(fecha_hasta) >= @p1 ORDER BY id DESC",
                                       s.getConn, s.getTrn, s.Empresa.id, s.FechaHoy).FindAll(Function(x) x.Salutacion_categoria.vTipoAdic <> "")
    End Function

    ''' <summary>The template of the kind in force today, or an empty one (id 0) when there is none.</summary>
    Public Shared Function getPlantilla(tipo As String) As salutacion
        Return If(FillListPlantillaActiva().Find(Function(x) x.Salutacion_categoria.vTipoAdic = tipo), New salutacion)
    End Function

End Class
