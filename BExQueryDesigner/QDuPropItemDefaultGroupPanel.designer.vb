Partial Class QDuPropItemDefaultGroupPanel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'QDuPropItemDefaultGroupPanel
        '
        Me.ResumeLayout(False)

    End Sub

End Class
