Option Strict On
Option Explicit On

Partial Class QDAssistant
    Inherits System.Windows.Forms.Panel

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'QDAssistant
        '
        Me.Name = "QDAssistant"
        Me.ResumeLayout(False)

    End Sub

End Class
