''' <summary>Session lists of vehicles and equipment; each reloads on the next read after it is set to Nothing.</summary>
Partial Public Class ClsEnumerados

    ''' <summary>
    ''' A shared helper that runs the given SELECT through the session's connection and transaction.
    ''' The getters here and in the payment part of this class use it.
    ''' </summary>
    Private Shared Function Tabla(Of T As New)(sql As String) As List(Of T)
        Dim s = ClsVariablesSesion.Instancia
        Return EntidadBase.FillList(Of T)(sql, s.getConn, s.getTrn)
    End Function

    Private _lstMarca As List(Of marca)
    Public Property lstMarca As List(Of marca)
        Get
            ' Ordered by descripcion.
            If _lstMarca Is Nothing Then _lstMarca = Tabla(Of marca)("SELECT * FROM marca ORDER BY descripcion")
            Return _lstMarca
        End Get
        Set(value As List(Of marca))
            _lstMarca = value
        End Set
    End Property

    Private _lstCaracteristica As List(Of caracteristica)
    Public Property lstCaracteristica As List(Of caracteristica)
        Get
            ' Ordered by tipo, orden and descripcion. Code that filters by tipo, such as
            ' FrmCaracteristica and get_lst_CaracteristicaPresupuestoSituacion, keeps this order.
            If _lstCaracteristica Is Nothing Then _lstCaracteristica = Tabla(Of caracteristica)("SELECT * FROM caracteristica ORDER BY tipo, orden, descripcion")
            Return _lstCaracteristica
        End Get
        Set(value As List(Of caracteristica))
            _lstCaracteristica = value
        End Set
    End Property

    Private _lst_Salutacion_categoria As List(Of salutacion_categoria)
    Public Property lst_Salutacion_categoria As List(Of salutacion_categoria)
        Get
            ' There is no ORDER BY, so rows come in whatever order the database returns.
            If _lst_Salutacion_categoria Is Nothing Then _lst_Salutacion_categoria = Tabla(Of salutacion_categoria)("SELECT * FROM salutacion_categoria")
            Return _lst_Salutacion_categoria
        End Get
        Set(value As List(Of salutacion_categoria))
            _lst_Salutacion_categoria = value
        End Set
    End Property

    Private _lstFormularioConfiguracion As List(Of formulario_configuracion)
    Public Property lstFormularioConfiguracion As List(Of formulario_configuracion)
        Get
            ' Loaded whole and unordered; callers look up their own entries.
            If _lstFormularioConfiguracion Is Nothing Then _lstFormularioConfiguracion = Tabla(Of formulario_configuracion)("SELECT * FROM formulario_configuracion")
            Return _lstFormularioConfiguracion
        End Get
        Set(value As List(Of formulario_configuracion))
            _lstFormularioConfiguracion = value
        End Set
    End Property

    Private _lstPropiedadesDimensiones As List(Of String)
    ''' <summary>The tyre sizes entered in check-ins so far (for autocomplete).</summary>
    Public Property lstPropiedadesDimensiones As List(Of String)
        Get
            If _lstPropiedadesDimensiones Is Nothing Then
                ' LIKE narrows the rows to those whose adicionales text contains the key. Each
                ' value is then trimmed, and empty ones are dropped, repeats removed and the rest
                ' sorted. For example " 205/55 R16", "205/55 R16" and "" give the single entry
                ' "205/55 R16". Distinct is case-sensitive, so "r16" and "R16" both stay.
                _lstPropiedadesDimensiones = Tabla(Of vehiculo_estado)("SELECT * FROM vehiculo_estado WHERE adicionales LIKE '%dimension_neumatico%'") _
                    .Select(Function(x) x.getAdicional("dimension_neumatico").Trim).Where(Function(d) d <> "").Distinct.OrderBy(Function(d) d).ToList
            End If
            Return _lstPropiedadesDimensiones
        End Get
        Set(value As List(Of String))
            ' Set to Nothing after a check-in so that new sizes appear on the next read.
            _lstPropiedadesDimensiones = value
        End Set
    End Property

End Class
