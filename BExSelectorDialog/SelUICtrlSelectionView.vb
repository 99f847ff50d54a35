' Shows a list of selection items as top-level nodes in a multi-select tree, with each node
' carrying its item in Tag, and lets the user reorder them by dragging. DisplaySelection rebuilds
' the nodes from a selection and keeps the previously selected items selected, matching them by
' reference; SelectedItems reads and writes the selection through those tags. A drag inside the
' tree passes through DragOver, the highlight tracker's QueryAllowedPositionsForNode callback and
' DragDrop, which share pCurrentSourceNode and the tracker's highlight node. Only a drop below
' another node counts, and the move is reported through ItemsRearranged without moving any node
' here. Drops from outside the tree, double-clicks and certain keys are passed to the host as
' events.
Imports Syncfusion.Windows.Forms.Tools

Imports dramevel.bi.et.common

Friend Class SelUICtrlSelectionView

    Inherits System.Windows.Forms.UserControl

    '*******************************************************************************************************************
#Region "Properties"
    '*******************************************************************************************************************


    Public Property SelectedItems() As SelUISelection
        Get
            ' Builds a new collection on every read, in the order of mTree.SelectedNodes. Each Tag
            ' is cast to ISelUISelectionItem, so every node must come from
            ' CreateTreeNodeFromSelectionItem.
            Dim newSelection As New SelUISelection()
            Dim itemNode As TreeNodeAdv
            For Each itemNode In mTree.SelectedNodes
                newSelection.Add(CType(itemNode.Tag, ISelUISelectionItem))
            Next
            Return newSelection
        End Get

        Set(ByVal Value As SelUISelection)
            Dim nodesList As TreeNodeAdvCollection = New TreeNodeAdvCollection()

            ' Only top-level nodes are searched, and items are matched by reference identity, so
            ' an equal but distinct item object is not selected. A Nothing or empty Value passes
            ' an empty list to SetSelectedNodes.
            GetSelectionItemNodes(Value, mTree.Nodes, nodesList)
            mTree.BeginUpdate()
            mTree.SetSelectedNodes(nodesList)
            mTree.EndUpdate()
        End Set
    End Property

    '-------------------------------------------------------------------------------------------------------------------

    Public Property DisplayMode() As SelUIDisplayMode
        Get
            Return pDisplayMode
        End Get


        Set(ByVal Mode As SelUIDisplayMode)
            ' Default is ignored as an assigned value. It is only the starting state set in Init,
            ' so once another mode is set the control cannot go back to Default. Assigning the
            ' current mode also returns early, which skips relabelling every node.
            If Mode = SelUIDisplayMode.Default Then
                Exit Property
            Else
                If Mode = pDisplayMode Then Exit Property
                ChangeDisplayMode(Mode)
            End If
        End Set


    End Property

#End Region

    '*******************************************************************************************************************
#Region "Events"
    '*******************************************************************************************************************

    Public Event SelectedItemsChanged()
    Public Event SelectedItemsDoubleClicked()
    Public Event ItemsDragDropped()

    Public Event ItemsRearranged(ByVal iMove As SelUIItemMove, ByVal iNoOfPositions As Integer)

    '*******************************************************************************************************************
#End Region

    '*******************************************************************************************************************
