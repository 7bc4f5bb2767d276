Imports modEntities

''' <summary>Where the images and documents of the system are kept.</summary>
Public Class ClsImagenFoto

    ''' <summary>The folder (or web-service path) new files go to, from the parameter "PATH FOTOS".</summary>
    Public Shared ReadOnly Property PathAUtilizar As String
        Get
            Return parametro.GetValor("PATH FOTOS", "fotos", "Carpeta (o ruta del servicio web) donde se guardan las imágenes y comprobantes.")
        End Get
    End Property

    ''' <summary>The screens that use this may add images (not only documents).</summary>
    Public Property PermiteImagen As Boolean

    ''' <summary>Saves the fotos: new ones are stored at the photo service and get their row, deleted ones ("D") lose it. False when one could not be stored.</summary>
    Public Function PersistirFotos(lst As List(Of foto)) As Boolean
        Dim s = ClsVariablesSesion.Instancia
        Dim ok = True
        For Each f In If(lst, New List(Of foto)).ToList
            If f.EstadoFila = "D" Then
                If f.id > 0 Then f.Delete(s.getConn, s.getTrn)
                lst.Remove(f)
            ElseIf f.id = 0 Then
                If f.fotoReal Is Nothing Then f.fotoReal = If(f.vArchivoAGuardar, f.foto)
                If f.getAdicional("PATH") = "" Then f.setAdicional("PATH", PathAUtilizar)
                If f.fotoReal IsNot Nothing AndAlso Not modWebServices.ClsFoto.SubirWsFoto(f) Then ok = False : Continue For
                f.Insert(s.getConn, s.getTrn)
            ElseIf f.EstadoFila = "U" Then
                f.Update(s.getConn, s.getTrn)
            End If
        Next
        Return ok
    End Function

End Class
