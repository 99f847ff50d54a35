' A Syncfusion TreeViewAdv subclass that reworks selection, mouse handling, expand and collapse,
' and in-place editing around several one-shot timers. An expand or a collapse starts a timer of
' twice the system double-click time. While that timer runs, the opposite action is cancelled.
' After the action ends, a double-click timer of the same length suppresses double-click handling.
' A second timer, four times the double-click time, is restarted after every selection change and
' every finished edit, and it blocks a new edit while it runs. Trees with ShowSelectionInView set
' share a static QDbViewManager event, so only the most recently focused one of them shows its
' selection.
Imports Syncfusion.Windows.Forms.Tools

Partial Friend Class QDiTree

    Private mShowSelectionInView As Boolean = False

    Public Sub New()
        MyBase.New()
        Me.Text = ""
        Me.AutoScrolling = ScrollBars.Vertical
        EnsureVisibleSelectedNode = False
        ' The handler is attached to a shared static event, so Dispose must remove it again, or
        ' the event would keep this tree reachable and keep calling it.
        AddHandler QDbViewManager.UpdateHideSelection, AddressOf UpdateHideSelectionHandler
    End Sub

    <System.ComponentModel.Category("Behaviour"), _
    System.ComponentModel.DefaultValue(False), _
    System.ComponentModel.Description("For all trees having this property set, the selection is shown in the last one tree which had the focus")> _
    Public Property ShowSelectionInView() As Boolean
        Get
            Return mShowSelectionInView
        End Get
        Set(ByVal Value As Boolean)
            mShowSelectionInView = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the base list unchanged.
    ''' </summary>
    Public Shadows Property SelectedNodes() As ArrayList
        Get
            Return (MyBase.SelectedNodes)
        End Get
        Set(ByVal Value As ArrayList)
            ' The setter makes the first entry the selection base and keeps only later entries
            ' with the same Parent as that entry, removing the others from the caller's own list.
            ' Example: [A1, A2, B1], where A1 and A2 are under P and B1 is under Q, becomes [A1,
            ' A2]. An empty list skips the filtering and is passed on as is.
            If Value.Count > 0 Then
                Dim lBaseNode As TreeNodeAdv = CType(Value(0), TreeNodeAdv)
                MyBase.SetSelectionBaseNode(lBaseNode)
                ' i advances only when an entry is kept, because RemoveAt shifts the next entry
                ' into slot i.
                Dim i As Integer = 1
                While Value.Count > i
                    Dim lS As TreeNodeAdv = CType(Value(i), TreeNodeAdv)
                    If lS.Parent Is lBaseNode.Parent Then
                        i = i + 1
                    Else
                        Value.RemoveAt(i)
                    End If
                End While
            End If
            MyBase.SetSelectedNode(Value, CType((MyBase.SelectedNodes), ArrayList), TreeViewAdvAction.Unknown, True, True)
        End Set
    End Property

    Public Overrides Property SelectedNode() As TreeNodeAdv
        Get
            Return (MyBase.SelectedNode)
        End Get
        Set(ByVal value As TreeNodeAdv)

            ' The root is selected by passing a one-element list to SetSelectedNode, not through
            ' the base property, and without setting a selection base node.
            If value Is Root Then
                Dim lNodes As New ArrayList
                lNodes.Add(value)
                '
                ' do not set select base node here, because the movement of selected node
                ' will not done correctly. 
                '
                MyBase.SetSelectedNode(lNodes, CType((MyBase.SelectedNodes), ArrayList), TreeViewAdvAction.Unknown, True, True) 'SR 860  - TS 43
            Else
                MyBase.SelectedNode = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lets other code replay a mouse event through the same path as a real mouse-down, including
    ''' selection and ItemClick.
    ''' </summary>
    Public Sub DispatchMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        'Is Mouse event a Left-mouse click
        Dim lIsLeftClick As Boolean = (e.Button And MouseButtons.Left) > 0
        Dim lMouseNode As TreeNodeAdv
        'Is Mouse event a Right-mouse click
        Dim lIsRightClick As Boolean = (e.Button And MouseButtons.Right) > 0
        ' A right click selects the node under the pointer. A left click leaves selection to the
        ' base class unless it hits empty space.
        Dim lSelectNode As Boolean = lIsRightClick

        lMouseNode = PointToNode(New Point(e.X, e.Y))

        If lIsLeftClick Or lIsRightClick Then
            ' With no node under the pointer, the root stands in. The expression on the next line
            ' reduces to (right Or left), which is true inside this branch, so a left or right
            ' click on empty space selects the root.
            If lMouseNode Is Nothing Then
                lMouseNode = Root
                lSelectNode = Not ((Not lIsRightClick) AndAlso Not lIsLeftClick)
            End If
        End If

        ' The base handling runs first. A node that is already part of the selection is not
        ' reselected, so right-clicking inside a multi-selection keeps it intact.
        MyBase.OnMouseDown(e)

        If (lSelectNode) AndAlso SelectedNodes.Contains(lMouseNode) = False Then
            SelectedNode = lMouseNode
        End If

        ' ItemClick fires only for left clicks on a node's text bounds, as checked by IsNodeHit,
        ' and not for clicks elsewhere on the node's row.
        If lIsLeftClick AndAlso IsNodeHit(e) Then
            OnItemClick(e)
        End If
    End Sub


    ''' <summary>
    ''' Each Started flag mirrors whether its timer is running. Each Tick handler stops its timer,
    ''' so every timer fires only once per start.
    ''' </summary>
    Private WithEvents mDeferDoubleClickTimer As New Timer
    Private mDeferDoubleClickTimerStarted As Boolean = False

    Private WithEvents mDeferExpandingTimer As New Timer
    Private mDeferExpandingTimerStarted As Boolean = False

    Private WithEvents mDeferCollapsingTimer As New Timer
    Private mDeferCollapsingTimerStarted As Boolean = False

    Private Sub StartDeferDoubleClickTimer()
        ' Example: with a double-click time of 500 ms, the window is 1000 ms.
        mDeferDoubleClickTimer.Interval = SystemInformation.DoubleClickTime * 2
        mDeferDoubleClickTimerStarted = True
        mDeferDoubleClickTimer.Start()
    End Sub

    Private Sub StartDeferExpandingTimer()
        mDeferExpandingTimer.Interval = SystemInformation.DoubleClickTime * 2
        mDeferExpandingTimerStarted = True
        mDeferExpandingTimer.Start()
    End Sub

    Private Sub StartDeferCollapsingTimer()
        mDeferCollapsingTimer.Interval = SystemInformation.DoubleClickTime * 2
        mDeferCollapsingTimerStarted = True
        mDeferCollapsingTimer.Start()
    End Sub

    Private Sub DeferDoubleClickTimerHandler(ByVal sender As Object, ByVal e As EventArgs) Handles mDeferDoubleClickTimer.Tick
        mDeferDoubleClickTimer.Stop()
        mDeferDoubleClickTimerStarted = False
    End Sub

    Private Sub DeferExpandingTimerHandler(ByVal sender As Object, ByVal e As EventArgs) Handles mDeferExpandingTimer.Tick
        mDeferExpandingTimer.Stop()
        mDeferExpandingTimerStarted = False
    End Sub

    Private Sub DeferCollapsingTimerHandler(ByVal sender As Object, ByVal e As EventArgs) Handles mDeferCollapsingTimer.Tick
        mDeferCollapsingTimer.Stop()
        mDeferCollapsingTimerStarted = False
    End Sub

    Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)
        ' A double-click that arrives within the window after an expand or collapse is not passed
        ' to the base class, so no DoubleClick handlers run for it.
        If Not mDeferDoubleClickTimerStarted Then
            MyBase.OnDoubleClick(e)
        End If
    End Sub

    Protected Overrides Sub OnBeforeExpand(ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvCancelableNodeEventArgs)
        ' An expand is refused while a recent collapse's timer is still running. Otherwise the
        ' expand starts its own timer, which in turn blocks collapsing.
        If mDeferCollapsingTimerStarted Then
            e.Cancel = True
        Else
            StartDeferExpandingTimer()
            OnBeforeExpandCollapse(e.Node)
            MyBase.OnBeforeExpand(e)
        End If
    End Sub

    Protected Overrides Sub OnAfterExpand(ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs)
        MyBase.OnAfterExpand(e)
        StartDeferDoubleClickTimer()
    End Sub

    Protected Overrides Sub OnBeforeCollapse(ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvCancelableNodeEventArgs)
        ' This mirrors OnBeforeExpand: a collapse is refused while a recent expand's timer is
        ' running.
        If mDeferExpandingTimerStarted Then
            e.Cancel = True
        Else
            StartDeferCollapsingTimer()
            OnBeforeExpandCollapse(e.Node)
            MyBase.OnBeforeCollapse(e)
        End If
    End Sub

    Protected Overrides Sub OnAfterCollapse(ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs)
        MyBase.OnAfterCollapse(e)
        StartDeferDoubleClickTimer()
    End Sub

    Private Sub OnBeforeExpandCollapse(ByVal iNode As TreeNodeAdv)
        ' During a drag or a base update, the node is neither focused nor selected. Otherwise the
        ' tree takes focus, and the node being toggled becomes the selection unless it is already
        ' selected.
        If (Not IsDragging AndAlso Not MyBase.Updating) Then
            Me.Focus()
            If Not iNode.IsSelected Then
                Me.SelectedNode = iNode
            End If
        End If
    End Sub


#Region " DragDrop "
    ''' <summary>
    ''' This flag is shared by all instances, so every QDiTree sees a drag started in any of them.
    ''' It is set for the duration of OnItemDrag and cleared after a drop.
    ''' </summary>
    Private Shared mIsDragging As Boolean = False

    Public Shared ReadOnly Property IsDragging() As Boolean
        Get
            Return mIsDragging
        End Get
    End Property

    Protected Overrides Sub OnItemDrag(ByVal e As System.Windows.Forms.ItemDragEventArgs)
        mIsDragging = True
        Try
            MyBase.OnItemDrag(e)
        Finally
            ' DoDragDrop is modal in the ItemDrag handlers, so the drag has ended here.
            mIsDragging = False
        End Try
    End Sub

    Protected Overrides Sub OnDragDrop(ByVal drgevent As System.Windows.Forms.DragEventArgs)
        MyBase.OnDragDrop(drgevent)
        mIsDragging = False
    End Sub
#End Region

    ' Check whether the MouseEvent occured on a node. This is needed for preventing the 
    ' 'issue of 110099'. 
    ' Note:the border of the node is treated as the node
    Private Function IsNodeHit(ByVal iE As MouseEventArgs) As Boolean
        ' GetNodeAtPoint finds the node row, and TextBounds then narrows the hit to the node's
        ' text rectangle. Without a node, the result is False.
        Dim isHit As Boolean = False
        Dim lNode As TreeNodeAdv = GetNodeAtPoint(iE.X, iE.Y)

        If Not (lNode Is Nothing) Then
            isHit = lNode.TextBounds.Contains(iE.X, iE.Y)
        End If
        Return isHit
    End Function

#Region "Events"
    'mouse click on the context button in the (former) selection 1.8
    'region and in the current context feature()
    Public Event ItemClick(ByVal iSender As Object, ByVal iE As EventArgs)
#End Region

#Region "event dispatchers"
    'is called to send the ItemClick event
    Protected Overridable Sub OnItemClick(ByVal iE As EventArgs)
        RaiseEvent ItemClick(Me, iE)
    End Sub
#End Region

#Region " set focus handling "

    '
    ' only for a few trees the ShowSelectionInView property is true
    ' for other cases the behaviour must be as in the past (hide the
    ' selection if the focus is lost
    ' 
    Protected Overloads Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        ' The base OnGotFocus, and with it any selection update, runs only when this flag ends up
        ' True. The flag is True when DockHost is not on the call stack at all. With DockHost on
        ' the stack, it is True only when QDbCommandManager or TabControlAdv is also on the stack,
        ' or when the root's model is a QDbInfoProvider, or when the parent is named oExceptions
        ' or oConditions.
        Dim lIsCallerFromFocusPerformer As Boolean = False

        If QDgGlobal.TypeChecks.IsCallerInStackTrace(GetType(DockHost)) = True Then
            If QDgGlobal.TypeChecks.IsCallerInStackTrace(GetType(QDbCommandManager)) = True _
            OrElse QDgGlobal.TypeChecks.IsCallerInStackTrace(GetType(TabControlAdv)) = True Then
                lIsCallerFromFocusPerformer = True

            ElseIf TypeOf Root Is QDbViewNode Then
                If TypeOf CType(Root, QDbViewNode).ModelObject Is QDbInfoProvider Then
                    lIsCallerFromFocusPerformer = True
                End If
                If Not Parent Is Nothing AndAlso Parent.Name = "oExceptions" Then
                    ' Hide the selection in the parent when setting the focus to the exceptions list
                    lIsCallerFromFocusPerformer = True
                ElseIf Not Parent Is Nothing AndAlso Parent.Name = "oConditions" Then
                    ' Hide the selection in the parent when setting the focus to the conditions list
                    lIsCallerFromFocusPerformer = True
                End If

            End If
        Else
            lIsCallerFromFocusPerformer = True
        End If

        If lIsCallerFromFocusPerformer = True Then
            MyBase.OnGotFocus(e)
            If ShowSelectionInView = True Then
                ' Order matters here. The shared event first makes every ShowSelectionInView tree
                ' hide its selection, including this one through its own handler. The next lines
                ' then unhide the selection here.
                QDbViewManager.OnUpdateHideSelection()
                HideSelection = False
                KeepDottedSelection = False
            End If
        End If
    End Sub

    Private Sub UpdateHideSelectionHandler()
        If ShowSelectionInView = True Then
            HideSelection = True
            KeepDottedSelection = False
        End If
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            RemoveHandler QDbViewManager.UpdateHideSelection, AddressOf UpdateHideSelectionHandler
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "edit handling"
    Private WithEvents mNodeEditTimer As New Timer
    Private mNodeEditCalled As Boolean
    Private mLastEditedNode As TreeNodeAdv

    Protected Overrides Sub OnBeforeEdit(ByVal e As TreeNodeAdvBeforeEditEventArgs)
        ' An edit is refused when it is already cancelled, when the selected node is the one
        ' edited last, or while the edit timer runs, which is restarted by each selection change
        ' and each finished edit.
        If e.Cancel = True OrElse mLastEditedNode Is SelectedNode OrElse mNodeEditTimerStarted = True Then
            e.Cancel = True
        End If
        ' Records whether this edit really starts, so that EndEdit only does its follow-up for
        ' edits that began here.
        mNodeEditCalled = Not e.Cancel
        MyBase.OnBeforeEdit(e)
    End Sub

    Public Overrides Sub EndEdit(ByVal iCancel As Boolean)
        MyBase.EndEdit(iCancel)
        If mNodeEditCalled Then
            ' On a cancelled edit, NodeEditorValidated is still raised with the node's current,
            ' unchanged text.
            If iCancel AndAlso Not SelectedNode Is Nothing Then
                Dim lNodeEditEventArgs As New Syncfusion.Windows.Forms.Tools.TreeNodeAdvCancelableEditEventArgs(SelectedNode, SelectedNode.Text)
                MyBase.OnNodeEditorValidated(lNodeEditEventArgs)
            End If
            ' Remembering the node and starting the timer keeps this node from re-entering edit
            ' mode until the timer ticks.
            mLastEditedNode = SelectedNode
            StartNodeEditTimer()
        End If
        mNodeEditCalled = False
    End Sub

    Private mNodeEditTimerStarted As Boolean = False

    Private Sub StartNodeEditTimer()
        ' Example: with a double-click time of 500 ms, editing stays blocked for 2000 ms.
        mNodeEditTimer.Interval = SystemInformation.DoubleClickTime * 4
        mNodeEditTimerStarted = True
        mNodeEditTimer.Start()
    End Sub

    Private Sub NodeEditTimerTickHandler(ByVal sender As Object, ByVal e As EventArgs) Handles mNodeEditTimer.Tick
        mNodeEditTimer.Stop()
        mNodeEditTimerStarted = False
        ' Clearing the node lets it be edited again.
        mLastEditedNode = Nothing
    End Sub
#End Region

    Public Function GetAllNodesFlatList() As QDcView
        Return GetAllNodesFlatList(Root)
    End Function

    ''' <summary>
    ''' Walks the tree depth-first and lists each node before its descendants, excluding iNode
    ''' itself. Each child is cast to QDbViewNode. Contains prevents duplicates only within the list
    ''' being built at this level, and sub-lists are appended with AddRange. A node without children
    ''' gives an empty list.
    ''' </summary>
    Private Function GetAllNodesFlatList(ByVal iNode As TreeNodeAdv) As QDcView
        Dim lViewsFlatList As New QDcView("debug_test")


        For Each lNode As QDbViewNode In iNode.Nodes
            If lViewsFlatList.Contains(lNode) = False Then
                lViewsFlatList.Add(lNode, False)
            End If
            If lNode.Nodes.Count > 0 Then
                lViewsFlatList.AddRange(GetAllNodesFlatList(lNode), False)
            End If
        Next

        Return lViewsFlatList
    End Function

    Protected Overrides Sub OnScrollbarsVisibleChanged(ByVal e As EventArgs)
        MyBase.OnScrollbarsVisibleChanged(e)
    End Sub

#Region "Multiselect"
    Public Overrides Property RMouseDownNode() As Syncfusion.Windows.Forms.Tools.TreeNodeAdv
        Get
            Return MyBase.RMouseDownNode
        End Get
        Set(ByVal Value As Syncfusion.Windows.Forms.Tools.TreeNodeAdv)
            MyBase.RMouseDownNode = Value
        End Set
    End Property


    Protected Overrides Sub OnBeforeSelect(ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvCancelableSelectionEventArgs)
        MyBase.OnBeforeSelect(e)
    End Sub

    Protected Overloads Overrides Sub OnAfterSelect(ByVal e As System.EventArgs)
        Dim lNode2 As QDbViewNode = Nothing
        Dim lMainNode As QDbViewNode = Nothing

        ' The first selected node acts as the main node. Each other node stays selected only if it
        ' has a ModelObject and that object allows multi-selection with the main node's
        ' ModelObject.
        If SelectedNodes.Count > 0 Then
            ' If the first node is not a QDbViewNode, the method returns without calling the base
            ' OnAfterSelect and without starting the edit timer.
            If Not TypeOf SelectedNodes(0) Is QDbViewNode Then Exit Sub
            lMainNode = CType(SelectedNodes(0), QDbViewNode)
            ' The loop runs over a copy of the list, so removing nodes from SelectedNodes does not
            ' disturb it.
            For Each lNode2 In SelectedNodes.ToArray()
                If lNode2 IsNot lMainNode Then
                    If lNode2.ModelObject IsNot Nothing Then
                        If lNode2.ModelObject.IsMultiSelectAllowed(lMainNode.ModelObject, QDeAreaType.Nil) = False Then
                            Me.SelectedNodes.Remove(lNode2)
                        End If
                    Else
                        Me.SelectedNodes.Remove(lNode2)
                    End If
                End If

            Next
        End If
        MyBase.OnAfterSelect(e)
        ' Restarting the edit timer on every selection change keeps an edit from starting right
        ' after a node has been selected.
        StartNodeEditTimer()
    End Sub

    Public Overrides Property SelectionMode() As Syncfusion.Windows.Forms.Tools.TreeSelectionMode
        Get
            ' The getter always reports MultiSelectAll, whatever value was passed to the setter.
            Return TreeSelectionMode.MultiSelectAll
        End Get
        Set(ByVal Value As Syncfusion.Windows.Forms.Tools.TreeSelectionMode)
            MyBase.SelectionMode = Value
        End Set
    End Property
#End Region


    Public Sub EndInit()
        ' When a root exists, its dimensions are recalculated and it is expanded. A tree without a
        ' root is left unchanged.
        If Not MyBase.Root Is Nothing Then
            MyBase.Root.RecalculateAllDimensions()
            MyBase.Root.Expand()
        End If
    End Sub

End Class
