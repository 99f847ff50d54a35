Partial Class QDuDoubleTree
#Region " Windows Form Designer generated code "

    '''/ <summary>
    '''/ Required designer variable.
    '''/ </summary>
    Private components As System.ComponentModel.IContainer

    Private WithEvents oSplitter As System.Windows.Forms.Splitter
    Public WithEvents LeftTree As QDuHeaderTree
    Public WithEvents RightTree As QDuHeaderTree
    Private WithEvents oEventDispatcher As QDdEventDispatcher

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    '''/ <summary>
    '''/ Required method for Windows.Forms Form Designer support - do not modify
    '''/ the contents of this method with the code editor.
    '''/ </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.LeftTree = New dramevel.bi.et.QueryDesigner.QDuHeaderTree
        Me.oSplitter = New System.Windows.Forms.Splitter
        Me.RightTree = New dramevel.bi.et.QueryDesigner.QDuHeaderTree
        Me.oEventDispatcher = New dramevel.bi.et.QueryDesigner.QDdEventDispatcher(Me.components)
        CType(Me.LeftTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LeftTree
        '
        Me.LeftTree.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.LeftTree.BackgroundText = Nothing
        Me.oEventDispatcher.SetDispatchEvents(Me.LeftTree, True)
        Me.LeftTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftTree.EnsureVisibleSelectedNode = False
        Me.LeftTree.HeaderText = "Static filter"
        Me.LeftTree.Location = New System.Drawing.Point(0, 0)
        Me.LeftTree.mTooltip = Nothing
        Me.LeftTree.Name = "LeftTree"
        Me.LeftTree.SelectionMode = Syncfusion.Windows.Forms.Tools.TreeSelectionMode.MultiSelectMultiLevel
        Me.LeftTree.ShowSelectionInView = True
        Me.LeftTree.Size = New System.Drawing.Size(240, 408)
        Me.LeftTree.SortAllowed = False
        Me.LeftTree.TabIndex = 0
        '
        'oSplitter
        '
        Me.oSplitter.Location = New System.Drawing.Point(240, 0)
        Me.oSplitter.Name = "oSplitter"
        Me.oSplitter.Size = New System.Drawing.Size(5, 408)
        Me.oSplitter.TabIndex = 1
        Me.oSplitter.TabStop = False
        '
        'RightTree
        '
        Me.RightTree.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.RightTree.BackgroundText = Nothing
        Me.oEventDispatcher.SetDispatchEvents(Me.RightTree, True)
        Me.RightTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightTree.EnsureVisibleSelectedNode = False
        Me.RightTree.HeaderText = "Dynamic filter"
        Me.RightTree.Location = New System.Drawing.Point(245, 0)
        Me.RightTree.mTooltip = Nothing
        Me.RightTree.Name = "RightTree"
        Me.RightTree.SelectionMode = Syncfusion.Windows.Forms.Tools.TreeSelectionMode.MultiSelectMultiLevel
        Me.RightTree.ShowSelectionInView = True
        Me.RightTree.Size = New System.Drawing.Size(235, 408)
        Me.RightTree.SortAllowed = False
        Me.RightTree.TabIndex = 2
        '
        'oEventDispatcher
        '
        Me.oEventDispatcher.ReplaceSender = Nothing
        '
        'QDuDoubleTree
        '
        Me.Controls.Add(Me.RightTree)
        Me.Controls.Add(Me.oSplitter)
        Me.Controls.Add(Me.LeftTree)
        Me.Name = "QDuDoubleTree"
        Me.Size = New System.Drawing.Size(480, 408)
        CType(Me.LeftTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
