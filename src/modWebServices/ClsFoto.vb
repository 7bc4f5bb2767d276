Imports System.IO

''' <summary>
''' The photo and PDF web service (parameter "WEBSERVICE FOTOS URL"): each foto is a file kept there
''' under its adicionales PATH (folder) and NOMBRE (file name).
''' </summary>
Public Class ClsFoto

    Private Shared Function Servicio() As WsFotos.ServidorFotos
        Return New WsFotos.ServidorFotos(Direccion("WEBSERVICE FOTOS URL", "fotos"))
    End Function

    Public Shared Function WebServiceAvailable() As Boolean
        Try
            Return Servicio().Disponible()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Fetches the files of the fotos into fotoReal; with miniatura, images come reduced to a thumbnail.</summary>
    Public Shared Sub GetWsFotos(lst As List(Of foto), miniatura As Boolean)
        Dim ws = Servicio()
        For Each f In lst
            Dim datos = ws.ObtenerArchivo(f.getAdicional("PATH"), f.vAdicNombreArchivo)
            If datos IsNot Nothing AndAlso miniatura AndAlso f.vEsImagen Then datos = Reducir(datos)
            If datos IsNot Nothing Then f.fotoReal = datos
        Next
    End Sub

    ''' <summary>Fetches the files of the fotos, full size, into fotoReal (with soloFaltantes, only where it is still empty).</summary>
    Public Shared Sub GetWsFotosReales(lst As List(Of foto), soloFaltantes As Boolean)
        Dim ws = Servicio()
        For Each f In lst.Where(Function(x) Not soloFaltantes OrElse x.fotoReal Is Nothing OrElse x.fotoReal.Length = 0)
            Dim datos = ws.ObtenerArchivo(f.getAdicional("PATH"), f.vAdicNombreArchivo)
            If datos IsNot Nothing Then f.fotoReal = datos
        Next
    End Sub

    ''' <summary>Keeps the foto's bytes (fotoReal) at the service under its PATH and NOMBRE; True when stored.</summary>
    Public Shared Function SubirWsFoto(f As foto) As Boolean
        Return Servicio().SubirArchivo(f.getAdicional("PATH"), f.vAdicNombreArchivo, f.fotoReal)
    End Function

    Private Shared Function Reducir(datos As Byte()) As Byte()
        Try
            Using ms As New MemoryStream(datos), img = Image.FromStream(ms)
                Dim k = Math.Min(1.0, 300.0 / Math.Max(img.Width, img.Height))
                Using bmp As New Bitmap(img, Math.Max(1, CInt(img.Width * k)), Math.Max(1, CInt(img.Height * k))), res As New MemoryStream
                    bmp.Save(res, Imaging.ImageFormat.Png)
                    Return res.ToArray
                End Using
            End Using
        Catch ex As ArgumentException
            Return datos
        End Try
    End Function

End Class
