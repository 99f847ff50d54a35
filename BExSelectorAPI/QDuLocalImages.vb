' Its constructor only calls InitializeComponent to set up the instance.
Partial Friend Class QDuLocalImages

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
