Partial Class BExCATerminalIllness
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(457, 42)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "The server state indicated a fatal error"
        '
        'BExCATerminalIllness
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(464, 217)
        Me.Controls.Add(Me.Label1)
        Me.Name = "BExCATerminalIllness"
        Me.ResumeLayout(False)

    End Sub

End Class