#Region "Member variables"
    '*******************************************************************************************************************

    Private pDisplayMode As SelUIDisplayMode
    ''' <summary>
    ''' Created in Init and draws the drop highlight. DragDrop later reads its HighlightNode and
    ''' DropPosition to work out where a node was dropped.
    ''' </summary>
    Private pThtHighlightTracker As TreeViewAdvDragHighlightTracker = Nothing
    ''' <summary>
    ''' Set during DragOver only when the dragged node belongs to this tree, and cleared at the
    ''' start of each DragOver and on drop. QueryAllowedPositionsForNode compares against it so the
    ''' dragged node can never be its own drop target.
    ''' </summary>
    Private pCurrentSourceNode As TreeNodeAdv = Nothing

#End Region

    '*******************************************************************************************************************
#Region "Methods"
    '*******************************************************************************************************************

    Private Sub mTree_AfterSelect(ByVal iSender As Object, ByVal iEvents As System.EventArgs) Handles mTree.AfterSelect

        RaiseEvent SelectedItemsChanged()

    End Sub


    '-------------------------------------------------------------------------------------------------------------------

    Private Sub Init()

        'set tree image list
        mTree.ImageList = BExSharedImageList.SmallImageList

        'set initial tree ui properties
        mTree.ShowRootLines = True
        ' Several nodes can be selected at once; SelectedItems and the MouseDown handler both work
        ' on SelectedNodes.
        mTree.SelectionMode = TreeSelectionMode.MultiSelectAll
        ' Starting at Default means the first non-Default mode assigned to DisplayMode always
        ' differs and triggers a relabel.
        pDisplayMode = SelUIDisplayMode.Default

        'setup DragCursor Tracker object
        pThtHighlightTracker = New TreeViewAdvDragHighlightTracker(mTree)
        ' The tracker asks this handler, for each node under the cursor, which drop positions to
        ' allow.
        AddHandler pThtHighlightTracker.QueryAllowedPositionsForNode, AddressOf TreeDragDrop_QueryAllowedPositionsForNode
    End Sub

    '-------------------------------------------------------------------------------------------------------------------

    Private Function CreateTreeNodeFromSelectionItem(ByVal pSelItem As ISelUISelectionItem) As TreeNodeAdv

        Dim newTreeNode As TreeNodeAdv = New TreeNodeAdv

        With newTreeNode
            ' Tag must be set before SetNodeDisplayText, which reads the item back from Tag. A
            ' non-recursive call is enough because the new node has no children yet.
            .Tag = pSelItem

            SetNodeDisplayText(newTreeNode, False)
            mTree.SetNodeImageIndex(newTreeNode, SelUIGlobal.GetImageIndexFromSelType(pSelItem))

        End With

        Return newTreeNode
    End Function

    '-------------------------------------------------------------------------------------------------------------------

    Private Sub ChangeDisplayMode(ByVal pMode As SelUIDisplayMode)

        Dim subNode As TreeNodeAdv

        ' Stored before the relabel loop because SetNodeDisplayText reads pDisplayMode for each
        ' node.
        pDisplayMode = pMode
        'refresh text of the tree nodes
        With mTree
            .BeginUpdate()
            For Each subNode In .Nodes
                SetNodeDisplayText(subNode, True)
            Next
            .EndUpdate()
        End With

    End Sub

    '-------------------------------------------------------------------------------------------------------------------

    Private Sub SetNodeDisplayText(ByVal pNode As TreeNodeAdv, ByVal pRecursive As Boolean)

        Dim recThis As TreeNodeAdv
        Dim signPlus As String = "+"

        ' Requires Tag to hold an ISelUISelectionItem; any other non-null Tag makes the CType
        ' throw.
        Dim selUINodeItem As ISelUISelectionItem = CType(pNode.Tag, ISelUISelectionItem)
        Dim text As String = selUINodeItem.Text

        ' An item with no text falls back to its key in single quotes: key K1 with empty Text
        ' becomes 'K1'. That text, the key and the current mode then go to
        ' SelUIGlobal.DisplayText.
        If (text Is Nothing) OrElse text = String.Empty Then
            text = "'" + selUINodeItem.Key + "'"
        End If

        pNode.Text = SelUIGlobal.DisplayText(selUINodeItem.Key, text, pDisplayMode)

        ' Children are relabelled only when recursion is asked for, as ChangeDisplayMode does.
        If pNode.HasChildren And pRecursive Then
            For Each recThis In pNode.Nodes
                SetNodeDisplayText(recThis, pRecursive)
            Next
        End If
    End Sub

    '-------------------------------------------------------------------------------------------------------------------

    Private Sub GetSelectionItemNodes(ByVal pItems As SelUISelection, ByVal pTreeNodes As TreeNodeAdvCollection, ByVal pcItemNodes As TreeNodeAdvCollection)
        Dim ndTemp As New TreeNodeAdv()
        ' A Nothing or empty selection adds nothing, so the caller's list stays empty. Only the
        ' given collection is scanned, not child nodes.
        If Not pItems Is Nothing Then
            If pItems.Count = 0 Then
                Exit Sub
            End If
            For Each ndTemp In pTreeNodes
                If HasItemTag(ndTemp, pItems) Then
                    pcItemNodes.Add(ndTemp)
                End If
            Next ndTemp
        End If
    End Sub

    '-------------------------------------------------------------------------------------------------------------------

    Private Function HasItemTag(ByVal pNode As TreeNodeAdv, ByVal pItems As SelUISelection) As Boolean

        ' Linear scan, so matching n nodes against m items costs up to n times m reference
        ' comparisons.
        If pItems Is Nothing OrElse pItems.Count = 0 Then
            Return False
        End If

        For Each itemX As ISelUISelectionItem In pItems
            If itemX Is pNode.Tag Then
                Return True
            End If
        Next
        Return False
    End Function

#End Region

    '*******************************************************************************************************************
#Region "New"
    '*******************************************************************************************************************

    Public Sub New()

        ' Init must run after InitializeComponent because it uses mTree, which is created there.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Init()
    End Sub

#End Region

    Private Sub mTree_DragDrop(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.DragEventArgs) Handles mTree.DragDrop

        ' Only node arrays dragged from a tree view carry this format. Any other data is treated
        ' as an outside drop and reported through ItemsDragDropped.
        If iEvents.Data.GetDataPresent("Syncfusion.Windows.Forms.Tools.TreeNodeAdv[]", False) Then
            Dim helperVar As System.Array, sourceNode As TreeNodeAdv
            Dim destinationNode As TreeNodeAdv
            Dim noOfPositions As Integer = 0
            Dim moveDirection As SelUIItemMove = SelUIItemMove.Up
            Dim newIndex As Integer, oldIndex As Integer

            helperVar = CType(iEvents.Data.GetData("Syncfusion.Windows.Forms.Tools.TreeNodeAdv[]"), System.Array)
            If helperVar IsNot Nothing AndAlso helperVar.Length > 0 Then
                ' Only the first dragged node is used, even when several selected nodes were
                ' dragged together.
                sourceNode = CType(helperVar.GetValue(0), TreeNodeAdv)

                'check to see if the node is not from the same treeview
                If sourceNode IsNot Nothing AndAlso sourceNode.TreeView IsNot mTree Then
                    RaiseEvent ItemsDragDropped()
                Else

                    ' Target and position are read before ClearHighlightNode is called just below.
                    destinationNode = pThtHighlightTracker.HighlightNode
                    Dim dropPosition As TreeViewDropPositions = pThtHighlightTracker.DropPosition

                    pThtHighlightTracker.ClearHighlightNode()
                    ' Cleared so that later highlight queries no longer exclude the node that was
                    ' dragged.
                    pCurrentSourceNode = Nothing

                    ' BelowNode is the only position QueryAllowedPositionsForNode allows, so other
                    ' drops are ignored. Both indices are positions among top-level nodes.
                    If (destinationNode IsNot Nothing) AndAlso (sourceNode IsNot Nothing) AndAlso (dropPosition = TreeViewDropPositions.BelowNode) Then
                        newIndex = mTree.Nodes.IndexOf(destinationNode)
                        oldIndex = mTree.Nodes.IndexOf(sourceNode)

                        ' Moving down counts the full index gap. From index 1 dropped below index
                        ' 4 this reports Down by 3, and a drop directly below the next node
                        ' reports 1.
                        If newIndex > oldIndex Then
                            noOfPositions = newIndex - oldIndex
                            moveDirection = SelUIItemMove.Down
                        End If

                        ' Moving up counts one position fewer than the gap. From index 5 dropped
                        ' below index 2 this reports Up by 2.
                        If oldIndex > newIndex Then
                            noOfPositions = oldIndex - newIndex - 1
                            moveDirection = SelUIItemMove.Up
                        End If

                        ' raise event only if the move has a least one position
                        If noOfPositions > 0 Then
                            RaiseEvent ItemsRearranged(moveDirection, noOfPositions)
                        End If

                        ' The nodes are not moved here; only the event reports the move, and the
                        ' dragged node becomes the selected node.
                        mTree.SelectedNode = sourceNode
                    End If

                End If
            End If

        Else
            ' Non-node data, such as items dragged from another control, goes to the host.
            RaiseEvent ItemsDragDropped()
        End If

        ' Runs on every path, including outside drops, so no highlight stays on screen after a
        ' drop.
        pThtHighlightTracker.ClearHighlightNode()

    End Sub

    '-------------------------------------------------------------------------------------------------------------------

    Private Sub mTree_DragEnter(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.DragEventArgs) Handles mTree.DragEnter

        ' Move is assumed on entry; DragOver narrows the effect per node.
        iEvents.Effect = DragDropEffects.Move

    End Sub

    '-------------------------------------------------------------------------------------------------------------------

    Private Sub mTree_ItemDrag(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.ItemDragEventArgs) Handles mTree.ItemDrag

        ' Starts the drag with the item the tree reports. DragOver and DragDrop look for it under
        ' the TreeNodeAdv[] format.
        DoDragDrop(iEvents.Item, DragDropEffects.Move)

    End Sub

    '-------------------------------------------------------------------------------------------------------------------

    Private Sub mTree_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mTree.DoubleClick

        RaiseEvent SelectedItemsDoubleClicked()

    End Sub

    '-------------------------------------------------------------------------------------------------------------------

    Private Sub mTree_KeyDown(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.KeyEventArgs) Handles mTree.KeyDown

        ' Delete, or Left with Alt, Control or Shift, raises the same event as a double-click, so
        ' the host handles both the same way.
        If (iEvents.KeyCode = Keys.Left AndAlso (iEvents.Alt OrElse iEvents.Control OrElse iEvents.Shift)) _
            OrElse (iEvents.KeyCode = Keys.Delete) Then
            RaiseEvent SelectedItemsDoubleClicked()
        End If

    End Sub

    '-------------------------------------------------------------------------------------------------------------------

    Private Sub mTree_DragOver(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.DragEventArgs) Handles mTree.DragOver

        Dim isTreeViewDragOK As Boolean = True
        Dim targetNode As TreeNodeAdv = Nothing
        Dim myTreeView As TreeViewAdv
        Dim nodeArray As System.Array
        Dim targetPoint As Point
        Dim sourceNode As TreeNodeAdv


        '--------------------------------------------------------------------------------------------------------------------
        'get target node and source node
        '--------------------------------------------------------------------------------------------------------------------


        'get providing treeview object and calculate target point
        myTreeView = CType(iSender, TreeViewAdv)
        ' GetData yields Nothing for foreign data. In that case isTreeViewDragOK stays True and
        ' targetNode stays Nothing, so the Move effect is shown with no highlight.
        nodeArray = CType(iEvents.Data.GetData("Syncfusion.Windows.Forms.Tools.TreeNodeAdv[]"), System.Array)
        ' The drag event gives screen coordinates; node hit-testing needs client coordinates.
        targetPoint = myTreeView.PointToClient(New Point(iEvents.X, iEvents.Y))
        ' Reset on each pass so a drag from another tree never inherits a stale source node.
        pCurrentSourceNode = Nothing
        'get source node
        If nodeArray IsNot Nothing AndAlso nodeArray.Length > 0 Then

            targetNode = myTreeView.GetNodeAtPoint(targetPoint)

            sourceNode = CType(nodeArray.GetValue(0), TreeNodeAdv)

            If sourceNode.TreeView Is mTree Then
                pCurrentSourceNode = sourceNode
                ' Only drags from this tree are checked against CanDrop; drags from other trees
                ' always show Move.
                isTreeViewDragOK = CanDrop(sourceNode, targetNode)
            End If
        End If

        '--------------------------------------------------------------------------------------------------------------------
        'validate drop
        '--------------------------------------------------------------------------------------------------------------------
        If isTreeViewDragOK Then
            'move is allowed - show move effect
            iEvents.Effect = DragDropEffects.Move
        Else

            'move is not allowed - show explicit visual effect
            iEvents.Effect = DragDropEffects.None
        End If


        '--------------------------------------------------------------------------------------------------------------------
        ' manage drop
        '--------------------------------------------------------------------------------------------------------------------

        pThtHighlightTracker.SetHighlightNode(targetNode, targetPoint)

    End Sub

    '-------------------------------------------------------------------------------------------------------------------

    Private Function CanDrop(ByVal iSourceNode As TreeNodeAdv, _
                            ByVal iDestinationNode As TreeNodeAdv) As Boolean


        ' Rejects a drop with no target, onto the source's parent, or onto the source itself. With
        ' a Nothing source, such as an outside drag, any non-null target passes.
        If ((iDestinationNode Is Nothing) OrElse _
            (iSourceNode IsNot Nothing AndAlso iDestinationNode Is iSourceNode.Parent) OrElse _
            (iDestinationNode Is iSourceNode)) Then

            Return False

        End If

        Return True

    End Function

    '-------------------------------------------------------------------------------------------------------------------

    Private Sub mTree_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mTree.DragLeave

        pThtHighlightTracker.ClearHighlightNode()

    End Sub

    '-------------------------------------------------------------------------------------------------------------------

    Private Sub TreeDragDrop_QueryAllowedPositionsForNode(ByVal iSender As Object, ByVal iEvents As QueryAllowedPositionsEventArgs)

        ' When there is no node under the cursor, AllowedPositions is left as the tracker supplied
        ' it.
        If Not iEvents.HighlightNode Is Nothing Then
            If iEvents.HighlightNode IsNot pCurrentSourceNode Then
                iEvents.AllowedPositions = TreeViewDropPositions.BelowNode
            Else
                iEvents.AllowedPositions = TreeViewDropPositions.None
            End If
        End If

        ' Reset on every query, so a bottom edge sensitivity set anywhere else is overridden
        ' during this control's drags.
        pThtHighlightTracker.EdgeSensitivityAtBottom = 0

        ' The highlight shows only for a valid target at the BelowNode position. For an outside
        ' drag pCurrentSourceNode is Nothing, so any node can be highlighted below.
        iEvents.ShowSelectionHighlight = CanDrop(pCurrentSourceNode, iEvents.HighlightNode) And iEvents.NewDropPosition = TreeViewDropPositions.BelowNode
    End Sub

    '-------------------------------------------------------------------------------------------------------------------

    Private Sub mTree_MouseDown(ByVal sender As Object, ByVal iEvents As System.Windows.Forms.MouseEventArgs) Handles mTree.MouseDown
        Dim tmpNode As TreeNodeAdv = Nothing

        tmpNode = mTree.GetNodeAtPoint(iEvents.X, iEvents.Y)

        ' Matches only a single modifier alone. Combinations such as Ctrl+Shift equal none of
        ' these cases and fall to Case Else.
        Select Case Control.ModifierKeys
            Case Keys.Alt
                Exit Select

            Case Keys.Shift
                Exit Select

            Case Keys.Control
                Exit Select

            Case Else
                'desired behaviour - user clicked inside a node not part of the selected nodes
                If (tmpNode Is Nothing = False) AndAlso (mTree.SelectedNodes Is Nothing = False) Then
                    If (mTree.SelectedNodes.Contains(tmpNode) = False) Then
                        mTree.SelectedNodes.Clear()
                        mTree.SelectedNode = tmpNode
                        ' Raised here directly, in addition to whatever the AfterSelect handler
                        ' raises.
                        RaiseEvent SelectedItemsChanged()
                    End If
                End If
        End Select

    End Sub

    '*******************************************************************************************************************
#Region "EndRegion"
    '*******************************************************************************************************************


#End Region

    ''' <summary>
    ''' Replaces all nodes with one top-level node per item, in the selection's order, then
    ''' reselects the previously selected items.
    ''' </summary>
    Public Sub DisplaySelection(ByVal iSelection As ISelUISelection)

        ' freeze painting
        Dim lOldSelection As SelUISelection
        Dim lItem As ISelUISelectionItem
        Dim lTreeNode As TreeNodeAdv

        ' unselect all nodes and retrieve old selection
        lOldSelection = Me.SelectedItems
        ' set new nodes
        With mTree
            .BeginUpdate()
            ' The old nodes are discarded, but the saved selection still holds their item objects.
            ' Reselection works only for items that appear again as the same instances in
            ' iSelection.
            .Nodes.Clear()
            If Not iSelection Is Nothing Then
                For Each lItem In iSelection
                    lTreeNode = CreateTreeNodeFromSelectionItem(lItem)
                    .Nodes.Add(lTreeNode)
                Next
                ' expand root node
                .Root.Expand()
            End If
            ' With a Nothing iSelection the tree is left empty, and restoring the old selection
            ' finds no nodes to select.
            .EndUpdate()
        End With

        ' restore old selection
        Me.SelectedItems = lOldSelection

    End Sub

End Class
