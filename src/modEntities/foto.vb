''' <summary>A photo: the file (adicionales NOMBRE and PATH) kept by the photo web service; fotoReal holds its bytes once fetched.</summary>
Public Class foto
    Inherits EntidadBase

    Public Property id As Integer
    Public Property modelo_id As Integer
    Public Property orden_id As Integer
    Public Property adicionales As String = ""

    Public Property fotoReal As Byte()
    ''' <summary>The file as the screens hand it on, and the bytes to store when the foto is saved.</summary>
    Public Property foto As Byte()
    Public Property vArchivoAGuardar As Byte()

    Public ReadOnly Property Modelo As modelo
        Get
            Return PorId(Of modelo)(modelo_id)
        End Get
    End Property

    Public ReadOnly Property vAdicNombreArchivo As String
        Get
            Return getAdicional("NOMBRE")
        End Get
    End Property

    Public ReadOnly Property vEsImagen As Boolean
        Get
            Return {".jpg", ".jpeg", ".png", ".bmp", ".gif"}.Contains(IO.Path.GetExtension(vAdicNombreArchivo).ToLower)
        End Get
    End Property

End Class
