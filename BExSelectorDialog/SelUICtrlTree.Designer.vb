Partial Public Class SelUICtrlTree
    Inherits Syncfusion.Windows.Forms.Tools.TreeViewAdv

    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim TreeNodeAdvStyleInfo1 As New Syncfusion.Windows.Forms.Tools.TreeNodeAdvStyleInfo
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AllowDrop = True
        Me.AllowMouseBasedSelection = True
        TreeNodeAdvStyleInfo1.EnsureDefaultOptionedChild = True
        Me.BaseStylePairs.AddRange(New Syncfusion.Windows.Forms.Tools.StyleNamePair() {New Syncfusion.Windows.Forms.Tools.StyleNamePair("Standard", TreeNodeAdvStyleInfo1)})
        '
        'HelpTextControl
        '
        Me.HelpTextControl.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.HelpTextControl.Border3DStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.HelpTextControl.BorderSingle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.HelpTextControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpTextControl.IgnoreKeys = True
        Me.HelpTextControl.Location = New System.Drawing.Point(732, 0)
        Me.HelpTextControl.Name = "helpText"
        Me.HelpTextControl.RestrictWidth = 0
        Me.HelpTextControl.Size = New System.Drawing.Size(50, 17)
        Me.HelpTextControl.TabIndex = 0
        Me.HelpTextControl.Text = "help text"
        Me.HelpTextControl.Visible = False
        '
        'ToolTipControl
        '
        Me.ToolTipControl.BackColor = System.Drawing.SystemColors.Info
        Me.ToolTipControl.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.ToolTipControl.Border3DStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.ToolTipControl.BorderSingle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.ToolTipControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolTipControl.IgnoreKeys = True
        Me.ToolTipControl.Location = New System.Drawing.Point(642, 0)
        Me.ToolTipControl.Name = "toolTip"
        Me.ToolTipControl.RestrictWidth = 0
        Me.ToolTipControl.Size = New System.Drawing.Size(41, 17)
        Me.ToolTipControl.TabIndex = 1
        Me.ToolTipControl.Text = "toolTip"
        Me.ToolTipControl.Visible = False
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
