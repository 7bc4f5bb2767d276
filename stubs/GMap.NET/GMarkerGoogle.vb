' Stand-in for GMap.NET.WindowsForms.Markers (GMarkerGoogle): a marker drawn either from the picture it is
' given or, for a named type, as a plain pin in that type's colour.
Namespace GMap.NET.WindowsForms.Markers

    Public Enum GMarkerGoogleType
        red
        green
        red_dot
        black_small
    End Enum

    Public Class GMarkerGoogle
        Inherits GMapMarker

        Private ReadOnly Imagen As Bitmap
        Private ReadOnly Tipo As GMarkerGoogleType

        Public Sub New(p As PointLatLng, type As GMarkerGoogleType)
            MyBase.New(p)
            Tipo = type
            Size = If(type.ToString().EndsWith("_small"), New Size(12, 20), New Size(20, 32))
        End Sub

        Public Sub New(p As PointLatLng, bitmap As Bitmap)
            MyBase.New(p)
            Imagen = bitmap
            Size = If(bitmap Is Nothing, New Size(16, 16), bitmap.Size)
        End Sub

        Public Overrides Sub OnRender(g As Graphics)
            Dim r = LocalArea
            If Imagen IsNot Nothing Then
                g.DrawImage(Imagen, r)
                g.DrawRectangle(Pens.DimGray, r)
                Return
            End If
            ' The colour comes from the type's name rather than the library's bundled pin
            ' pictures: red_dot gives "red" and black_small gives "black".
            Dim color = Drawing.Color.FromName(Tipo.ToString().Split("_"c)(0))
            Dim cabeza As New Rectangle(r.X, r.Y, r.Width, r.Width)
            Using relleno As New SolidBrush(color)
                g.FillPolygon(relleno, {New Point(r.X + 2, r.Y + r.Width \ 2 + 3), New Point(r.Right - 2, r.Y + r.Width \ 2 + 3), New Point(r.X + r.Width \ 2, r.Bottom)})
                g.FillEllipse(relleno, cabeza)
            End Using
            g.DrawEllipse(Pens.Black, cabeza)
            If Tipo.ToString().EndsWith("_dot") Then
                g.FillEllipse(Brushes.Black, r.X + r.Width \ 2 - 3, r.Y + r.Width \ 2 - 3, 6, 6)
            End If
        End Sub
    End Class

End Namespace
