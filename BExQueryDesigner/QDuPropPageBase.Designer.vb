Partial Class QDuPropPageBase

#Region " Windows Form Designer generated code "

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'QDuPropPageBase
        '
        Me.Name = "QDuPropPageBase"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
