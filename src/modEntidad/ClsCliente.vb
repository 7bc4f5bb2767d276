Imports modEntities

''' <summary>The client's data as shown on documents.</summary>
Public Class ClsCliente

    ''' <summary>A table of the client's name, document, phones and (when given) branch, fitted to the width.</summary>
    Public Shared Function getTableDatosCliente(cliente As cliente, sucursal As cliente_sucursal, Optional conTelefonos As Boolean = True, Optional ancho As Integer = 0) As Control
        ' The table has two columns, a bold caption and its value. AutoSize lets it grow to fit
        ' the labels.
        Dim t As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True}
        ' Zero or a negative width leaves the panel's default width.
        If ancho > 0 Then t.Width = ancho
        ' The panel places controls left to right, so each call fills one row with a caption and
        ' its value.
        Dim agregar = Sub(titulo As String, valor As String)
                          t.Controls.Add(New Label With {.Text = titulo, .AutoSize = True, .Font = New Font(Control.DefaultFont, FontStyle.Bold)})
                          t.Controls.Add(New Label With {.Text = valor, .AutoSize = True})
                      End Sub
        ' With no client, or id 0, an empty panel is returned rather than Nothing.
        If cliente Is Nothing OrElse cliente.id = 0 Then Return t
        agregar("Cliente:", cliente.ApeyNom)
        agregar("Documento:", cliente.nro_documento)
        If conTelefonos Then agregar("Teléfonos:", cliente.v_lstTelefonoPredeterminado)
        ' The branch is shown only when its id is positive. Trim drops the joining space when the
        ' name or the address is empty.
        If sucursal IsNot Nothing AndAlso sucursal.id > 0 Then agregar("Sucursal:", (sucursal.nombre & " " & sucursal.direccion).Trim)
        Return t
    End Function

End Class
