' A docking window panel whose Text property reads and writes Label1's text directly; its Image
' property keeps no value.
Namespace BExDock
Public Class WndPanel
    Inherits System.Windows.Forms.UserControl

    Public Property Text() As String
        Get
            Text = Me.Label1.Text
        End Get
        Set(ByVal Value As String)
            Me.Label1.Text = Value
        End Set
    End Property

    Public Shadows Property Image() As Image
        Get
        End Get
        Set(ByVal Value As Image)
        End Set
    End Property

End Class
End Namespace
