''' <summary>Images drawn at run time.</summary>
Public Class ClsImgDinamica

    ''' <summary>A map marker: a pin of the colour given with the text (a letter) in its head.</summary>
    Public Shared Function getPlaceHolder(color As Color, texto As String) As Bitmap
        Dim bmp As New Bitmap(24, 34)
        Using g = Graphics.FromImage(bmp), pincel As New SolidBrush(color), borde As New Pen(Color.Black), fuente As New Font("Arial", 9, FontStyle.Bold)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            g.FillPolygon(pincel, {New Point(5, 18), New Point(19, 18), New Point(12, 33)})
            g.FillEllipse(pincel, 1, 1, 22, 22)
            g.DrawEllipse(borde, 1, 1, 22, 22)
            Dim tam = g.MeasureString(texto, fuente)
            g.DrawString(texto, fuente, Brushes.White, 12 - tam.Width / 2, 12 - tam.Height / 2)
        End Using
        Return bmp
    End Function

End Class
