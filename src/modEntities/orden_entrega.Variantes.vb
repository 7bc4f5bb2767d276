''' <summary>Members of orden_entrega that the route sheet built from pending orders reads.</summary>
Partial Public Class orden_entrega
    Implements ComponentModel.INotifyPropertyChanged

    Public Property observacion As String = ""

    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

    Private _v_Seleccionada As Boolean
    ''' <summary>Ticked on the sheet being built (its grid row shows the change).</summary>
    Public Property v_Seleccionada As Boolean
        Get
            Return _v_Seleccionada
        End Get
        Set(value As Boolean)
            _v_Seleccionada = value
            RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs("v_Seleccionada"))
        End Set
    End Property

    ''' <summary>The client branch the order goes to: that of the invoice of its first line.</summary>
    Public ReadOnly Property ClienteSucursal As cliente_sucursal
        Get
            Dim l = lstOrdenEntregaLinea.FirstOrDefault(Function(x) x.factura_linea_id > 0)
            Return If(l Is Nothing, New cliente_sucursal, Uno(Of cliente_sucursal)(Uno(Of factura)(l.Factura_linea.factura_id).cliente_sucursal_id))
        End Get
    End Property

    Public ReadOnly Property v_Cliente As String
        Get
            Return Entidad.ApeyNom
        End Get
    End Property

    Public ReadOnly Property v_DireccionDeClienteSucursal As String
        Get
            Dim cs = ClienteSucursal
            Return If(cs.id > 0, cs.direccion, Entidad.direccion)
        End Get
    End Property

    Public ReadOnly Property v_Sucursal As String
        Get
            Return Uno(Of sucursal)(sucursal_id).nombre
        End Get
    End Property

    Public ReadOnly Property v_Usuario As String
        Get
            Return Usuario.ApeyNom
        End Get
    End Property

End Class
