Partial Class QDuDropDownTree

#Region " Member Variables "

    '''/ <summary>
    '''/ Required designer variable.
    '''/ </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents oComboDropDown As Syncfusion.Windows.Forms.Tools.ComboDropDown
    Friend WithEvents oTree As QDuHeaderTree
    Friend WithEvents oEventDispatcher As QDdEventDispatcher
#End Region ' Member Variables

#Region " Designer generated code "
    '''/ <summary>
    '''/ Required method for Windows.Forms Form Designer support - do not modify
    '''/ the contents of this method with the code editor.
    '''/ </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.oComboDropDown = New Syncfusion.Windows.Forms.Tools.ComboDropDown
        Me.oTree = New dramevel.bi.et.QueryDesigner.QDuHeaderTree
        Me.oEventDispatcher = New dramevel.bi.et.QueryDesigner.QDdEventDispatcher(Me.components)
        CType(Me.oComboDropDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oComboDropDown
        '
        Me.oComboDropDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oComboDropDown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.oComboDropDown.IgnoreThemeBackground = True
        Me.oComboDropDown.Location = New System.Drawing.Point(0, 0)
        Me.oComboDropDown.Name = "oComboDropDown"
        Me.oComboDropDown.PopupControl = Me.oTree
        Me.oComboDropDown.Size = New System.Drawing.Size(280, 21)
        Me.oComboDropDown.SuppressDropDownEvent = False
        Me.oComboDropDown.TabIndex = 27
        '
        'oTree
        '
        Me.oTree.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oTree.BackgroundText = ""
        Me.oEventDispatcher.SetDispatchEvents(Me.oTree, True)
        Me.oTree.EnsureVisibleSelectedNode = False
        Me.oTree.HeaderVisible = False
        Me.oTree.Location = New System.Drawing.Point(25, 10)
        Me.oTree.mTooltip = Nothing
        Me.oTree.Name = "oTree"
        Me.oTree.SelectionMode = Syncfusion.Windows.Forms.Tools.TreeSelectionMode.MultiSelectMultiLevel
        Me.oTree.Size = New System.Drawing.Size(210, 5)
        Me.oTree.SortAllowed = False
        Me.oTree.TabIndex = 28
        '
        'oEventDispatcher
        '
        Me.oEventDispatcher.ReplaceSender = Nothing
        '
        'QDuDropDownTree
        '
        Me.Controls.Add(Me.oTree)
        Me.Controls.Add(Me.oComboDropDown)
        Me.Name = "QDuDropDownTree"
        Me.Size = New System.Drawing.Size(280, 20)
        CType(Me.oComboDropDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
