Imports modEntities

''' <summary>The menu of the module: a button for each top-level screen and job in the build.</summary>
Public Class FrmMenu
    Inherits Form

    ''' <summary>
    ''' Buttons flow top to bottom and wrap into new columns when they pass the panel's height.
    ''' </summary>
    Friend ReadOnly pnlEntradas As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = True}
    Friend ReadOnly lblSesion As New Label With {.Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleLeft}

    Public Sub New()
        Text = "modLogistica"
        Size = New Size(640, 480)
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(pnlEntradas)
        ' Added last, the label is docked first and takes the top strip, leaving the rest to the
        ' panel.
        Controls.Add(lblSesion)
        With ClsVariablesSesion.Instancia
            ' A session without a company leaves that part blank.
            lblSesion.Text = String.Format(" Usuario: {0}   Sucursal: {1}   Empresa: {2}", .Usuario.ApeyNom, .Sucursal.nombre, .Empresa?.razonsocial)
        End With
        For Each nombre In Inicio.Disponibles()
            ' Tag holds the entry name that Inicio.Abrir receives on click.
            Dim btn As New Button With {.Text = nombre, .Name = "btn" & nombre, .Width = 280, .Height = 30, .Tag = nombre}
            AddHandler btn.Click, AddressOf Entrada_Click
            pnlEntradas.Controls.Add(btn)
        Next
    End Sub

    Private Sub Entrada_Click(sender As Object, e As EventArgs)
        Try
            Dim frm = Inicio.Abrir(CStr(CType(sender, Button).Tag))
            ' Abrir may return Nothing, and then no form is shown; an exception while opening is
            ' shown in a message box titled with the menu's caption.
            If frm IsNot Nothing Then frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
