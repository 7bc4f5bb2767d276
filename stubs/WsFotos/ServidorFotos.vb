' Stand-in for the photo and PDF web service, where the program keeps its images and the PDFs of
' its orders, quotes and receipts. It records each request (see Registro), keeps each uploaded file
' under <Carpeta>/archivos/<path>/<name> and gives it back when asked, as the service does.
Imports System.IO

Public Class ServidorFotos

    Public Property Url As String

    Public Sub New(url As String)
        Me.Url = url
    End Sub

    Private Shared Function Ruta(carpetaRemota As String, nombre As String) As String
        Dim partes = (If(carpetaRemota, "") & "/" & nombre).Split({"/"c, "\"c}, StringSplitOptions.RemoveEmptyEntries) _
                     .Where(Function(p) p <> "." AndAlso p <> "..").ToArray
        Return Path.Combine({Carpeta, "archivos"}.Concat(partes).ToArray)
    End Function

    ''' <summary>True when the service answers.</summary>
    Public Function Disponible() As Boolean
        Dim u As Uri = Nothing
        Return Uri.TryCreate(Url, UriKind.Absolute, u) AndAlso u.IsLoopback
    End Function

    ''' <summary>Keeps the file; True when it was stored.</summary>
    Public Function SubirArchivo(carpetaRemota As String, nombre As String, datos As Byte()) As Boolean
        Recibir(Url, "subir", $"path={carpetaRemota}{vbCrLf}nombre={nombre}{vbCrLf}bytes={If(datos Is Nothing, 0, datos.Length)}")
        If String.IsNullOrWhiteSpace(nombre) OrElse datos Is Nothing OrElse datos.Length = 0 Then Return False
        Dim archivo = Ruta(carpetaRemota, nombre)
        Directory.CreateDirectory(Path.GetDirectoryName(archivo))
        File.WriteAllBytes(archivo, datos)
        Return True
    End Function

    ''' <summary>The stored file, or Nothing when the service has none by that name.</summary>
    Public Function ObtenerArchivo(carpetaRemota As String, nombre As String) As Byte()
        Recibir(Url, "obtener", $"path={carpetaRemota}{vbCrLf}nombre={nombre}")
        Dim archivo = Ruta(carpetaRemota, nombre)
        Return If(File.Exists(archivo), File.ReadAllBytes(archivo), Nothing)
    End Function

End Class
