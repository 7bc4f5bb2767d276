Imports modEntities

''' <summary>The state ClsLogistica works on. Object and list properties create an empty instance when read
''' while unset; setting Nothing resets them.</summary>
Partial Public Class ClsLogistica
    Inherits ClsMain

    Private _lstClienteSucursal As List(Of cliente_sucursal)
    Private _AgendaRuta As agenda_ruta, _lstAgendaRuta As List(Of agenda_ruta)

    ''' <summary>The zone being worked on, held by a ClsZona (the class that already keeps it).</summary>
    Private ReadOnly ClsZon As New ClsZona
    Public Property Zona As zona
        Get
            Return ClsZon.Zona
        End Get
        Set(value As zona)
            ClsZon.Zona = value
        End Set
    End Property

    Public Property Usuario As usuario
    Public Property Punto As punto

    Public Property lstClienteSucursal As List(Of cliente_sucursal)
        Get
            If _lstClienteSucursal Is Nothing Then _lstClienteSucursal = New List(Of cliente_sucursal)
            Return _lstClienteSucursal
        End Get
        Set(value As List(Of cliente_sucursal))
            _lstClienteSucursal = value
        End Set
    End Property

    Public Property AgendaRuta As agenda_ruta
        Get
            If _AgendaRuta Is Nothing Then _AgendaRuta = New agenda_ruta
            Return _AgendaRuta
        End Get
        Set(value As agenda_ruta)
            _AgendaRuta = value
        End Set
    End Property

    Public Property lstAgendaRuta As List(Of agenda_ruta)
        Get
            If _lstAgendaRuta Is Nothing Then _lstAgendaRuta = New List(Of agenda_ruta)
            Return _lstAgendaRuta
        End Get
        Set(value As List(Of agenda_ruta))
            _lstAgendaRuta = value
        End Set
    End Property

End Class
