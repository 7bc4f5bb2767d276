''' <summary>The addresses of the outside servers, each from its parameter (by default on this machine).</summary>
Friend Module Ajustes

    Friend Function Direccion(nombre As String, ruta As String) As String
        Return parametro.GetValor(nombre, "http://127.0.0.1/" & ruta, "Dirección del servicio externo (" & ruta & ").", ClsEnumerados.Acceso.Sistema, "WEBSERVICES")
    End Function

End Module
