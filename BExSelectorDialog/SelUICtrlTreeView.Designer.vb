Partial Friend Class SelUICtrlTreeView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mValueTree As SelUICtrlTree

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim TreeNodeAdvStyleInfo3 As Syncfusion.Windows.Forms.Tools.TreeNodeAdvStyleInfo = New Syncfusion.Windows.Forms.Tools.TreeNodeAdvStyleInfo()
        Me.mValueTree = New SelUICtrlTree()
        CType(Me.mValueTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mValueTree
        '
        Me.mValueTree.AllowDrop = True
        Me.mValueTree.AllowMouseBasedSelection = True
        TreeNodeAdvStyleInfo3.EnsureDefaultOptionedChild = True
        Me.mValueTree.BaseStylePairs.AddRange(New Syncfusion.Windows.Forms.Tools.StyleNamePair() {New Syncfusion.Windows.Forms.Tools.StyleNamePair("Standard", TreeNodeAdvStyleInfo3)})
        Me.mValueTree.BorderColor = System.Drawing.Color.Black
        Me.mValueTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mValueTree.HelpTextControl.BackgroundColor = New Syncfusion.Drawing.BrushInfo()
        Me.mValueTree.HelpTextControl.Border3DStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.mValueTree.HelpTextControl.BorderSingle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.mValueTree.HelpTextControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mValueTree.HelpTextControl.IgnoreKeys = True
        Me.mValueTree.HelpTextControl.Location = New System.Drawing.Point(732, 0)
        Me.mValueTree.HelpTextControl.Name = "helpText"
        Me.mValueTree.HelpTextControl.RestrictWidth = 0
        Me.mValueTree.HelpTextControl.Size = New System.Drawing.Size(50, 17)
        Me.mValueTree.HelpTextControl.TabIndex = 0
        Me.mValueTree.HelpTextControl.Text = "help text"
        Me.mValueTree.HelpTextControl.Visible = False
        Me.mValueTree.HorizontalThumbTrack = True
        Me.mValueTree.ImageList = Nothing
        Me.mValueTree.KeepDottedSelection = False
        Me.mValueTree.KeepDragCapturePoint = False
        Me.mValueTree.Location = New System.Drawing.Point(0, 0)
        Me.mValueTree.Name = "mValueTree"
        Me.mValueTree.SelectionMode = Syncfusion.Windows.Forms.Tools.TreeSelectionMode.MultiSelectSameLevel
        Me.mValueTree.Size = New System.Drawing.Size(150, 150)
        Me.mValueTree.SmartSizeBox = False
        Me.mValueTree.TabIndex = 0
        Me.mValueTree.ToolTipControl.BackColor = System.Drawing.SystemColors.Info
        Me.mValueTree.ToolTipControl.BackgroundColor = New Syncfusion.Drawing.BrushInfo()
        Me.mValueTree.ToolTipControl.Border3DStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.mValueTree.ToolTipControl.BorderSingle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.mValueTree.ToolTipControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mValueTree.ToolTipControl.IgnoreKeys = True
        Me.mValueTree.ToolTipControl.Location = New System.Drawing.Point(642, 0)
        Me.mValueTree.ToolTipControl.Name = "toolTip"
        Me.mValueTree.ToolTipControl.RestrictWidth = 0
        Me.mValueTree.ToolTipControl.Size = New System.Drawing.Size(41, 17)
        Me.mValueTree.ToolTipControl.TabIndex = 1
        Me.mValueTree.ToolTipControl.Text = "toolTip"
        Me.mValueTree.ToolTipControl.Visible = False
        Me.mValueTree.VerticalThumbTrack = True
        Me.mValueTree.VScrollPos = 1
        '
        'SelUICtrlTreeView
        '
        Me.AllowDrop = True
        Me.Controls.Add(Me.mValueTree)
        Me.Name = "SelUICtrlTreeView"
        CType(Me.mValueTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
