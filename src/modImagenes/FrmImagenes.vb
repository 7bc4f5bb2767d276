Imports modEntities

''' <summary>A window that shows a set of images (fotos), one after the other.</summary>
Public Class FrmImagenes
    Inherits Form

    Friend ReadOnly flpImagenes As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
    Private ReadOnly tipo As String

    Public Sub New(soloVer As Boolean, permiteAgregar As Boolean, tipo As String, Optional a As Boolean = True, Optional b As Boolean = True, Optional c As Boolean = True,
                   Optional d As Boolean = True, Optional e As Boolean = False, Optional f As Boolean = True)
        Me.tipo = tipo
        Text = "Imágenes"
        Size = New Size(350, 250)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(flpImagenes)
    End Sub

    ''' <summary>Shows the images of the fotos (their fotoReal bytes); fotos without an image are skipped.</summary>
    Public Sub CargarImagenes(lst As List(Of foto))
        flpImagenes.Controls.Clear()
        For Each f In If(lst, New List(Of foto))
            If f.fotoReal Is Nothing OrElse f.fotoReal.Length = 0 Then Continue For
            Try
                Dim img = Image.FromStream(New IO.MemoryStream(f.fotoReal))
                flpImagenes.Controls.Add(New PictureBox With {.Image = img, .SizeMode = PictureBoxSizeMode.Zoom, .Size = New Size(160, 120)})
            Catch ex As ArgumentException
            End Try
        Next
    End Sub

End Class
