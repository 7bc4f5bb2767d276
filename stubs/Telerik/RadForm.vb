' Stand-in for Telerik WinForms (Telerik.WinControls.UI.RadForm and its RootElement), which no registry here
' serves: a plain Form with the members the screens set.
Namespace Telerik.WinControls

    ''' <summary>The element that styles a RadForm: its ForeColor is the form's.</summary>
    Public Class RootRadElement
        Private ReadOnly Duenio As Control

        Public Sub New(duenio As Control)
            Me.Duenio = duenio
        End Sub

        Public Property ApplyShapeToControl As Boolean

        Public Property ForeColor As Color
            Get
                Return Duenio.ForeColor
            End Get
            Set(value As Color)
                Duenio.ForeColor = value
            End Set
        End Property
    End Class

End Namespace

Namespace Telerik.WinControls.UI

    Public Class RadForm
        Inherits Form
        Implements System.ComponentModel.ISupportInitialize

        Public ReadOnly Property RootElement As RootRadElement

        Public Sub New()
            RootElement = New RootRadElement(Me)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            ResumeLayout(False)
        End Sub
    End Class

End Namespace
