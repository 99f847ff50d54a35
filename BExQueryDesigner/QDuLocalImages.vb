Option Explicit On

Partial Friend Class QDuLocalImages

    ''' <summary>
    ''' Most loaded icons have empty keys, so only their index finds them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
