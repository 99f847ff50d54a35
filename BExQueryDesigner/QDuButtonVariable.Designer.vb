Partial Class QDuButtonVariable
    Inherits Syncfusion.Windows.Forms.ButtonAdv

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents oToolTip As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.oToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
