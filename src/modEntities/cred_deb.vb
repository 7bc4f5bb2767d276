Imports MySql.Data.MySqlClient

''' <summary>Links a credit/debit note line (cred_deb_linea_id) to the line it credits (factura_linea_id).</summary>
Public Class cred_deb
    Inherits EntidadBase

    Public Property id As Integer
    Public Property factura_linea_id As Integer
    ''' <summary>
    ''' Zero means no credit-note line has been written for the link yet;
    ''' factura.v_isHaveNotaCreditoDeHojaRuta treats such a link as a pending credit.
    ''' </summary>
    Public Property cred_deb_linea_id As Integer

    Private _Factura_linea As factura_linea
    Public Property Factura_linea As factura_linea
        Get
            ' Recargar looks at the cached object and the id to decide whether to read the line
            ' again through Uno. The setter can put in a line that is already loaded, which avoids
            ' that read.
            If Recargar(_Factura_linea, factura_linea_id) Then _Factura_linea = Uno(Of factura_linea)(factura_linea_id)
            Return _Factura_linea
        End Get
        Set(value As factura_linea)
            _Factura_linea = value
        End Set
    End Property

    Private _Cred_Deb_Linea As factura_linea
    ''' <summary>
    ''' Both ends of the link are factura_line rows, because the credit note's own line is stored in
    ''' factura_linea too.
    ''' </summary>
    Public Property Cred_Deb_Linea As factura_linea
        Get
            If Recargar(_Cred_Deb_Linea, cred_deb_linea_id) Then _Cred_Deb_Linea = Uno(Of factura_linea)(cred_deb_linea_id)
            Return _Cred_Deb_Linea
        End Get
        Set(value As factura_linea)
            _Cred_Deb_Linea = value
        End Set
    End Property

End Class
