Partial Friend Class QDuComboBox

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'QDuComboBox
        '
        Me.ResumeLayout(False)

    End Sub
End Class
