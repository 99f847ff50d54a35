''' <summary>
''' Windows form whose constructor does nothing beyond calling InitializeComponent.
''' </summary>
Friend Class QDfTest2
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
