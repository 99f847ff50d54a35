Partial Friend Class QDiTree
    Inherits BExTreeAdv

    Private Sub InitializeComponent()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'helpText
        '
        Me.HelpTextControl.BackgroundColor = New Syncfusion.Drawing.BrushInfo()
        Me.HelpTextControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpTextControl.Location = New System.Drawing.Point(0, 0)
        Me.HelpTextControl.Name = "helpText"
        Me.HelpTextControl.Size = New System.Drawing.Size(50, 17)
        Me.HelpTextControl.TabIndex = 0
        Me.HelpTextControl.Text = "help text"
        '
        'toolTip
        '
        Me.ToolTipControl.BackColor = System.Drawing.SystemColors.Info
        Me.ToolTipControl.BackgroundColor = New Syncfusion.Drawing.BrushInfo()
        Me.ToolTipControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolTipControl.Location = New System.Drawing.Point(0, 0)
        Me.ToolTipControl.Name = "toolTip"
        Me.ToolTipControl.Size = New System.Drawing.Size(41, 17)
        Me.ToolTipControl.TabIndex = 1
        Me.ToolTipControl.Text = "toolTip"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
