Partial Class SelUICtrlSelectionView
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

    Friend WithEvents mTree As SelUICtrlTree

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim treeNodeAdvStyleInfo1 As Syncfusion.Windows.Forms.Tools.TreeNodeAdvStyleInfo = New Syncfusion.Windows.Forms.Tools.TreeNodeAdvStyleInfo
        Me.mTree = New SelUICtrlTree
        CType(Me.mTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mTree
        '
        Me.mTree.AllowDrop = True
        Me.mTree.AllowMouseBasedSelection = True
        treeNodeAdvStyleInfo1.EnsureDefaultOptionedChild = True
        Me.mTree.BaseStylePairs.AddRange(New Syncfusion.Windows.Forms.Tools.StyleNamePair() {New Syncfusion.Windows.Forms.Tools.StyleNamePair("Standard", treeNodeAdvStyleInfo1)})
        Me.mTree.BorderColor = System.Drawing.Color.Black
        Me.mTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mTree.HelpTextControl.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.mTree.HelpTextControl.Border3DStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.mTree.HelpTextControl.BorderSingle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.mTree.HelpTextControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mTree.HelpTextControl.IgnoreKeys = True
        Me.mTree.HelpTextControl.Location = New System.Drawing.Point(732, 0)
        Me.mTree.HelpTextControl.Name = "helpText"
        Me.mTree.HelpTextControl.RestrictWidth = 0
        Me.mTree.HelpTextControl.Size = New System.Drawing.Size(50, 17)
        Me.mTree.HelpTextControl.TabIndex = 0
        Me.mTree.HelpTextControl.Text = "help text"
        Me.mTree.HelpTextControl.Visible = False
        Me.mTree.HorizontalThumbTrack = True
        Me.mTree.ImageList = Nothing
        Me.mTree.KeepDottedSelection = False
        Me.mTree.KeepDragCapturePoint = False
        Me.mTree.Location = New System.Drawing.Point(0, 0)
        Me.mTree.Name = "mTree"
        Me.mTree.SelectionMode = Syncfusion.Windows.Forms.Tools.TreeSelectionMode.MultiSelectAll
        Me.mTree.Size = New System.Drawing.Size(240, 208)
        Me.mTree.SmartSizeBox = False
        Me.mTree.TabIndex = 0
        Me.mTree.ToolTipControl.BackColor = System.Drawing.SystemColors.Info
        Me.mTree.ToolTipControl.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.mTree.ToolTipControl.Border3DStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.mTree.ToolTipControl.BorderSingle = System.Windows.Forms.ButtonBorderStyle.Solid
        Me.mTree.ToolTipControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mTree.ToolTipControl.IgnoreKeys = True
        Me.mTree.ToolTipControl.Location = New System.Drawing.Point(642, 0)
        Me.mTree.ToolTipControl.Name = "toolTip"
        Me.mTree.ToolTipControl.RestrictWidth = 0
        Me.mTree.ToolTipControl.Size = New System.Drawing.Size(41, 17)
        Me.mTree.ToolTipControl.TabIndex = 1
        Me.mTree.ToolTipControl.Text = "toolTip"
        Me.mTree.ToolTipControl.Visible = False
        Me.mTree.VerticalThumbTrack = True
        Me.mTree.VScrollPos = 1
        '
        'SelUICtrlSelectionView
        '
        Me.Controls.Add(Me.mTree)
        Me.Name = "SelUICtrlSelectionView"
        Me.Size = New System.Drawing.Size(240, 208)
        CType(Me.mTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
