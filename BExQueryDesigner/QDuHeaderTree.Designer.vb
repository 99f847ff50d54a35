Partial Friend Class QDuHeaderTree
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Cleanup()
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Required by the Windows Form Designer
    Friend WithEvents LabelImage As System.Windows.Forms.Label
    Friend WithEvents LabelText As System.Windows.Forms.TextBox
    Friend WithEvents LabelSort As System.Windows.Forms.Label
    Friend WithEvents PanelHeader As QDiPanel
    Friend WithEvents trvTree As QDiTree

    Public WithEvents mTooltip As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim TreeNodeAdvStyleInfo1 As Syncfusion.Windows.Forms.Tools.TreeNodeAdvStyleInfo = New Syncfusion.Windows.Forms.Tools.TreeNodeAdvStyleInfo()
        Dim TreeNodeAdvStyleInfo2 As Syncfusion.Windows.Forms.Tools.TreeNodeAdvStyleInfo = New Syncfusion.Windows.Forms.Tools.TreeNodeAdvStyleInfo()
        Me.PanelHeader = New dramevel.bi.et.QueryDesigner.QDiPanel()
        Me.LabelSort = New System.Windows.Forms.Label()
        Me.LabelText = New System.Windows.Forms.TextBox()
        Me.LabelImage = New System.Windows.Forms.Label()
        Me.trvTree = New dramevel.bi.et.QueryDesigner.QDiTree()
        Me.PanelHeader.SuspendLayout()
        CType(Me.trvTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelHeader
        '
        Me.PanelHeader.Controls.Add(Me.LabelSort)
        Me.PanelHeader.Controls.Add(Me.LabelText)
        Me.PanelHeader.Controls.Add(Me.LabelImage)
        Me.PanelHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeader.Location = New System.Drawing.Point(0, 0)
        Me.PanelHeader.Name = "PanelHeader"
        Me.PanelHeader.Size = New System.Drawing.Size(280, 20)
        Me.PanelHeader.TabIndex = 2
        '
        'LabelSort
        '
        Me.LabelSort.Dock = System.Windows.Forms.DockStyle.Right
        Me.LabelSort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelSort.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelSort.Location = New System.Drawing.Point(260, 0)
        Me.LabelSort.Name = "LabelSort"
        Me.LabelSort.Size = New System.Drawing.Size(20, 20)
        Me.LabelSort.TabIndex = 3
        Me.LabelSort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelSort.Visible = False
        '
        'LabelText
        '
        Me.LabelText.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.LabelText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LabelText.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelText.Location = New System.Drawing.Point(20, 0)
        Me.LabelText.Name = "LabelText"
        Me.LabelText.ReadOnly = True
        Me.LabelText.Size = New System.Drawing.Size(260, 20)
        Me.LabelText.TabIndex = 4
        Me.LabelText.TabStop = False
        Me.LabelText.WordWrap = False
        '
        'LabelImage
        '
        Me.LabelImage.Dock = System.Windows.Forms.DockStyle.Left
        Me.LabelImage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelImage.Location = New System.Drawing.Point(0, 0)
        Me.LabelImage.Name = "LabelImage"
        Me.LabelImage.Size = New System.Drawing.Size(20, 20)
        Me.LabelImage.TabIndex = 2
        Me.LabelImage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelImage.Visible = False
        '
        'trvTree
        '
        Me.trvTree.AccessibleName = ""
        Me.trvTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.trvTree.AllowDrop = True
        Me.trvTree.AutoExpandOnDoubleClick = False
        Me.trvTree.BackgroundColor = New Syncfusion.Drawing.BrushInfo()
        Me.trvTree.BackgroundText = Nothing
        TreeNodeAdvStyleInfo1.EnsureDefaultOptionedChild = True
        TreeNodeAdvStyleInfo2.EnsureDefaultOptionedChild = True
        TreeNodeAdvStyleInfo2.ThemesEnabled = True
        Me.trvTree.BaseStylePairs.AddRange(New Syncfusion.Windows.Forms.Tools.StyleNamePair() {New Syncfusion.Windows.Forms.Tools.StyleNamePair("DragNodeCueStyle", TreeNodeAdvStyleInfo1), New Syncfusion.Windows.Forms.Tools.StyleNamePair("Standard", TreeNodeAdvStyleInfo2)})
        Me.trvTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.trvTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvTree.DragOnText = False
        Me.trvTree.EnsureVisibleSelectedNode = False
        Me.trvTree.FullRowSelect = True
        Me.trvTree.HelpTextControl.BackgroundColor = New Syncfusion.Drawing.BrushInfo()
        Me.trvTree.HelpTextControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.trvTree.HelpTextControl.Location = New System.Drawing.Point(732, 0)
        Me.trvTree.HelpTextControl.Name = "helpText"
        Me.trvTree.HelpTextControl.RestrictWidth = 300
        Me.trvTree.HelpTextControl.Size = New System.Drawing.Size(50, 17)
        Me.trvTree.HelpTextControl.TabIndex = 0
        Me.trvTree.HelpTextControl.Text = "help text"
        Me.trvTree.IgnoreThemeBackground = True
        Me.trvTree.Indent = 14
        Me.trvTree.LabelEdit = True
        Me.trvTree.Location = New System.Drawing.Point(0, 20)
        Me.trvTree.Name = "trvTree"
        Me.trvTree.OwnerDrawNodes = True
        Me.trvTree.PathSeparator = "/"
        Me.trvTree.ScrollTipFormat = "{0}"
        Me.trvTree.SelectionMode = Syncfusion.Windows.Forms.Tools.TreeSelectionMode.MultiSelectAll
        Me.trvTree.Size = New System.Drawing.Size(280, 300)
        Me.trvTree.TabIndex = 3
        Me.trvTree.Text = "Tree"
        Me.trvTree.ThemesEnabled = True
        Me.trvTree.ToolTipControl.BackColor = System.Drawing.SystemColors.Info
        Me.trvTree.ToolTipControl.BackgroundColor = New Syncfusion.Drawing.BrushInfo()
        Me.trvTree.ToolTipControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.trvTree.ToolTipControl.Location = New System.Drawing.Point(642, 0)
        Me.trvTree.ToolTipControl.Name = "toolTip"
        Me.trvTree.ToolTipControl.Size = New System.Drawing.Size(41, 17)
        Me.trvTree.ToolTipControl.TabIndex = 1
        Me.trvTree.ToolTipControl.Text = "toolTip"
        '
        'QDuHeaderTree
        '
        Me.Controls.Add(Me.trvTree)
        Me.Controls.Add(Me.PanelHeader)
        Me.Name = "QDuHeaderTree"
        Me.Size = New System.Drawing.Size(280, 320)
        Me.PanelHeader.ResumeLayout(False)
        CType(Me.trvTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
