' Presents a WinForms TreeView through the IBExTableTree contract, turning mouse and selection
' events into node, item and header events and creating nodes through a replaceable node factory.
' Every node added through NodesAddEx is recorded in an insertion-ordered list and in a key table,
' which GetNodeByKey, isKey, RemoveNode and ClearButHeader read or update. In incremental build
' mode each folder gets a "loading..." placeholder child, so it shows an expand button. Expanding
' a folder that still has its placeholder raises ExpandNoChildren, and the first real child added
' under it removes the placeholder through CleanupFakeNode. A reentrancy flag set around these
' programmatic expansions keeps the placeholder removal from raising ExpandNoChildren a second
' time.
Namespace BExTree
''' <summary>
'''Snapshot of a BEx tree
''' Clicking on item is considered click on node.
''' </summary>

Public Class NBExTableTree
    Inherits TreeView
    Implements IBExTableTree
#Region "Events"
    ''' <summary>
    ''' Data arg for node events
    ''' </summary>
    ''' <remarks></remarks>
    Public Class BExTreeNodeEventArgs
        Implements IBExTreeNodeEventArgs


        ''' <summary>
        ''' Set by both constructors; the node is passed as given, so it may be Nothing.
        ''' </summary>
        Friend fNode As IBExTreeNode
        ''' <summary>
        ''' Stays at Point.Empty (0,0) when the one-argument constructor is used, which is the case
        ''' for every mouse-down, click and double-click node event; only context-menu node events
        ''' carry real control coordinates.
        ''' </summary>
        Friend fMousePt As Point
        Friend Sub New(ByVal iNode As IBExTreeNode)
            fNode = iNode
        End Sub

        ''' <summary>
        ''' Used by EchoMouseDown for right clicks, with the event's client coordinates, so
        ''' context-menu handlers can place a menu at the click.
        ''' </summary>
        Friend Sub New(ByVal iNode As IBExTreeNode, ByVal iMousePt As Point)
            fNode = iNode
            fMousePt = iMousePt
        End Sub
        ''' <summary>
        ''' Tree node associated to this event
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Node() As IBExTreeNode Implements IBExTreeNodeEventArgs.Node
            Get
                Return fNode
            End Get
        End Property
        Public ReadOnly Property MousePt() As Point Implements IBExTreeNodeEventArgs.MousePt
            Get
                Return fMousePt
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Data arg for item
    ''' </summary>
    ''' <remarks></remarks>
    Public Class BExTreeItemEventArgs
        Implements IBExTreeItemEventArgs


        ''' <summary>
        ''' All three values are fixed at construction; the type exposes them only through read-only
        ''' properties.
        ''' </summary>
        Friend fNode As IBExTreeNode
        Friend fItemIndex As Integer
        Friend fItemColName As String
        Friend Sub New(ByVal iNode As IBExTreeNode, ByVal iItemIndex As Integer, ByVal iItemColName As String)
            fNode = iNode
            fItemIndex = iItemIndex
            fItemColName = iItemColName
        End Sub
        ''' <summary>
        ''' Tree node containing the item
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Node() As IBExTreeNode Implements IBExTreeItemEventArgs.Node
            Get
                Return fNode
            End Get
        End Property
        ''' <summary>
        ''' Item index in node.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Zero based</remarks>
        Public ReadOnly Property ItemIndex() As Integer Implements IBExTreeItemEventArgs.ItemIndex
            Get
                Return fItemIndex
            End Get
        End Property
        ''' <summary>
        ''' Ctree column name for item
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property ColumnName() As String Implements IBExTreeItemEventArgs.ColumnName
            Get
                Return fItemColName
            End Get
        End Property

    End Class
    ''' <summary>
    ''' Data arg for header
    ''' </summary>
    ''' <remarks></remarks>
    Public Class BExTreeColumnEventArgs
        Implements IBExTreeColumnEventArgs


        ''' <summary>
        ''' Filled from the column index and name that the location lookup reports for a header hit.
        ''' </summary>
        Friend fIndex As Integer
        Friend fColName As String
        Friend Sub New(ByVal Index As Integer, ByVal ColName As String)
            fIndex = Index
            fColName = ColName
        End Sub
        ''' <summary>
        ''' Column index
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>zero based</remarks>
        Public ReadOnly Property ColumnIndex() As Integer Implements IBExTreeColumnEventArgs.ColumnIndex
            Get
                Return fIndex
            End Get
        End Property
        ''' <summary>
        ''' Column name
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property ColumnName() As String Implements IBExTreeColumnEventArgs.ColumnName
            Get
                Return fColName
            End Get
        End Property
    End Class
#End Region
#Region "Fields"

    ''' <summary>
    ''' Raised from EchoBeforeExpand when a node about to expand still holds only its placeholder
    ''' child, so the handler can load the real children.
    ''' </summary>
    Public Event ExpandNoChildren As IBExTableTree.ExpandNoChildrenEventHandler Implements IBExTableTree.ExpandNoChildren

    Public Event SelChange As IBExTableTree.SelChangeEventHandler Implements IBExTableTree.SelChange
    Public Event MouseDownHeader As IBExTableTree.MouseDownHeaderEventHandler Implements IBExTableTree.MouseDownHeader
    Public Event NodeClick As IBExTableTree.NodeClickEventHandler Implements IBExTableTree.NodeClick
    Public Event MouseDownItem As IBExTableTree.MouseDownItemEventHandler Implements IBExTableTree.MouseDownItem
    Public Event MouseDownNode As IBExTableTree.MouseDownNodeEventHandler Implements IBExTableTree.MouseDownNode
    Public Event ContextMenuHeader As IBExTableTree.ContextMenuHeaderEventHandler Implements IBExTableTree.ContextMenuHeader
    Public Event BeforeDragItem As IBExTableTree.BeforeDragItemEventHandler Implements IBExTableTree.BeforeDragItem
    Public Event ContextMenuItem As IBExTableTree.ContextMenuItemEventHandler Implements IBExTableTree.ContextMenuItem
    Public Event NodeDblClick As IBExTableTree.NodeDblClickEventHandler Implements IBExTableTree.NodeDblClick
    Public Event ContextMenuNode As IBExTableTree.ContextMenuNodeEventHandler Implements IBExTableTree.ContextMenuNode
    Public Event HeaderDblClick As IBExTableTree.HeaderDblClickEventHandler Implements IBExTableTree.HeaderDblClick
    Public Event ItemClick As IBExTableTree.ItemClickEventHandler Implements IBExTableTree.ItemClick
    Public Event BeforeDragHeader As IBExTableTree.BeforeDragHeaderEventHandler Implements IBExTableTree.BeforeDragHeader
    Public Event HeaderClick As IBExTableTree.HeaderClickEventHandler Implements IBExTableTree.HeaderClick
    Public Event ItemDblClick As IBExTableTree.ItemDblClickEventHandler Implements IBExTableTree.ItemDblClick
    Public Event BeforeDragNode As IBExTableTree.BeforeDragNodeEventHandler Implements IBExTableTree.BeforeDragNode

    ''' <summary>
    ''' Classifies what lies under the mouse; getMouseLocation returns one of these values boxed as
    ''' Object, and every Echo handler branches on it.
    ''' </summary>
    Private Enum GridLocation As Byte
        Header = 1
        Item = 2
        Node = 3
        OutOfBounds = 4
    End Enum


    ''' <summary>
    ''' Stored and returned by SortOrder only; no other member of this class reads it.
    ''' </summary>
    Private pSortOrder As BExTreeConst.TreeSortOrder
    ''' <summary>
    ''' Reentrancy guard: while True, the BeforeExpand and BeforeCollapse handlers return at once.
    ''' It is saved and restored around each programmatic expansion rather than cleared, so nested
    ''' guarded sections leave it as they found it.
    ''' </summary>
    Private m_ExpandingNode As Boolean = False
    ''' <summary>
    ''' Mirrors the last value written to ScreenUpdate, not whether layout is actually suspended.
    ''' </summary>
    Private mScreenUpdate As Boolean
    Protected pHierarchyColumnIndex As Integer = 0
    ''' <summary>
    ''' Defaults to NBExTreeNodeFactory; if it is set to Nothing, NodesAddEx throws before creating
    ''' anything.
    ''' </summary>
    Protected pNodeFactory As IBExTreeNodeFactory = New NBExTreeNodeFactory
    Protected pHasHeader As Boolean = True
    ''' <summary>
    ''' Receives Me, so the collection is bound to this tree when the tree is constructed.
    ''' </summary>
    Protected oColumns As New NBExTreeColumnsCollection(Me)
    ''' <summary>
    ''' Counter for placeholder keys; it only grows and is not reset by ClearButHeader, so keys stay
    ''' unique across reloads.
    ''' </summary>
    Private mIntCount As Integer = 0
    ''' <summary>
    ''' Controls placeholder handling: IncrementalBuild adds and removes placeholders, while
    ''' AlwaysCompleteTree skips the removal step when children are added.
    ''' </summary>
    Protected oBuildUpMode As BExTreeConst.BuildupMode = BExTreeConst.BuildupMode.IncrementalBuild
    ''' <summary>
    ''' Keeps every registered node in insertion order, including older nodes whose key was later
    ''' reused by a new node.
    ''' </summary>
    Protected oAllNodes As New ArrayList
    ''' <summary>
    ''' Maps each key to the most recently added node with that key; NodesAddEx replaces an older
    ''' entry rather than letting Hashtable.Add throw.
    ''' </summary>
    Protected oAllNodesByKey As New Hashtable
#End Region
    Public Sub New()
        InitializeComponent()
        ' Overridable hook run after the designer initialisation; a subclass override runs before
        ' the subclass's own constructor body.
        c1_init()

    End Sub
    ''' <summary>
    ''' Reads Control.MousePosition at call time instead of taking event coordinates, then converts
    ''' it to client coordinates and asks the TreeView for the node there. A node hit returns Node
    ''' with column index 0; otherwise OutOfBounds. eColumnName is not assigned here, so callers
    ''' receive whatever it already held.
    ''' </summary>
    Private Function getMouseLocation(ByRef eNode As IBExTreeNode, ByRef eColumnIndex As Integer, ByRef eColumnName As String) As Object
        Dim dPoint As Point

        eColumnIndex = 0
        dPoint = System.Windows.Forms.Control.MousePosition

        ' get mouse coordinates in receiving control

        dPoint = Me.PointToClient(dPoint)
        eNode = CType(Me.GetNodeAt(dPoint), IBExTreeNode)
        If (eNode IsNot Nothing) Then
            eColumnIndex = 0
            Return GridLocation.Node
        End If
        Return GridLocation.OutOfBounds

    End Function
    ''' <summary>
    ''' Resolves the node under the cursor at the moment of the call; header and empty-area hits
    ''' give Nothing.
    ''' </summary>
    Public Function GetMouseNode() As IBExTreeNode Implements IBExTableTree.GetMouseNode
        Dim iColumnIndex As Integer
        Dim iColumnName As String
        Dim iNode As IBExTreeNode
        Dim iLocation As Object
        iLocation = getMouseLocation(iNode, iColumnIndex, iColumnName)
        If iLocation = GridLocation.Header Then
            Return Nothing
        ElseIf iLocation = GridLocation.Item Then
            Return iNode
        ElseIf iLocation = GridLocation.Node Then
            Return iNode
        ElseIf iLocation = GridLocation.OutOfBounds Then

            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Right-button presses first raise the context-menu events, then every press raises the
    ''' mouse-down events, so context-menu handlers always run before MouseDownItem and
    ''' MouseDownNode for the same click.
    ''' </summary>
    Public Sub EchoMouseDown(ByVal Sender As Object, ByVal Args As MouseEventArgs) Handles MyBase.MouseDown
        Dim iColumnIndex As Integer
        Dim iColumnName As String
        Dim iNode As IBExTreeNode
        Dim iMouseColumnIndex As Integer
        Dim iMouseColumnName As String
        Dim iMouseNode As IBExTreeNode
        Dim iLocation As Object
        Dim iMouseLocation As Object

        If Sender Is Me And (Args.Button = MouseButtons.Right) Then
            ' The cursor position is re-read here, so a cursor that moved after the press is
            ' resolved at its new place, while the Point passed to ContextMenuNode comes from the
            ' event args.
            iLocation = getMouseLocation(iNode, iColumnIndex, iColumnName)
            If iLocation = GridLocation.Header Then
                RaiseEvent ContextMenuHeader(Me, New BExTreeColumnEventArgs(iColumnIndex, iColumnName))
            ElseIf iLocation = GridLocation.Item Then
                ' An item hit raises both the item and the node event, in that order, so a
                ' subscriber to only one of them still sees the click.
                RaiseEvent ContextMenuItem(Me, New BExTreeItemEventArgs(iNode, iColumnIndex, iColumnName))
                RaiseEvent ContextMenuNode(Me, New BExTreeNodeEventArgs(iNode, New Point(Args.X, Args.Y)))
            ElseIf iLocation = GridLocation.Node Then
                RaiseEvent ContextMenuNode(Me, New BExTreeNodeEventArgs(iNode, New Point(Args.X, Args.Y)))
            ElseIf iLocation = GridLocation.OutOfBounds Then
            End If

        End If
        If Sender Is Me Then
            ' The location is looked up a second time rather than reusing the right-click result,
            ' so both lookups run on a right click.
            iMouseLocation = getMouseLocation(iMouseNode, iMouseColumnIndex, iMouseColumnName)
            If iMouseLocation = GridLocation.Header Then
                RaiseEvent MouseDownHeader(Me, New BExTreeColumnEventArgs(iMouseColumnIndex, iMouseColumnName))
            ElseIf iMouseLocation = GridLocation.Item Then
                RaiseEvent MouseDownItem(Me, New BExTreeItemEventArgs(iMouseNode, iMouseColumnIndex, iMouseColumnName))
                RaiseEvent MouseDownNode(Me, New BExTreeNodeEventArgs(iMouseNode))
            ElseIf iMouseLocation = GridLocation.Node Then

                RaiseEvent MouseDownNode(Me, New BExTreeNodeEventArgs(iMouseNode))
            ElseIf iMouseLocation = GridLocation.OutOfBounds Then
            End If
        End If
    End Sub
    Private Sub EchoBeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles MyBase.BeforeCollapse
        If m_ExpandingNode Then
            Exit Sub
        Else
            If e.Node.IsExpanded Then
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Only a node whose first child is a placeholder triggers ExpandNoChildren; the cast requires
    ''' that first child to be an NBExTreeNode, or it throws InvalidCastException.
    ''' </summary>
    Private Sub EchoBeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles MyBase.BeforeExpand
        If m_ExpandingNode Then
            Exit Sub
        Else
            If Not e.Node.FirstNode Is Nothing AndAlso CType(e.Node.FirstNode, NBExTreeNode).IsFakeChild Then
                Dim iTemp As Boolean = m_ExpandingNode
                ' The handler normally adds real children, and NodesAddEx then calls
                ' CleanupFakeNode, which expands the parent again; the flag makes that nested
                ' BeforeExpand return before raising ExpandNoChildren a second time.
                m_ExpandingNode = True
                RaiseEvent ExpandNoChildren(Me, New BExTreeNodeEventArgs(e.Node))
                m_ExpandingNode = iTemp

            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the cursor position at the time the Click event is handled, not the position of the
    ''' press.
    ''' </summary>
    Public Sub EchoClick(ByVal Sender As Object, ByVal Args As EventArgs) Handles MyBase.Click
        Dim iColumnIndex As Integer
        Dim iColumnName As String
        Dim iNode As IBExTreeNode
        Dim iLocation As Object
        iLocation = getMouseLocation(iNode, iColumnIndex, iColumnName)
        If iLocation = GridLocation.Header Then
            RaiseEvent HeaderClick(Me, New BExTreeColumnEventArgs(iColumnIndex, iColumnName))
        ElseIf iLocation = GridLocation.Item Then
            RaiseEvent ItemClick(Me, New BExTreeItemEventArgs(iNode, iColumnIndex, iColumnName))
            RaiseEvent NodeClick(Me, New BExTreeNodeEventArgs(iNode))
        ElseIf iLocation = GridLocation.Node Then
            RaiseEvent NodeClick(Me, New BExTreeNodeEventArgs(iNode))
        ElseIf iLocation = GridLocation.OutOfBounds Then
        End If
    End Sub
    ''' <summary>
    ''' Same routing as EchoClick, but raises the double-click events.
    ''' </summary>
    Public Sub EchoDblClick(ByVal Sender As Object, ByVal Args As EventArgs) Handles MyBase.DoubleClick
        Dim iColumnIndex As Integer
        Dim iColumnName As String
        Dim iNode As IBExTreeNode
        Dim iLocation As Object
        iLocation = getMouseLocation(iNode, iColumnIndex, iColumnName)
        If iLocation = GridLocation.Header Then
            RaiseEvent HeaderDblClick(Me, New BExTreeColumnEventArgs(iColumnIndex, iColumnName))
        ElseIf iLocation = GridLocation.Item Then
            RaiseEvent ItemDblClick(Me, New BExTreeItemEventArgs(iNode, iColumnIndex, iColumnName))
            RaiseEvent NodeDblClick(Me, New BExTreeNodeEventArgs(iNode))
        ElseIf iLocation = GridLocation.Node Then
            RaiseEvent NodeDblClick(Me, New BExTreeNodeEventArgs(iNode))
        ElseIf iLocation = GridLocation.OutOfBounds Then
        End If
    End Sub

    Public Sub EchoSelChange(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles MyBase.AfterSelect
        ' Selection always reports item index 1 and column name "ONLY" whatever the node, and
        ' e.Node is converted implicitly to IBExTreeNode.
        RaiseEvent SelChange(Me, New BExTreeItemEventArgs(e.Node, 1, "ONLY"))

    End Sub

    ''' <summary>
    ''' Width of the hierarchy column
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HierarchyHeaderWidth() As Integer Implements IBExTableTree.HierarchyHeaderWidth
        Get

        End Get
        Set(ByVal Value As Integer)

        End Set
    End Property
    ''' <summary>
    ''' True suspends layout and False resumes it; SuspendLayout calls nest, so setting True twice
    ''' needs two False settings before layout resumes.
    ''' </summary>
    Public Property ScreenUpdate() As Boolean Implements IBExTableTree.ScreenUpdate
        Get
            Return mScreenUpdate
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                Me.SuspendLayout()

            Else
                Me.ResumeLayout()

            End If
            mScreenUpdate = Value
        End Set
    End Property

    ''' <summary>
    ''' Always returns a one-element array holding the single selected node, so the element is
    ''' Nothing when nothing is selected.
    ''' </summary>
    Public Function SelectedNodes() As IBExTreeNode() Implements IBExTableTree.SelectedNodes

        Dim iNode As IBExTreeNode() = Array.CreateInstance(GetType(IBExTreeNode), 1)
        iNode(0) = MyBase.SelectedNode
        Return iNode
    End Function
    ''' <summary>
    ''' Sort order
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <seealso cref="BExTreeConst.TreeSortOrder"></seealso>
    Public Property SortOrder() As BExTreeConst.TreeSortOrder Implements IBExTableTree.SortOrder
        Get
            Return pSortOrder
        End Get
        Set(ByVal Value As BExTreeConst.TreeSortOrder)
            pSortOrder = Value
        End Set
    End Property
    ''' <summary>
    ''' Shadows the base property so it can satisfy the interface, and passes reads and writes
    ''' straight to the TreeView's own sort flag.
    ''' </summary>
    Public Shadows Property Sorted() As Boolean Implements IBExTableTree.Sorted
        Get
            Return MyBase.Sorted
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Sorted = Value
        End Set
    End Property
    Public Property SortColName() As String Implements IBExTableTree.SortColName
        Get

        End Get
        Set(ByVal sColName As String)


        End Set
    End Property

    Private ReadOnly Property UserControl() As System.Windows.Forms.UserControl Implements IBExTableTree.UserControl
        Get

            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Stores the index as given, with no range check; HierarchyColumnName is where an invalid
    ''' index shows up.
    ''' </summary>
    Public Property HierarchyColumnIndex() As Integer Implements IBExTableTree.HierarchyColumnIndex
        Get
            Return pHierarchyColumnIndex
        End Get
        Set(ByVal Value As Integer)
            pHierarchyColumnIndex = Value
        End Set
    End Property
    Public Property HierarchyColumnName() As String Implements IBExTableTree.HierarchyColumnName
        Get
            ' Any failure of the column lookup, such as an index beyond the column count, is
            ' turned into Nothing instead of an exception.
            Try
                Return Columns(pHierarchyColumnIndex).ColumnName
            Catch ex As Exception
                Return Nothing

            End Try
        End Get
        Set(ByVal Value As String)

            ' Converts the name to an index through the column collection, so the name itself is
            ' not kept.
            Me.pHierarchyColumnIndex = Me.Columns.GetIndexByKey(Value)

        End Set
    End Property

    ''' <summary>
    ''' Gives 1 when a header row is assumed and 0 otherwise, so callers can shift row numbers by
    ''' the header.
    ''' </summary>
    Public ReadOnly Property HeaderOffset() As Integer Implements IBExTableTree.HeaderOffset
        Get
            If pHasHeader Then
                Return 1
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the first top-level node, or Nothing when the tree is empty; the cast throws if that
    ''' node does not implement IBExTreeNode.
    ''' </summary>
    Public ReadOnly Property Root() As IBExTreeNode Implements IBExTableTree.Root
        Get
            If MyBase.Nodes.Count > 0 Then
                Return CType(MyBase.Nodes(0), IBExTreeNode)
            Else
                Return Nothing
            End If
        End Get

    End Property
    Public Property NodeFactory() As IBExTreeNodeFactory Implements IBExTableTree.NodeFactory
        Get
            Return pNodeFactory
        End Get
        Set(ByVal Value As IBExTreeNodeFactory)
            pNodeFactory = Value
        End Set
    End Property


    ''' <summary>
    ''' First column used as fake (hidden) header
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>1st row is filled with the column headers and nodes starts from 2nd row</remarks>
  Public Property HasHeader() As Boolean Implements IBExTableTree.HasHeader
        Get
            Return pHasHeader
        End Get
        Set(ByVal Value As Boolean)


        End Set
    End Property

    ''' <summary>
    ''' Alias of HasHeader in both directions.
    ''' </summary>
    Public Property WithHeader() As Boolean Implements IBExTableTree.WithHeader
        Get
            Return HasHeader
        End Get
        Set(ByVal Value As Boolean)
            HasHeader = Value
        End Set
    End Property

    Public Property SetColNumber() As Integer Implements IBExTableTree.SetColNumber

        Get
            Return 1
        End Get
        Set(ByVal value As Integer)
            Return
        End Set
    End Property
    ''' <summary>
    ''' Builds a new wrapper around the base node collection on each access, so two reads give
    ''' different wrapper objects over the same nodes.
    ''' </summary>
    Public Shadows ReadOnly Property Nodes() As IBExTreeNodesCollection Implements IBExTableTree.Nodes
        Get
            Return New NBexTreeNodesCollection(MyBase.Nodes)
        End Get

    End Property
    ''' <summary>
    ''' Clears the visible nodes and both lookup collections together, so GetNodeByKey and isKey no
    ''' longer find any of the removed nodes.
    ''' </summary>
    Public Sub ClearButHeader() Implements IBExTableTree.ClearButHeader
        MyBase.Nodes.Clear()
        oAllNodes.Clear()
        oAllNodesByKey.Clear()



    End Sub
    Public Shadows Sub HideSelection() Implements IBExTableTree.HideSelection
        MyBase.HideSelection = True

    End Sub

    ''' <summary>
    ''' Nothing maps to Nothing; any other TreeNode must implement IBExTreeNode, or the cast throws
    ''' InvalidCastException.
    ''' </summary>
    Public Shared Function ToSAPNode(ByVal iNode As System.Windows.Forms.TreeNode) As IBExTreeNode
        If iNode Is Nothing Then Return Nothing
        Return CType(iNode, IBExTreeNode)


    End Function
    ''' <summary>
    ''' Current selection mode
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SelectionMode() As BExTreeConst.SelectionMode Implements IBExTableTree.SelectionMode
        Get
            ' The getter always reports single-row selection, matching the single-node
            ' SelectedNodes result.
            Return BExTreeConst.SelectionMode.SingleRowSelection

        End Get
        Set(ByVal value As BExTreeConst.SelectionMode)


        End Set
    End Property


