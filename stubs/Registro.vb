' Shared by the stand-ins for outside servers (each stubs/<Name> project compiles this file).
' A stand-in keeps what it got as one file per request in the folder of the setting "<Name>.Carpeta"
' (appSettings of the program), by default <temp>/modLogistica-stubs/<Name>. It answers only on this
' machine: an address whose host is not this machine can't be reached, as with the real server.
Imports System.IO
Imports System.Configuration

Public Module Registro

    Private _n As Integer

    Private ReadOnly Property Nombre As String
        Get
            Return GetType(Registro).Assembly.GetName().Name.Replace(".Stub", "")
        End Get
    End Property

    ''' <summary>The folder where this stand-in keeps what it got.</summary>
    Public ReadOnly Property Carpeta As String
        Get
            Dim c = ConfigurationManager.AppSettings(Nombre & ".Carpeta")
            If String.IsNullOrWhiteSpace(c) Then c = Path.Combine(Path.GetTempPath(), "modLogistica-stubs", Nombre)
            Directory.CreateDirectory(c)
            Return c
        End Get
    End Property

    ''' <summary>Records a request to the address (operation and its content) and returns the file written.</summary>
    Friend Function Recibir(url As String, operacion As String, contenido As String) As String
        Dim u As Uri = Nothing
        If Not Uri.TryCreate(url, UriKind.Absolute, u) Then Throw New Net.WebException("Dirección no válida: " & url)
        If Not u.IsLoopback Then Throw New Net.WebException("No es posible conectar con el servidor remoto " & u.Host)
        Dim n = Threading.Interlocked.Increment(_n)
        Dim archivo = Path.Combine(Carpeta, $"{Date.Now:yyyyMMdd-HHmmss-fff}-{Process.GetCurrentProcess.Id}-{n:0000}-{operacion}.txt")
        File.WriteAllText(archivo, "POST " & url & vbCrLf & vbCrLf & contenido, Text.Encoding.UTF8)
        Return archivo
    End Function

End Module
