Imports modEntities

''' <summary>
''' The images of a procedure (fotos with the adicional tramite_id), on a tab page (tbpImagenes) a host embeds:
''' shows those of the procedure set and, when allowed, adds images from files (kept by the photo service).
''' </summary>
Public Class FrmImagenesTramiteAdm
    Inherits FrmImagenes

    Public tbpImagenes As New TabPage With {.Text = "Imágenes", .Name = "tbpImagenes"}
    Friend WithEvents btnAgregar As New Button With {.Text = "Agregar imagen", .Dock = DockStyle.Bottom, .Height = 28}
    Private _tramite As tramite
    Private ReadOnly permiteAgregar As Boolean
    Friend lstFoto As New List(Of foto)

    Public Sub New(t As tramite, permiteAgregar As Boolean)
        MyBase.New(False, permiteAgregar, "TRAMITE")
        _tramite = t
        Me.permiteAgregar = permiteAgregar
        Controls.Remove(flpImagenes)
        tbpImagenes.Controls.AddRange({flpImagenes, btnAgregar})
    End Sub

    Public Sub FrmImagenesTramiteAdm_Load(sender As Object, e As EventArgs)
        SetTramite(_tramite)
    End Sub

    ''' <summary>Shows the images of the procedure (none for Nothing or a procedure not saved).</summary>
    Public Sub SetTramite(t As tramite)
        _tramite = t
        btnAgregar.Enabled = permiteAgregar AndAlso t IsNot Nothing AndAlso t.id > 0
        lstFoto = New List(Of foto)
        If t IsNot Nothing AndAlso t.id > 0 Then
            Dim s = ClsVariablesSesion.Instancia
            lstFoto = EntidadBase.FillList(Of foto)("SELECT * FROM foto WHERE adicionales LIKE @p0", s.getConn, s.getTrn, "%tramite_id%") _
                .FindAll(Function(f) f.getAdicional("tramite_id") = CStr(t.id))
            If lstFoto.Any Then modWebServices.ClsFoto.GetWsFotosReales(lstFoto, True)
        End If
        CargarImagenes(lstFoto)
    End Sub

    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
        Using dlg As New OpenFileDialog With {.Filter = "Imágenes|*.jpg;*.jpeg;*.png;*.bmp;*.gif|Todos|*.*", .Multiselect = True}
            If dlg.ShowDialog = DialogResult.OK Then AgregarArchivos(dlg.FileNames)
        End Using
    End Sub

    ''' <summary>Stores the files at the photo service and saves them as fotos of the procedure.</summary>
    Friend Sub AgregarArchivos(archivos As IEnumerable(Of String))
        Dim s = ClsVariablesSesion.Instancia
        For Each a In archivos
            Dim f As New foto With {.fotoReal = IO.File.ReadAllBytes(a)}
            f.setAdicional("NOMBRE", $"TRAMITE {_tramite.numero} {Now:yyyyMMddHHmmss} {IO.Path.GetFileName(a)}")
            f.setAdicional("PATH", ClsImagenFoto.PathAUtilizar)
            f.setAdicional("tramite_id", _tramite.id)
            If Not modWebServices.ClsFoto.SubirWsFoto(f) Then
                MessageBox.Show("No se pudo guardar la imagen " & IO.Path.GetFileName(a) & ".", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Continue For
            End If
            f.Insert(s.getConn, s.getTrn)
        Next
        SetTramite(_tramite)
    End Sub

End Class