#Region "Testing only"
    ''' <summary>
    ''' Called from the constructor; the base version returns immediately, so it only has an effect
    ''' when overridden.
    ''' </summary>
    Public Overridable Sub c1_init()
        Exit Sub


    End Sub

    Public Overloads Function DoDragDrop(ByVal dataobj As System.Windows.Forms.DataObject, ByVal DragDropMode As System.Windows.Forms.DragDropEffects) As System.Windows.Forms.DragDropEffects Implements IBExTableTree.DoDragDrop
        ' Passes straight through to the base drag-and-drop call so the interface can expose it.
        Return MyBase.DoDragDrop(dataobj, DragDropMode)
    End Function
    Public Property ExtendLastCol() As Boolean Implements IBExTableTree.ExtendLastCol
        Get

            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    Public Function GetNodeByKey(ByVal iKey As String) As IBExTreeNode Implements IBExTableTree.GetNodeByKey
        ' Hashtable returns Nothing for a missing key, so an unknown key gives Nothing rather than
        ' an exception.
        Return oAllNodesByKey.Item(iKey)
    End Function
    Public Shadows Function SelectedNode() As IBExTreeNode Implements IBExTableTree.SelectedNode
        Return CType(MyBase.SelectedNode, IBExTreeNode)

    End Function

    Public Property BuildUpMode() As BExTreeConst.BuildupMode Implements IBExTableTree.BuildUpMode
        Get
            Return oBuildUpMode

        End Get
        Set(ByVal Value As BExTreeConst.BuildupMode)
            oBuildUpMode = Value
        End Set
    End Property
    Public Property AllowEditing() As Boolean Implements IBExTableTree.AllowEditing
        Get
            Return MyBase.LabelEdit
        End Get
        Set(ByVal Value As Boolean)
            MyBase.LabelEdit = Value
        End Set
    End Property
    Public ReadOnly Property Columns() As IBExTreeColumnsCollection Implements IBExTableTree.Columns
        Get
            Return Me.oColumns
        End Get

    End Property
    Public ReadOnly Property Structures() As IBExTreeColumnsCollection Implements IBExTableTree.Structures
        Get
            Return Me.Columns
        End Get
    End Property

    Public ReadOnly Property Headers() As IBExTreeColumnsCollection Implements IBExTableTree.Headers
        Get

            Return Me.Columns
        End Get
    End Property
    ''' <summary>
    ''' Default indexer: only iRow is used, and it indexes top-level nodes only, reading or writing
    ''' that node's Text.
    ''' </summary>
    Default Public Property Cell(ByVal iRow As Integer, ByVal iCol As Integer) As String
        Get
            Return MyBase.Nodes.Item(iRow).Text
        End Get
        Set(ByVal value As String)

            MyBase.Nodes.Item(iRow).Text = value
        End Set
    End Property
    ''' <summary>
    ''' Removes a folder's placeholder once real children start to arrive; a parent of Nothing or a
    ''' parent with no children is left as is.
    ''' </summary>
    Public Sub CleanupFakeNode(ByVal iParent As NBExTreeNode)
        If iParent Is Nothing Then Exit Sub
        Dim iFirstNode As TreeNode = iParent.FirstNode
        If iFirstNode Is Nothing Then Exit Sub
        If CType(iFirstNode, NBExTreeNode).IsFakeChild Then
            ' Runs the placeholder's own teardown before it is detached from the tree.
            CType(iFirstNode, NBExTreeNode).preDispose()
            If oBuildUpMode = BExTreeConst.BuildupMode.IncrementalBuild Then

                ' In incremental mode the parent is expanded while the placeholder is still its
                ' first child; the guard keeps EchoBeforeExpand from seeing it and raising
                ' ExpandNoChildren again.
                Dim iTemp As Boolean = m_ExpandingNode
                m_ExpandingNode = True
                iFirstNode.Parent.Expand()
                m_ExpandingNode = iTemp
            End If

            iFirstNode.Remove()
        End If
    End Sub
    ''' <summary>
    ''' Image lookups need MyBase.ImageList to be set whenever an image is passed. An image is added
    ''' to the list once, keyed by the image object, and found again by that key. Passing Nothing
    ''' gives index 0, so the first image in the list is used.
    ''' </summary>
    Public Function NodesAddEx(ByVal iRoot As IBExTreeNode, ByVal iAddType As BExTreeConst.TreeAddType, ByVal iItemOpenKey As String, ByVal iObj As Object, ByVal iImg As System.Drawing.Image, ByVal iSelectedImg As System.Drawing.Image, ByVal iNodeType As BExTreeConst.TreeNodeType) As IBExTreeNode Implements IBExTableTree.NodesAddEx

        Dim iImgIndex As Integer = 0
        Dim iSelectedImgIndex As Integer = 0
        If iImg IsNot Nothing Then iImgIndex = ImageIndexOf(iImg)
        If iSelectedImg IsNot Nothing Then iSelectedImgIndex = ImageIndexOf(iSelectedImg)
        Return NodesAddEx(iRoot, iAddType, iItemOpenKey, iObj, iImgIndex, iSelectedImgIndex, iNodeType)
    End Function
    ''' <summary>
    ''' Uses the image's hash code text as the list key, so passing the same image object again
    ''' finds the existing entry. For example, with three images already in the list, a new image is
    ''' added and gets index 3.
    ''' </summary>
    Private Function ImageIndexOf(ByVal iImg As System.Drawing.Image) As Integer
        Dim lKey As String = iImg.GetHashCode().ToString()
        If Not MyBase.ImageList.Images.ContainsKey(lKey) Then MyBase.ImageList.Images.Add(lKey, iImg)
        Return MyBase.ImageList.Images.IndexOfKey(lKey)
    End Function
    ''' <summary>
    ''' Creates a node through the factory, registers it under iItemOpenKey, sets its images, and
    ''' places it relative to iRoot as iAddType says. The node's text comes from iObj.ToString(), so
    ''' iObj must not be Nothing. An image index of -1 leaves that image unset on the node.
    ''' </summary>
    Public Function NodesAddEx(ByVal iRoot As IBExTreeNode, ByVal iAddType As BExTreeConst.TreeAddType, ByVal iItemOpenKey As String, ByVal iObj As Object, ByVal iImgIndex As Integer, ByVal iSelectedImgIndex As Integer, ByVal iNodeType As BExTreeConst.TreeNodeType) As IBExTreeNode

        If pNodeFactory Is Nothing Then Throw New Exception("BExTreeSimple.NodesAddEx : Factory interface not initialized ")
        Dim iKey As String = iObj.ToString()
        Dim iRootTNode As TreeNode
        Dim iNewNode As IBExTreeNode
        ' With no iRoot, the first node added to an empty tree becomes a top-level node, and
        ' iAddType is ignored; later calls with no iRoot place the node relative to the first
        ' top-level node.
        If Not iRoot Is Nothing Then
            iRootTNode = iRoot
        Else
            If MyBase.Nodes.Count = 0 Then
                iNewNode = pNodeFactory.NewNode(iKey.ToString(), iItemOpenKey, Nothing, Me)
                ' A reused key replaces the earlier table entry, but the earlier node stays in
                ' oAllNodes and in the tree.
                If oAllNodesByKey.ContainsKey(iItemOpenKey) Then
                    BExTrace.WriteLine("$ removing duplicate node " + iItemOpenKey)
                    oAllNodesByKey.Remove(iItemOpenKey)
                End If
                oAllNodes.Add(iNewNode)

                oAllNodesByKey.Add(iItemOpenKey, iNewNode)

                If iImgIndex <> -1 Then CType(iNewNode, TreeNode).ImageIndex = iImgIndex
                If iSelectedImgIndex <> -1 Then CType(iNewNode, TreeNode).SelectedImageIndex = iSelectedImgIndex


                MyBase.Nodes.Add(CType(iNewNode, TreeNode))
                iNewNode.Key = iItemOpenKey
                iNewNode.IsFolder = iNodeType = BExTreeConst.TreeNodeType.Folder

                ' This early return skips the placeholder step, so a first top-level folder gets
                ' no "loading..." child.
                Return iNewNode
            Else
                iRootTNode = MyBase.Nodes(0)
            End If

        End If

        iNewNode = pNodeFactory.NewNode(iKey.ToString(), iItemOpenKey, Nothing, Me)
        If oAllNodesByKey.ContainsKey(iItemOpenKey) Then
            BExTrace.WriteLine("$ removing duplicate node " + iItemOpenKey)
            oAllNodesByKey.Remove(iItemOpenKey)

        End If

        oAllNodes.Add(iNewNode)
        oAllNodesByKey.Add(iItemOpenKey, iNewNode)
        Dim iTNode As TreeNode = CType(iNewNode, TreeNode)
        If iImgIndex <> -1 Then iTNode.ImageIndex = iImgIndex
        If iSelectedImgIndex <> -1 Then iTNode.SelectedImageIndex = iSelectedImgIndex

        ' Sibling modes insert into the collection that holds iRootTNode, which is the top-level
        ' collection when it has no parent; child modes insert under iRootTNode itself.
        Select Case iAddType
            Case BExTreeConst.TreeAddType.FirstSibling
                If iRootTNode.Parent Is Nothing Then
                    MyBase.Nodes.Insert(0, iTNode)
                Else
                    iRootTNode.Parent.Nodes.Insert(0, iTNode)

                End If
            Case BExTreeConst.TreeAddType.LastSibling
                If iRootTNode.Parent Is Nothing Then
                    MyBase.Nodes.Add(iTNode)
                Else
                    iRootTNode.Parent.Nodes.Add(iTNode)
                End If

            Case BExTreeConst.TreeAddType.LastChild
                If Me.oBuildUpMode = BExTreeConst.BuildupMode.AlwaysCompleteTree Then
                Else
                    ' Removes the placeholder before the real child goes in, so the new child does
                    ' not end up after or beside "loading...".
                    Me.CleanupFakeNode(iRootTNode)
                End If
                iRootTNode.Nodes.Add(iTNode)
            Case BExTreeConst.TreeAddType.FirstChild
                If Me.oBuildUpMode = BExTreeConst.BuildupMode.AlwaysCompleteTree Then
                Else
                    Me.CleanupFakeNode(iRootTNode)
                End If
                iRootTNode.Nodes.Insert(0, iTNode)
        End Select
        ' Key and IsFolder are set only after the node is in the tree.
        iNewNode.Key = iItemOpenKey
        iNewNode.IsFolder = iNodeType = BExTreeConst.TreeNodeType.Folder
        ' Example: adding folder A as LastChild of R in incremental mode removes R's placeholder,
        ' appends A, then gives A its own "loading..." child and collapses A, so A shows an expand
        ' button.
        If Me.oBuildUpMode = BExTreeConst.BuildupMode.IncrementalBuild Then
            If iNewNode.IsFolder Then
                NodesAddFakeChild(iNewNode)
            End If
        End If
        Return iNewNode

    End Function
    ''' <summary>
    ''' Builds "_intFakeKey_" plus the next counter value and retries while a top-level node already
    ''' uses that key; with the counter at 4, the first try is "_intFakeKey_5". Nodes below the top
    ''' level are not checked.
    ''' </summary>
    Private Function ConstructKey() As String
        Dim iBool As Boolean = False
        Dim iNode As IBExTreeNode
        Dim iNewKey As String
        iBool = False
        Do While Not (iBool)
            iBool = True
            Me.mIntCount += 1
            iNewKey = "_intFakeKey_" + Me.mIntCount.ToString
            For Each iNode In MyBase.Nodes
                If iNewKey = iNode.Key Then
                    iBool = False
                End If
            Next iNode
        Loop
        Return iNewKey
    End Function
    ''' <summary>
    ''' Adds the placeholder through NodesAdd, so it is registered in both lookup collections like
    ''' any other node. As a leaf, it gets no placeholder of its own.
    ''' </summary>
    Friend Function NodesAddFakeChild(ByVal iRoot As IBExTreeNode, Optional ByVal iCollapse As Boolean = False) As IBExTreeNode

        Dim iAddType As BExTreeConst.TreeAddType = BExTreeConst.TreeAddType.FirstChild
        Dim iItemOpenKey As String
        Dim iNodeType As BExTreeConst.TreeNodeType = BExTreeConst.TreeNodeType.Leaf
        Dim iText As String
        iItemOpenKey = Me.ConstructKey()
        iText = "loading..."
        Dim iNode As IBExTreeNode = Me.NodesAdd(iRoot, iAddType, iItemOpenKey, iText, Nothing, iNodeType)

        ' The flag is set after insertion; the parent's CleanupFakeNode during this insertion
        ' therefore did not treat the new node as a placeholder.
        CType(iNode, NBExTreeNode).IsFakeChild = True
        ' The parent is collapsed so the placeholder stays hidden until the user expands it, which
        ' is what triggers ExpandNoChildren.
        If (Me.oBuildUpMode = BExTreeConst.BuildupMode.IncrementalBuild Or iCollapse) And (Not iNode.Parent Is Nothing) Then
            CType(iNode.Parent, NBExTreeNode).Collapse()
        End If
        Return iNode


    End Function
    Public Function NodesAdd(ByVal iRoot As IBExTreeNode, ByVal iAddType As BExTreeConst.TreeAddType, ByVal iItemOpenKey As String, ByVal iTExt As String, ByVal iImg As System.Drawing.Image, ByVal iNodeType As BExTreeConst.TreeNodeType) As IBExTreeNode Implements IBExTableTree.NodesAdd
        ' Passes no selected image, so the selected image index stays 0 and the first list image
        ' is used when the node is selected.
        Return NodesAddEx(iRoot, iAddType, iItemOpenKey, iTExt, iImg, Nothing, iNodeType)

 
    End Function
    ''' <summary>
    ''' Drops the node from the list and removes the table entry stored under the node's key;
    ''' entries that are not present are skipped.
    ''' </summary>
    Friend Sub RemoveNode(ByVal iNode As NBExTreeNode)
        If oAllNodes.IndexOf(iNode) <> -1 Then
            oAllNodes.Remove(iNode)
        End If
        If oAllNodesByKey.ContainsKey(iNode.Key) Then
            oAllNodesByKey.Remove(iNode.Key)
        End If
    End Sub
    Public Function isKey(ByVal iKey As String) As Boolean Implements IBExTableTree.isKey

        ' Also returns True for placeholder keys while their placeholder is still registered.
        Return oAllNodesByKey.ContainsKey(iKey)
    End Function

#End Region
End Class
End Namespace
