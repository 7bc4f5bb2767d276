Imports MySql.Data.MySqlClient

''' <summary>A characteristic: a typed, described mark (with colour and image) that other rows take on.</summary>
Public Class caracteristica
    Inherits EntidadBase

    Public Property id As Integer
    Public Property tipo As String = ""
    Public Property descripcion As String = ""
    Public Property color As String = ""
    Public Property imagen As Byte()
    Public Property orden As Integer
    Public Property baja As Boolean

    ''' <summary>The image, or Nothing when there is none or it can't be read; escalar fits it in 16x16.</summary>
    Public Function vImagen(Optional escalar As Boolean = False, Optional gris As Boolean = False) As Drawing.Image
        If imagen Is Nothing OrElse imagen.Length = 0 Then Return Nothing
        Try
            Dim img = Drawing.Image.FromStream(New IO.MemoryStream(imagen))
            If escalar And (img.Width > 16 Or img.Height > 16) Then img = New Drawing.Bitmap(img, 16, 16)
            If gris Then img = ToolStripRenderer.CreateDisabledImage(img)
            Return img
        Catch ex As ArgumentException
            Return Nothing
        End Try
    End Function

    ''' <summary>The characteristic of that type and description (from the session list, or else from the table); crear inserts it when missing.</summary>
    Public Shared Function getCaracteristica(tipo As String, descripcion As String, Optional crear As Boolean = False, Optional desdeLista As Boolean = True, Optional incluirBajas As Boolean = False) As caracteristica
        Dim s = ClsVariablesSesion.Instancia
        Dim lst = If(desdeLista, ClsEnumerados.Instancia.lstCaracteristica, FillList(Of caracteristica)("SELECT * FROM caracteristica", s.getConn, s.getTrn))
        Dim c = lst.Find(Function(x) x.tipo = tipo AndAlso x.descripcion = descripcion AndAlso (incluirBajas OrElse Not x.baja))
        If c Is Nothing AndAlso crear Then
            c = New caracteristica With {.tipo = tipo, .descripcion = descripcion}
            c.Insert(s.getConn, s.getTrn)
            ClsEnumerados.Instancia.lstCaracteristica = Nothing
        End If
        Return c
    End Function

    Public Overrides Function ToString() As String
        Return descripcion
    End Function

End Class
