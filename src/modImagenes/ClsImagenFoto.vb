Imports modEntities

''' <summary>Where the images and documents of the system are kept.</summary>
Public Class ClsImagenFoto

    ''' <summary>The folder (or web-service path) new files go to, from the parameter "PATH FOTOS".</summary>
    Public Shared ReadOnly Property PathAUtilizar As String
        Get
            Return parametro.GetValor("PATH FOTOS", "fotos", "Carpeta (o ruta del servicio web) donde se guardan las imágenes y comprobantes.")
        End Get
    End Property

End Class
