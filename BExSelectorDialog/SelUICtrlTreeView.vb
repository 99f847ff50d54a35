' Shows a hierarchy of selector values in a Syncfusion tree, keeping a lookup from each value's
' NodeID to its tree node so that children can be attached to already displayed parents. Non-leaf
' values get a placeholder child tagged with a shared sentinel, so they show an expander before
' their children are loaded. Expanding such a node raises NodeExpandedWithoutChildren; the host is
' expected to answer with DisplayNodes in append mode, and the placeholder is then removed.
' Selection, key, drag and mouse handlers translate tree activity into the control's own events.
' Init must run before any display method because it creates the sentinel and the lookup table.
Imports Syncfusion.Collections
Imports Syncfusion.Windows.Forms.Tools
Imports dramevel.bi.et.selector.api
Imports dramevel.bi.et.common

Partial Friend Class SelUICtrlTreeView
    'Event Handler
    Public Event SelectedNodesChanged()
    Public Event NodeExpandedWithoutChildren(ByVal pNode As SelUITreeNode)
    Public Event NodeDoubleClicked()
    Public Event NodesMovedToRight()
    Public Event ItemsDragDropped()

    'Properties
    Public Property AllowMultiSelection() As Boolean
        Get
            Return mAllowMultiSelection
        End Get
        Set(ByVal Value As Boolean)
            ChangeAllowMultipleSelection(Value)
        End Set
    End Property
    Public Property AutoSelectChildren() As Boolean
        Get
            Return mAutoSelectChildren
        End Get
        Set(ByVal Value As Boolean)
            mAutoSelectChildren = Value
        End Set
    End Property
    ''' <summary>
    ''' Builds a new list on every read, holding the SelUITreeNode tags of the selected tree nodes
    ''' and skipping placeholder nodes, so a selected loading or no-values entry yields an empty
    ''' list.
    ''' </summary>
    Public ReadOnly Property SelectedNodes() As SelUITreeNodes
        Get
            Dim iReturnList As New SelUITreeNodes
            Dim iTreeNode As TreeNodeAdv

            For Each iTreeNode In mValueTree.SelectedNodes
                If Not IsDummyNode(iTreeNode) Then
                    iReturnList.Add(iTreeNode.Tag)
                End If
            Next

            SelectedNodes = iReturnList

        End Get
    End Property

    'Member Variables
    Private mAllTreeNodes As Hashtable
    ''' <summary>
    ''' Sentinel tag shared by every placeholder node; IsDummyNode compares by reference, so only
    ''' this exact instance marks a placeholder.
    ''' </summary>
    Private mDummyNode As SelUITreeNode
    Private mAllowMultiSelection As Boolean = False
    Private mDisplayMode As SelUIDisplayMode
    Private mAutoSelectChildren As Boolean = False

    ' Allgemeine Methoden
    Public Sub Clear()
        With mValueTree
            .BeginUpdate()
            .Nodes.Clear()
            .EndUpdate()
        End With
        mAllTreeNodes.Clear()
    End Sub
    Public Sub DisplayNodes(ByVal pNodes As SelUITreeNodes, Optional ByVal pAppendNodes As Boolean = False)

        ' An empty or missing list replaces the whole tree with the no-values entry even when
        ' pAppendNodes is True.
        If pNodes Is Nothing OrElse pNodes.Count < 1 Then
            DisplayNoValuesNode()
            Exit Sub
        End If

        mValueTree.BeginUpdate()

        ' In append mode existing nodes and the lookup are kept, so children for an expanded
        ' parent can be attached to it.
        If Not pAppendNodes Then
            mValueTree.Nodes.Clear()
            mAllTreeNodes.Clear()
        End If

        Dim iNode As SelUITreeNode
        ' Order matters: a parent must appear earlier in pNodes or already be displayed, otherwise
        ' its child is placed at root level.
        For Each iNode In pNodes
            AddNode(iNode)
        Next

        mValueTree.EndUpdate()

    End Sub
    Public Sub DisplayLoadingNode()
        mValueTree.BeginUpdate()

        mValueTree.Nodes.Clear()
        mAllTreeNodes.Clear()

        ' The loading entry carries the sentinel tag, so SelectedNodes, SetNodeDisplayText and
        ' drag checks treat it as a placeholder.
        Dim iNode As New TreeNodeAdv(SELTexts.LoadingValues)
        mValueTree.SetNodeImageIndex(iNode, 73)
        iNode.Tag = mDummyNode
        mValueTree.Nodes.Add(iNode)

        mValueTree.EndUpdate()
    End Sub
    Public Sub DisplayNoValuesNode()
        mValueTree.BeginUpdate()

        mValueTree.Nodes.Clear()
        mAllTreeNodes.Clear()

        Dim iNode As New TreeNodeAdv(SELTexts.NoValues)
        mValueTree.SetNodeImageIndex(iNode, -1)
        iNode.Tag = mDummyNode
        mValueTree.Nodes.Add(iNode)

        mValueTree.EndUpdate()
    End Sub
    Public Sub ChangeDisplayMode(ByVal pMode As SelUIDisplayMode)
        mDisplayMode = pMode

        With Me.mValueTree
            .BeginUpdate()
            Dim iNode As TreeNodeAdv
            ' Starts at the root nodes and recurses through all loaded descendants, so every
            ' displayed value is rewritten in the new mode.
            For Each iNode In .Nodes
                SetNodeDisplayText(iNode, True)
            Next
            .EndUpdate()
        End With
    End Sub
    Public Sub ExpandNode(ByVal pNode As SelUITreeNode)
        If pNode Is Nothing Then Exit Sub

        Dim iNode As TreeNodeAdv
        ' Hashtable returns Nothing for a missing key, so an ID that is not displayed is ignored.
        iNode = mAllTreeNodes.Item(pNode.NodeID)

        If iNode IsNot Nothing Then
            iNode.Expand()
        End If
    End Sub

    ' Hilffunktionen
    Private Sub Init()

        ' Created before DisplayLoadingNode below, which tags its entry with this sentinel.
        mDummyNode = New SelUITreeNode

        mValueTree.ImageList = BExSharedImageList.SmallImageList
        mValueTree.ShowPlusMinus = True

        mAllTreeNodes = New System.Collections.Hashtable

        ChangeAllowMultipleSelection(False)

        DisplayLoadingNode()

    End Sub

    Private Sub ChangeAllowMultipleSelection(ByVal pAllow As Boolean)

        If pAllow Then
            ' MultiSelectAll is used when multiple selection is allowed, Single otherwise; the
            ' flag is stored after the tree mode is set.
            mValueTree.SelectionMode = Syncfusion.Windows.Forms.Tools.TreeSelectionMode.MultiSelectAll
        Else
            mValueTree.SelectionMode = Syncfusion.Windows.Forms.Tools.TreeSelectionMode.Single
        End If

        mAllowMultiSelection = pAllow
    End Sub

    Private Sub AddNode(ByVal pNode As SelUITreeNode)
        ' A NodeID already in the lookup is skipped, so appending the same values twice does not
        ' duplicate them.
        If mAllTreeNodes.ContainsKey(pNode.NodeID) Then Exit Sub

        Dim iNewNode As New TreeNodeAdv(SelUIGlobal.DisplayText(pNode.Value.Key, pNode.Value.Text, mDisplayMode))
        iNewNode.Tag = pNode
        mValueTree.SetNodeImageIndex(iNewNode, pNode.ImageIndex)
        ' Non-leaf values get a placeholder child so the tree shows an expander before real
        ' children exist.
        If Not pNode.IsLeaf Then AddDummyChild(iNewNode)

        ' For example, value A (ID 1, parent not displayed) goes to the root with a placeholder; a
        ' later value B with ParentID 1 finds A here and is attached below it.
        If mAllTreeNodes.ContainsKey(pNode.ParentID) Then
            Dim iParent As TreeNodeAdv
            iParent = CType(mAllTreeNodes.Item(pNode.ParentID), TreeNodeAdv)
            AddNodeToParent(iNewNode, iParent)
        Else
            mValueTree.Nodes.Add(iNewNode)
        End If

        mAllTreeNodes.Add(pNode.NodeID, iNewNode)

    End Sub

    Private Sub AddNodeToParent(ByVal pTreeNode As TreeNodeAdv, ByVal pParent As TreeNodeAdv)
        Dim iDummyChild As TreeNodeAdv
        ' The first real child replaces the placeholder, so a later expand of the parent no longer
        ' raises NodeExpandedWithoutChildren.
        iDummyChild = GetDummyChild(pParent)
        If iDummyChild IsNot Nothing Then
            pParent.Nodes.Remove(iDummyChild)
        End If

        pParent.Nodes.Add(pTreeNode)

        ' Children loaded under a selected parent join the selection when AutoSelectChildren is
        ' on, matching what AfterSelect does for already loaded children.
        If mAutoSelectChildren AndAlso pParent.IsSelected Then
            mValueTree.SelectedNodes.Add(pTreeNode)
        End If
    End Sub

    Private Function GetDummyChild(ByVal pParent As TreeNodeAdv) As TreeNodeAdv
        Dim iChildNode As TreeNodeAdv
        For Each iChildNode In pParent.Nodes
            If IsDummyNode(iChildNode) Then
                Return iChildNode
            End If
        Next
        Return Nothing
    End Function

    Private Function HasDummyChild(ByVal pParent As TreeNodeAdv) As Boolean
        Return GetDummyChild(pParent) IsNot Nothing
    End Function

    Private Sub AddDummyChild(ByVal pParent As TreeNodeAdv)
        Dim iNode As New TreeNodeAdv(SELTexts.LoadingValues)
        mValueTree.SetNodeImageIndex(iNode, 73)
        iNode.Tag = mDummyNode
        pParent.Nodes.Add(iNode)
    End Sub

    Private Function IsDummyNode(ByVal pTreeNode As TreeNodeAdv) As Boolean
        Return pTreeNode.Tag Is mDummyNode
    End Function

    Private Sub SetNodeDisplayText(ByVal pNode As TreeNodeAdv, ByVal pRecursive As Boolean)
        ' change all dimension display texts
        If IsDummyNode(pNode) Then Exit Sub
        Dim iNewNode As TreeNodeAdv
        Dim iTagNode As SelUITreeNode = pNode.Tag
        pNode.Text = SelUIGlobal.DisplayText(iTagNode.Value.Key, iTagNode.Value.Text, mDisplayMode)
        ' DisplayText may return Nothing; an empty string is stored instead.
        If pNode.Text Is Nothing Then pNode.Text = String.Empty

        If pNode.HasChildren And pRecursive Then
            For Each iNewNode In pNode.Nodes
                SetNodeDisplayText(iNewNode, pRecursive)
            Next
        End If
    End Sub

    ' Event Handling
    Private Sub mValueTree_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mValueTree.DoubleClick
        RaiseEvent NodeDoubleClicked()
    End Sub
    Private Sub mValueTree_KeyDown(ByVal iSender As System.Object, ByVal iEvents As System.Windows.Forms.KeyEventArgs) Handles mValueTree.KeyDown
        ' Right arrow with any of Alt, Control or Shift held raises NodesMovedToRight; plain Right
        ' is left to the tree.
        If iEvents.KeyCode = System.Windows.Forms.Keys.Right Then
            If iEvents.Alt OrElse iEvents.Control OrElse iEvents.Shift Then
                RaiseEvent NodesMovedToRight()
            End If
        End If
    End Sub
    Private Sub mValueTree_AfterExpand(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs) Handles mValueTree.AfterExpand
        ' Only a parent still holding its placeholder asks the host for children; once real
        ' children exist, expanding raises nothing.
        If HasDummyChild(e.Node) Then
            RaiseEvent NodeExpandedWithoutChildren(e.Node.Tag)
        End If
    End Sub
    Private Sub mValueTree_AfterSelect(ByVal sender As Object, ByVal e As System.EventArgs) Handles mValueTree.AfterSelect
        ' Selektiere alle Kinder, falls Mehrfachselektion aktiv ist
        ' und der Anwender einen Knoten mit Kindern selektiert hat
        Dim iNewNode As TreeNodeAdv
        Dim iParentNode As TreeNodeAdv

        ' Parents are collected first and their children added in a second pass, so the
        ' selected-nodes collection is not changed while it is being enumerated.
        Dim iNodesToExpand As New TreeNodeAdvCollection

        If mAutoSelectChildren Then
            mValueTree.BeginUpdate()
            For Each iParentNode In mValueTree.SelectedNodes
                ' Parents still holding a placeholder are skipped because their only child is the
                ' placeholder; just the direct children of each selected parent are added.
                If iParentNode.HasChildren And Not HasDummyChild(iParentNode) Then
                    iNodesToExpand.Add(iParentNode)
                End If
            Next

            For Each iParentNode In iNodesToExpand
                For Each iNewNode In iParentNode.Nodes
                    mValueTree.SelectedNodes.Add(iNewNode)
                Next
            Next
            mValueTree.EndUpdate()
        End If

        RaiseEvent SelectedNodesChanged()
    End Sub
    Private Sub mValueTree_ItemDrag(ByVal iSender As System.Object, ByVal iEvents As System.Windows.Forms.ItemDragEventArgs) Handles mValueTree.ItemDrag
        DoDragDrop(iEvents.Item, System.Windows.Forms.DragDropEffects.Move)
    End Sub
    Private Sub mValueTree_DragDrop(ByVal iSender As System.Object, ByVal iEvents As System.Windows.Forms.DragEventArgs) Handles mValueTree.DragDrop

        ' Check if the drop is valid
        If Not iEvents.Data.GetDataPresent("Syncfusion.Windows.Forms.Tools.TreeNodeAdv[]", False) Then
            ' Specified format is not compatible
            RaiseEvent ItemsDragDropped()
            Exit Sub
        End If

        Dim iDraggedNode As System.Array
        Dim iDroppedNode As TreeNodeAdv
        iDraggedNode = CType(iEvents.Data.GetData("Syncfusion.Windows.Forms.Tools.TreeNodeAdv[]"), System.Array)
        If iDraggedNode IsNot Nothing AndAlso iDraggedNode.Length > 0 Then
            iDroppedNode = iDraggedNode.GetValue(0)
            If iDroppedNode IsNot Nothing Then
                ' Only the first dragged node is checked; nodes from another tree raise
                ' ItemsDragDropped, while drops within this tree raise nothing.
                If Not iDroppedNode.TreeView Is mValueTree Then
                    RaiseEvent ItemsDragDropped()
                End If
                Exit Sub
            End If
        End If
    End Sub

    Private Sub mValueTree_DragEnter(ByVal iSender As System.Object, ByVal iEvents As System.Windows.Forms.DragEventArgs) Handles mValueTree.DragEnter
        ' Every drag entering the tree is accepted as a move; filtering happens in the DragDrop
        ' handler.
        iEvents.Effect = DragDropEffects.Move
    End Sub

    Private Sub mValueTree_MouseDown(ByVal iSender As System.Object, ByVal iEvents As System.Windows.Forms.MouseEventArgs) Handles mValueTree.MouseDown
        Dim iNode As TreeNodeAdv = Nothing
        iNode = mValueTree.GetNodeAtPoint(iEvents.X, iEvents.Y)

        ' Alt-Taste?
        If Control.ModifierKeys = Keys.Alt Then Exit Sub
        ' Umschalttaste?
        If Control.ModifierKeys = Keys.Shift Then Exit Sub
        ' Strg Taste?
        If Control.ModifierKeys = Keys.Control Then Exit Sub

        If Not iNode Is Nothing AndAlso Not mValueTree.SelectedNodes Is Nothing Then
            ' Clicking a node outside the current selection resets the selection to that node
            ' alone and reports the change; clicking inside it keeps a multi-selection intact for
            ' dragging.
            If Not mValueTree.SelectedNodes.Contains(iNode) Then
                mValueTree.SelectedNodes.Clear()
                mValueTree.SelectedNode = iNode
                RaiseEvent SelectedNodesChanged()
            End If
        End If
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Init()

    End Sub

End Class
