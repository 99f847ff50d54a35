''' <summary>
''' Windows form calling InitializeComponent when constructed; its Load handler does nothing.
''' </summary>
Public Class QDfTestLayout
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub QDfTestLayout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
