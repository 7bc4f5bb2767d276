Imports modEntities

''' <summary>
''' The images of a work order (its fotos): shows them and, when allowed, adds images from files. With persistir the
''' new ones are saved at once (an order already saved); otherwise they stay in the order's list for its save.
''' </summary>
Public Class FrmImagenesOrden
    Inherits FrmImagenes

    Friend WithEvents btnAgregar As New Button With {.Text = "Agregar imagen", .Dock = DockStyle.Bottom, .Height = 28}
    Private ReadOnly _orden As orden
    Private ReadOnly _persistir As Boolean

    Public Sub New(ord As orden, soloVer As Boolean, permiteAgregar As Boolean, tipo As String, persistir As Boolean, cargarAlAbrir As Boolean)
        MyBase.New(soloVer, permiteAgregar, tipo)
        _orden = ord
        _persistir = persistir
        Text = "Imágenes de la Orden " & ord.nro_orden
        btnAgregar.Visible = permiteAgregar
        Controls.Add(btnAgregar)
        If cargarAlAbrir Then AddHandler Load, Sub() FrmImagenesLoad()
    End Sub

    ''' <summary>Fetches the order's images from the photo service and shows them.</summary>
    Public Sub FrmImagenesLoad()
        Dim faltan = _orden.lst_Foto.Where(Function(f) f.id > 0 AndAlso (f.fotoReal Is Nothing OrElse f.fotoReal.Length = 0)).ToList
        If faltan.Any Then modWebServices.ClsFoto.GetWsFotosReales(faltan, True)
        CargarImagenes(_orden.lst_Foto)
    End Sub

    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
        Using dlg As New OpenFileDialog With {.Filter = "Imágenes|*.jpg;*.jpeg;*.png;*.bmp;*.gif|Todos|*.*", .Multiselect = True}
            If dlg.ShowDialog <> DialogResult.OK Then Return
            AgregarArchivos(dlg.FileNames)
        End Using
    End Sub

    ''' <summary>Adds the files as fotos of the order (saved at once with persistir).</summary>
    Friend Sub AgregarArchivos(archivos As IEnumerable(Of String))
        Dim nuevas As New List(Of foto)
        For Each a In archivos
            Dim f As New foto With {.orden_id = _orden.id, .EstadoFila = "I"}
            f.setAdicional("NOMBRE", $"OT {_orden.nro_orden} {Now:yyyyMMddHHmmss} {IO.Path.GetFileName(a)}")
            f.setAdicional("PATH", ClsImagenFoto.PathAUtilizar)
            f.fotoReal = IO.File.ReadAllBytes(a)
            f.vArchivoAGuardar = f.fotoReal
            nuevas.Add(f)
        Next
        If _persistir AndAlso _orden.id > 0 Then
            Dim s = ClsVariablesSesion.Instancia
            s.IniciarTrn()
            Try
                If Not New ClsImagenFoto().PersistirFotos(nuevas) Then Throw New Exception("El servicio de fotos no guardó la imagen.")
                s.getTrn.Commit()
            Catch ex As Exception
                s.getTrn.Rollback()
                MessageBox.Show("No se pudo guardar la imagen." & vbNewLine & ex.Message, "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End Try
        End If
        _orden.lst_Foto.AddRange(nuevas)
        CargarImagenes(_orden.lst_Foto)
    End Sub

End Class
