''' <summary>
''' Hands the given orden to the base constructor, then calls InitializeComponent, so base setup
''' with the order runs first.
''' </summary>
Public Class FrmTrabajosUsuario

    Public Sub New(ByVal Orden As modEntities.orden)
        MyBase.New(Orden)
        InitializeComponent()
    End Sub
End Class
