' A composite Windows Forms control that shows a hierarchy of QDbViewNode items in a Syncfusion
' TreeViewAdv below a header strip. The header holds an image, a text label and a sort label.
' Assigning Root drives the control: the root's text and icon fill the header, and InitNodes walks
' every node to apply the expand, focus and edit requests stored on the nodes. Tree events are
' passed on as IQDViewControl events. All label-edit events share one reusable
' QDaItemEditEventArgs instance. During drag and drop, DragOver asks listeners which drop
' positions apply and stores the answer on the target node, and QueryAllowedPositionsForNode reads
' it back to size the highlight tracker's edge zones.
#Region "Imports statements"
Imports dramevel.bi.et.QueryDesigner.QDgConstants
Imports dramevel.bi.et.common.appl
Imports Syncfusion.Windows.Forms
#End Region
'-------------------------------------------------------------------------------
'Begin object
'-------------------------------------------------------------------------------

Friend Class QDuHeaderTree
    Implements IQDControl, System.ComponentModel.ISupportInitialize, IQDViewControl

#Region "Events"
    ''' <summary>
    ''' A Shared event, so every instance that subscribed in OnNew hears a raise from any instance.
    ''' AfterSelectHandler raises it to clear the header highlight in all trees and then
    ''' re-highlights its own, so only the most recently focused tree keeps the colored header. An
    ''' instance stays referenced by this static event until Cleanup removes its handler.
    ''' </summary>
    Private Shared Event UpdateFocus()
    Private Shared Sub OnUpdateFocus()
        RaiseEvent UpdateFocus()
    End Sub

    ''' <summary>
    ''' Each On... method below raises its event with Me as sender. They are Overridable, so a
    ''' derived class can intercept a notification before listeners see it.
    ''' </summary>
    Public Event ItemDoubleClick As IQDViewControl.ItemDoubleClickEventHandler Implements IQDViewControl.ItemDoubleClick
    Protected Overridable Sub OnItemDoubleClick(ByVal iE As EventArgs)
        RaiseEvent ItemDoubleClick(Me, iE)
    End Sub

    Public Event ItemSelectionChanged As IQDViewControl.ItemSelectionChangedEventHandler Implements IQDViewControl.ItemSelectionChanged
    Protected Overridable Sub OnItemSelectionChanged(ByVal iE As EventArgs)
        RaiseEvent ItemSelectionChanged(Me, iE)
    End Sub

    Public Event ItemDrag As IQDViewControl.ItemDragEventHandler Implements IQDViewControl.ItemDrag
    ''' <summary>
    ''' Listeners must set AllowedDragDropEffects on the arguments; if it stays None,
    ''' ItemDragHanlder never starts DoDragDrop.
    ''' </summary>
    Protected Overridable Sub OnItemDrag(ByVal iE As QDaDragDropEventArgs)
        RaiseEvent ItemDrag(Me, iE)
    End Sub

    Public Event ItemDragOver As IQDViewControl.ItemDragOverEventHandler Implements IQDViewControl.ItemDragOver
    ''' <summary>
    ''' Listeners fill in DragDropEffect, AllowedDropPositions and optionally AlternateTarget.
    ''' DragOverHandler turns these into the highlight and the cursor effect.
    ''' </summary>
    Protected Overridable Sub OnItemDragOver(ByVal iE As QDaDragDropEventArgs)
        RaiseEvent ItemDragOver(Me, iE)
    End Sub

    Public Event ItemDragDrop As IQDViewControl.ItemDragDropEventHandler Implements IQDViewControl.ItemDragDrop
    ''' <summary>
    ''' Raised with the tracker's highlighted node and drop position, or with a Nothing target and
    ''' Delete when the drag ended as a delete gesture.
    ''' </summary>
    Protected Overridable Sub OnItemDragDrop(ByVal iE As QDaDragDropEventArgs)
        RaiseEvent ItemDragDrop(Me, iE)
    End Sub

    Public Event ItemBeforeEdit As IQDViewControl.ItemBeforeEditEventHandler Implements IQDViewControl.ItemBeforeEdit
    ''' <summary>
    ''' Listeners may set Cancel to refuse the label edit. The View they leave in the arguments
    ''' supplies the text put into the editor box.
    ''' </summary>
    Protected Overridable Sub OnItemBeforeEdit(ByVal iE As QDaItemEditEventArgs)
        RaiseEvent ItemBeforeEdit(Me, iE)
    End Sub

    Public Event ItemTextChanged As IQDViewControl.ItemTextChangedEventHandler Implements IQDViewControl.ItemTextChanged
    ''' <summary>
    ''' Raised from NodeEditorValidateString. The Cancel and ContinueEditing values the listeners
    ''' set are copied back to the tree.
    ''' </summary>
    Protected Overridable Sub OnItemTextChanged(ByVal iE As QDaItemEditEventArgs)
        RaiseEvent ItemTextChanged(Me, iE)
    End Sub

    Public Event ItemTextValidate As IQDViewControl.ItemTextValidateEventHandler Implements IQDViewControl.ItemTextValidate
    ''' <summary>
    ''' Raised from NodeEditorValidating, with the same copy-back of Cancel and ContinueEditing as
    ''' ItemTextChanged.
    ''' </summary>
    Protected Overridable Sub OnItemTextValidate(ByVal iE As QDaItemEditEventArgs)
        RaiseEvent ItemTextValidate(Me, iE)
    End Sub

    Public Event ItemAfterEdit As IQDViewControl.ItemAfterEditEventHandler Implements IQDViewControl.ItemAfterEdit
    ''' <summary>
    ''' Raised once the tree reports the edited value as validated.
    ''' </summary>
    Protected Overridable Sub OnItemAfterEdit(ByVal iE As QDaItemEditEventArgs)
        RaiseEvent ItemAfterEdit(Me, iE)
    End Sub

    Public Event AfterExpand(ByVal iSender As Object, ByVal iE As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs)
    ''' <summary>
    ''' Raised only for non-root nodes and only outside a BeginInit/EndInit bracket, after the
    ''' expanded node has been selected.
    ''' </summary>
    Protected Overridable Sub OnAfterExpand(ByVal iE As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs)
        RaiseEvent AfterExpand(Me, iE)
    End Sub

    Public Event AfterCollapse(ByVal iSender As Object, ByVal iE As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs)
    Protected Overridable Sub OnAfterCollapse(ByVal iE As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs)
        RaiseEvent AfterCollapse(Me, iE)
    End Sub

    Public Event NodesUpdated(ByVal iSender As Object, ByVal iE As EventArgs)
    ''' <summary>
    ''' Raised at the end of every EndInit, which includes each InitNodes pass and each Clear.
    ''' </summary>
    Protected Overridable Sub OnNodesUpdated(ByVal iE As EventArgs)
        RaiseEvent NodesUpdated(Me, iE)
    End Sub

#End Region

#Region "Declarations & Constructor"
    'Cursor definition for special delete action
    Private Shared msDeleteCursor As New Cursor(QDgGlobal.GetStreamFromResources("MouseDelete.cur"))

    ''' <summary>
    ''' Backing field for HeaderVisible. OnNew sets it to True.
    ''' </summary>
    Private mHeaderVisible As Boolean
    Private mExpandedImageIndex As Integer = -1
    Private mCollapsedImageIndex As Integer = -1
    ''' <summary>
    ''' True between BeginInit and EndInit. The expand and collapse handlers check it so that bulk
    ''' updates do not change the selection or raise events.
    ''' </summary>
    Private mInitializing As Boolean
    ''' <summary>
    ''' Changing this value makes every node refresh through UpdateNodes.
    ''' </summary>
    Private mTechnicalNamePresentation As QDeTechnicalNamePresentation = QDeTechnicalNamePresentation.Text
    ''' <summary>
    ''' Tracks the drop highlight while a drag hovers the tree. Its QueryAllowedPositionsForNode
    ''' event is handled below, and DragDropHandler reads its HighlightNode and DropPosition.
    ''' </summary>
    Private WithEvents mDragHighlight As Syncfusion.Windows.Forms.Tools.TreeViewAdvDragHighlightTracker

    Private Shared sBoldFont As Font

    ''' <summary>
    ''' InitializeComponent must run before OnNew, because OnNew configures trvTree and the header
    ''' labels that the designer code creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        OnNew()
    End Sub
#End Region

#Region "New/Load/Cleanup"
    ''' <summary>
    ''' Sets up the inner tree for full-row, same-level multi-selection with a 25-pixel indent.
    ''' AfterNodePaintHandler uses that indent to place its link lines.
    ''' </summary>
    Private Sub OnNew()
        InitTexts()
        InitImageLists()
        trvTree.FullRowSelect = True
        trvTree.SelectionMode = Tools.TreeSelectionMode.MultiSelectSameLevel
        trvTree.Indent = 25
        trvTree.KeepDottedSelection = False

        ' The 700 ms expand delay is only a starting value. QueryAllowedPositionsForNode
        ' overwrites it with 1000 or -1 for each node it hovers.
        mDragHighlight = New Tools.TreeViewAdvDragHighlightTracker(trvTree)
        mDragHighlight.WaitTimeBeforeExpand = 700

        ' Subscribes to the shared UpdateFocus event; Cleanup removes this handler again.
        AddHandler UpdateFocus, AddressOf UpdateFocusHandler

        ' Shows the header panel and text. The header image stays hidden until it has an image
        ' index of 0 or more.
        HeaderVisible = True
    End Sub


    ''' <summary>
    ''' Undoes OnNew's subscription to the shared event, drops the drag tracker and detaches the
    ''' popup menu manager from the tree.
    ''' </summary>
    Private Sub Cleanup()
        RemoveHandler UpdateFocus, AddressOf UpdateFocusHandler
        If Not trvTree.Font Is Nothing Then
            trvTree.Font.Dispose()
        End If
        mDragHighlight = Nothing
        If Not mPopupMenuViewer Is Nothing Then
            Try 'this try/catch block is neccessary because if this was done from the package, the context menu is automatically disposed (loseing the popupmenumanager!) and we get a non-catchable non working exception!!!
                mPopupMenuViewer.SetXPContextMenu(trvTree, Nothing)
            Catch ex As Exception
                ' nothing to do here - see the remark above
            End Try
            mPopupMenuViewer = Nothing
        End If
    End Sub
#End Region

#Region "QDbViewNode Handling"
    ''' <summary>
    ''' The root of the shown hierarchy. Change it only through the Root property, which disposes
    ''' the previous root and initialises the new one.
    ''' </summary>
    Private WithEvents mRootNode As QDbViewNode
    ''' <summary>
    ''' Node waiting for a deferred label edit. InitNodes sets it and EditTimerTick consumes and
    ''' clears it.
    ''' </summary>
    Private mEditNode As QDbViewNode
    ''' <summary>
    ''' True only during the BeginEdit call in EditTimerTick. trvTree_BeforeEdit uses it to undo a
    ''' cancel set by the tree, so a programmatic edit always starts.
    ''' </summary>
    Private mEditNodeForce As Boolean
    ''' <summary>
    ''' One-shot timer that delays the edit requested by EditOnNextRefresh.
    ''' </summary>
    Private WithEvents mEditTimer As New System.Windows.Forms.Timer
    ''' <summary>
    ''' One instance is reused for every edit event and re-initialised before each raise, so
    ''' listeners should not keep a reference to it past their handler.
    ''' </summary>
    Private mNodeEditEventArgs As New QDaItemEditEventArgs

    ''' <summary>
    ''' Current position in the three-step sort cycle kept by ChangeSortOrderState. The two fields
    ''' after it change together with this one.
    ''' </summary>
    Private mSortDirection As QDeSortDirection = QDeSortDirection.Nil
    Private mSortType As Syncfusion.Windows.Forms.Tools.TreeNodeAdvSortType = Nothing
    ''' <summary>
    ''' Set only through SortAllowed. LabelImage_ClickHandler does nothing while it is False.
    ''' </summary>
    Private mSortAllowed As Boolean = False
    Private mNodeSortOrder As SortOrder = SortOrder.None

    ''' <summary>
    ''' Rebuilds view state from the flags stored on the nodes. It runs a recursive pass to collect
    ''' them, applies the selection while updates are suspended, expands nodes after EndInit and
    ''' schedules an edit. The Static lists belong to this instance and are cleared at each call, so
    ''' they never carry nodes between refreshes.
    ''' </summary>
    Public Sub InitNodes(ByVal iNode As QDbViewNode)
        Static sSelectedNodes As New ArrayList
        Static sExpandedNodes As New ArrayList
        Static sMultiSelectedNodes As New ArrayList

        Dim lEditNode As QDbViewNode
        Dim lNode As QDbViewNode
        Dim lRecalculateDimensions As Boolean
        Dim lTree As QDiTree

        lTree = iNode.TreeView
        BeginInit()
        sSelectedNodes.Clear()
        sExpandedNodes.Clear()
        sMultiSelectedNodes.Clear()
        lRecalculateDimensions = False
        lEditNode = Nothing
        ' The recursive overload fills the two lists and may set lEditNode, by reference.
        InitNodes(iNode, sSelectedNodes, sExpandedNodes, lEditNode, lRecalculateDimensions)
        ' The first flagged node becomes the primary selection. With several, only those that map
        ' to a row (NodeToRowIndex of 0 or more) join the multi-selection.
        If sSelectedNodes.Count > 0 Then
            ' Each EnableDispatchForceBegin here is paired with an EnableDispatchForceEnd in the
            ' same block.
            QDdEventDispatcher.EnableDispatchForceBegin()
            lTree.SelectedNodes.Clear()
            ' The tree gets the focus before the selection is set, so AfterSelect fires while this
            ' tree is focused.
            lTree.Focus()
            lTree.SelectedNode = CType(sSelectedNodes(0), QDbViewNode)
            If sSelectedNodes.Count > 1 Then
                For Each lNode In sSelectedNodes
                    If lTree.NodeToRowIndex(lNode) >= 0 Then
                        sMultiSelectedNodes.Add(lNode)
                    End If
                Next
                lTree.SelectedNodes = sMultiSelectedNodes
            End If
            QDdEventDispatcher.EnableDispatchForceEnd()
        End If
        EndInit()
        ' This runs after EndInit, so mInitializing is already False. Any AfterExpand the tree
        ' raises here goes through AfterExpandHandler as a normal expand: the node gets selected
        ' and AfterExpand is raised.
        If sExpandedNodes.Count > 0 Then
            QDdEventDispatcher.EnableDispatchForceBegin()
            For Each lNode In sExpandedNodes
                lNode.Expanded = True
            Next
            QDdEventDispatcher.EnableDispatchForceEnd()
        End If
        ' The edit starts later from the timer. The interval is twice the system double-click
        ' time, for example 500 ms gives a 1000 ms delay.
        If Not lEditNode Is Nothing Then
            mEditNode = lEditNode
            mEditTimer.Interval = SystemInformation.DoubleClickTime * 2
            mEditTimer.Start()
        End If
    End Sub

    ''' <summary>
    ''' The timer is stopped first so it fires only once per request. The force flag is set only
    ''' around BeginEdit, so only this edit overrides a cancel.
    ''' </summary>
    Private Sub EditTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mEditTimer.Tick
        mEditTimer.Stop()
        mEditNodeForce = True
        trvTree.BeginEdit(mEditNode)
        mEditNodeForce = False
        mEditNode = Nothing
    End Sub

    ''' <summary>
    ''' Depth-first, parent-before-children walk that consumes the one-shot flags on each node by
    ''' resetting them to False. An edit request wins over focus requests: it clears the nodes
    ''' collected so far, and once eEditNode is set, later focus requests are neither collected nor
    ''' reset. If several nodes ask to be edited, the last one visited wins.
    ''' </summary>
    Private Sub InitNodes(ByVal iNode As QDbViewNode, _
        ByVal eSelectedNodes As ArrayList, _
        ByVal eExpandedNodes As ArrayList, _
        ByRef eEditNode As QDbViewNode, _
        ByRef eRecalculateDimensions As Boolean)

        Dim lNode As QDbViewNode

        ' A new bold font is built from the control's font on every pass for each node marked
        ' Bold.
        If iNode.Bold Then
            iNode.NodeStyle.Font = New Font(Me.Font, FontStyle.Bold)
        End If
        ' The node refreshes itself before its flags are read.
        iNode.UpdateNode()
        If iNode.ExpandOnNextRefresh Then
            eExpandedNodes.Add(iNode)
            iNode.ExpandOnNextRefresh = False
        End If
        If iNode.EditOnNextRefresh Then
            eSelectedNodes.Clear()
            eEditNode = iNode
            iNode.EditOnNextRefresh = False
            iNode.FocusOnNextRefresh = False
        End If
        ' A node that requested focus is collected only while no edit target has been found.
        If iNode.FocusOnNextRefresh AndAlso eEditNode Is Nothing Then
            eSelectedNodes.Add(iNode)
            iNode.FocusOnNextRefresh = False
        End If
        If iNode.RenderMultiline() Then
            eRecalculateDimensions = True
        End If
        For Each lNode In iNode.Nodes
            InitNodes(lNode, _
                eSelectedNodes, _
                eExpandedNodes, _
                eEditNode, _
                eRecalculateDimensions)
        Next
    End Sub

    ''' <summary>
    ''' Forces an immediate repaint of the inner tree, with no rebuild of the nodes.
    ''' </summary>
    Public Sub InvokeRefresh()
        trvTree.Refresh()
    End Sub

    ''' <summary>
    ''' Assigning Nothing to Root disposes the current root and its children. The Begin/End bracket
    ''' makes sure NodesUpdated is raised afterwards.
    ''' </summary>
    Public Sub Clear()
        BeginInit()
        Root = Nothing
        EndInit()
    End Sub

    ''' <summary>
    ''' Appends the node from QDbViewNode.CreateLoadInfo straight to the tree's node collection,
    ''' without going through Root.
    ''' </summary>
    Public Sub LoadInfo()
        Dim iNode As QDbViewNode
        iNode = QDbViewNode.CreateLoadInfo
        Nodes.Add(iNode)
    End Sub

    ''' <summary>
    ''' Copies the root's text and icon into the header, showing the image only when IconId is above
    ''' -1. The tooltip, when present, repeats the header text. The root then gets its back link to
    ''' this control before the full node pass.
    ''' </summary>
    Private Sub InitRoot()
        If Not Me.Root Is Nothing Then
            LabelText.Text = Me.Root.Text
            LabelImage.Text = ""
            LabelImage.ImageIndex = Me.Root.IconId
            LabelImage.Visible = (Me.Root.IconId > -1)
            If Not Me.mTooltip Is Nothing Then
                Me.mTooltip.SetToolTip(LabelText, LabelText.Text)
            End If
            Root.Tree = Me
            InitNodes(Root)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes every node in place, without the flag handling of InitNodes. The header then takes
    ''' GetDisplayText, whereas InitRoot uses the plain Text.
    ''' </summary>
    Private Sub UpdateNodes()
        Me.SuspendLayout()
        If Not Me.Root Is Nothing Then
            UpdateNodes(Me.Root)
            LabelText.Text = Me.Root.GetDisplayText
        End If
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Recursive: the parent is updated before its children.
    ''' </summary>
    Private Sub UpdateNodes(ByVal iNode As QDbViewNode)
        Dim lNode As QDbViewNode

        iNode.UpdateNode()
        For Each lNode In iNode.Nodes
            UpdateNodes(lNode)
        Next
    End Sub

#End Region

#Region "Special Handlings"
    ''' <summary>
    ''' Kept so Cleanup can detach the context menu from the tree.
    ''' </summary>
    Private mPopupMenuViewer As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenusManager

    ''' <summary>
    ''' The same popup menu goes to the tree and to the header text label. The manager is remembered
    ''' for Cleanup.
    ''' </summary>
    Public Overridable Sub InitContextMenu(ByVal iPopupMenuManager As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenusManager, ByVal iPopupMenu As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu) Implements IQDControl.InitContextMenu
        iPopupMenuManager.SetXPContextMenu(trvTree, iPopupMenu)
        iPopupMenuManager.SetXPContextMenu(LabelText, iPopupMenu)
        mPopupMenuViewer = iPopupMenuManager
    End Sub

    ''' <summary>
    ''' One shared image list serves node state images, the header image and the sort icons. Node
    ''' IconId values and the header index therefore all point into the same list.
    ''' </summary>
    Protected Overridable Sub InitImageLists()
        Dim lImageList As System.Windows.Forms.ImageList

        lImageList = QDgGlobal.ImageList
        trvTree.StateImageList = lImageList
        LabelImage.ImageList = lImageList
        LabelSort.ImageList = lImageList
    End Sub
    Private Sub IQDControl_InitImageLists() Implements IQDControl.InitImageLists
        Me.InitImageLists()
    End Sub

    ''' <summary>
    ''' Empty hook that derived classes can override. InitCommands below is also empty.
    ''' </summary>
    Public Overridable Sub InitTexts() Implements IQDControl.InitTexts
    End Sub
    Public Sub InitCommands() Implements IQDControl.InitCommands
    End Sub
#End Region

#Region "Properties"
#Region "Browsable"
    ''' <summary>
    ''' Passes the menu on to the tree and both header labels, so a right-click on any of them shows
    ''' the same menu.
    ''' </summary>
    Public Overrides Property ContextMenu() As ContextMenu
        Get
            Return MyBase.ContextMenu
        End Get
        Set(ByVal Value As ContextMenu)
            MyBase.ContextMenu = Value
            trvTree.ContextMenu = Value
            LabelImage.ContextMenu = Value
            LabelText.ContextMenu = Value
        End Set
    End Property
    ''' <summary>
    ''' Counts the control as focused when either the control itself or the inner tree has focus.
    ''' </summary>
    Public Overrides ReadOnly Property Focused() As Boolean
        Get
            If Not MyBase.Focused AndAlso Not trvTree.Focused Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    <System.ComponentModel.Description("Displays a selected node automatically in tree")> _
   <System.ComponentModel.Category("Behaviour")> _
   <System.ComponentModel.DefaultValue(True)> _
   Public Property EnsureVisibleSelectedNode() As Boolean
        Get
            Return trvTree.EnsureVisibleSelectedNode
        End Get
        Set(ByVal value As Boolean)
            trvTree.EnsureVisibleSelectedNode = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False)> _
  <System.ComponentModel.Description("Displays given BackgroundText as tree background")> _
  <System.ComponentModel.Category("Behaviour")> _
  Public Property DisplayBackgroundText() As Boolean
        Get
            Return trvTree.DisplayBackgroundText
        End Get
        Set(ByVal value As Boolean)
            trvTree.DisplayBackgroundText = value
        End Set
    End Property

    <System.ComponentModel.Category("Appeareance")> _
   <System.ComponentModel.Description("Sets or gets BackgroundText to display")> _
   Public Property BackgroundText() As String
        Get
            Return trvTree.BackgroundText
        End Get
        Set(ByVal value As String)
            trvTree.BackgroundText = value
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to the inner tree's setting.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Category("Behaviour")> _
   <System.ComponentModel.Description("For all trees having this property set, the selection is shown in the last one tree which had the focus")> _
   Public Property ShowSelectionInView() As Boolean
        Get
            Return trvTree.ShowSelectionInView
        End Get
        Set(ByVal value As Boolean)
            trvTree.ShowSelectionInView = value
        End Set
    End Property
#End Region

#Region "Not Browsable"

    ''' <summary>
    ''' Hidden from designer serialisation. OnNew sets MultiSelectSameLevel, which this property can
    ''' override.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property SelectionMode() As Syncfusion.Windows.Forms.Tools.TreeSelectionMode
        Get
            Return trvTree.SelectionMode
        End Get
        Set(ByVal value As Syncfusion.Windows.Forms.Tools.TreeSelectionMode)
            trvTree.SelectionMode = value
        End Set
    End Property


    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.Description("Indicates if the TreeViewAdv will hide it's selected nodes when not focused.")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property HideSelection() As Boolean
        Get
            Return trvTree.HideSelection
        End Get
        Set(ByVal value As Boolean)
            trvTree.HideSelection = value
        End Set
    End Property

    ''' <summary>
    ''' Pushes the cursor to the tree, its tooltip and help-text controls and the two header labels.
    ''' LabelSort and PanelHeader are not included.
    ''' </summary>
    Public Overrides Property Cursor() As Cursor Implements IQDControl.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As System.Windows.Forms.Cursor)
            MyBase.Cursor = Value
            trvTree.Cursor = Value
            trvTree.ToolTipControl.Cursor = Value
            trvTree.HelpTextControl.Cursor = Value
            LabelImage.Cursor = Value
            LabelText.Cursor = Value
        End Set
    End Property
#End Region

#Region "Only Coding"
    ''' <summary>
    ''' Assigning the current root again does nothing. Any other assignment disposes the old root
    ''' with its children, so the caller must not reuse it. Assigning Nothing disposes it but leaves
    ''' trvTree.Root and the header labels as they were. A new root is expanded, checked to have no
    ''' parent, and then initialised.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    Public Overridable Property Root() As QDbViewNode
        Get
            Return mRootNode
        End Get
        Set(ByVal Value As QDbViewNode)
            If mRootNode Is Value Then Exit Property 'Avoid assertion
            If Not mRootNode Is Nothing Then mRootNode.DisposeWithChildren()
            mRootNode = Value
            If Not mRootNode Is Nothing Then
                trvTree.Root = Value
                Value.Expanded = True
                Log.Trace.Assert(Value.Parent Is Nothing, QDgGlobal.DisplayClassAndMethod() & "- Root node is not allowed to have a parent set!")
                InitRoot()
            End If
        End Set
    End Property

    ''' <summary>
    ''' With a root the text lives on the root node. Setting it then does not touch LabelText, which
    ''' refreshes only through InitRoot or UpdateNodes.
    ''' </summary>
    <System.ComponentModel.DefaultValue("")> _
    Public Property HeaderText() As String
        Get
            If Root Is Nothing Then
                Return LabelText.Text
            Else
                Return Root.Text
            End If
        End Get
        Set(ByVal Value As String)
            If Root Is Nothing Then
                LabelText.Text = Value
            Else
                Root.Text = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' A negative index hides the image; 0 or more shows it. The label text is cleared so only the
    ''' image appears.
    ''' </summary>
    <System.ComponentModel.DefaultValue(-1)> _
    Public Property HeaderIconId() As Integer
        Get
            Return LabelImage.ImageIndex
        End Get
        Set(ByVal Value As Integer)
            LabelImage.Text = ""
            LabelImage.ImageIndex = Value
            LabelImage.Visible = (Value >= 0)
        End Set
    End Property

    ''' <summary>
    ''' The image label is visible only when the header is visible and an image index of 0 or more
    ''' is set.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)> _
    Public Property HeaderVisible() As Boolean
        Get
            Return mHeaderVisible
        End Get
        Set(ByVal Value As Boolean)
            mHeaderVisible = Value
            PanelHeader.Visible = Value
            LabelText.Visible = Value
            LabelImage.Visible = Value AndAlso LabelImage.ImageIndex >= 0
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True)> _
    Public Property ShowLines() As Boolean
        Get
            Return trvTree.ShowLines
        End Get
        Set(ByVal Value As Boolean)
            trvTree.ShowLines = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True)> _
    Public Property ShowRootLines() As Boolean
        Get
            Return trvTree.ShowRootLines
        End Get
        Set(ByVal Value As Boolean)
            trvTree.ShowRootLines = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True)> _
    Public Property ShowPlusMinus() As Boolean
        Get
            Return trvTree.ShowPlusMinus
        End Get
        Set(ByVal Value As Boolean)
            trvTree.ShowPlusMinus = Value
        End Set
    End Property

    ''' <summary>
    ''' The inner tree's node collection, exposed directly. LoadInfo adds to it.
    ''' </summary>
    Public ReadOnly Property Nodes() As Syncfusion.Windows.Forms.Tools.TreeNodeAdvCollection
        Get
            Return trvTree.Nodes
        End Get
    End Property

    ''' <summary>
    ''' Casts to QDbViewNode, so this assumes every node in the tree is a QDbViewNode.
    ''' </summary>
    <System.ComponentModel.Description("Indicates the selected node of the TreeViewAdv.")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Category("Behavior")> _
    Public Property SelectedNode() As QDbViewNode
        Get
            Return CType(trvTree.SelectedNode, QDbViewNode)
        End Get
        Set(ByVal Value As QDbViewNode)
            trvTree.SelectedNode = Value
        End Set
    End Property
#End Region

#Region "Coupling"
    ''' <summary>
    ''' Only a real change triggers UpdateNodes, so assigning the same value costs nothing.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(QDeTechnicalNamePresentation), "Text")> _
   Public Overridable Property TechnicalNamePresentation() As QDeTechnicalNamePresentation Implements IQDControl.TechnicalNamePresentation
        Get
            Return mTechnicalNamePresentation
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)
            If mTechnicalNamePresentation = Value Then Return
            mTechnicalNamePresentation = Value
            UpdateNodes()
        End Set
    End Property

    ''' <summary>
    ''' Compares by reference, so the tree's setter runs only when a different BrushInfo instance is
    ''' assigned.
    ''' </summary>
    Public Property BackgroundColor() As Syncfusion.Drawing.BrushInfo
        Get
            Return trvTree.BackgroundColor
        End Get
        Set(ByVal Value As Syncfusion.Drawing.BrushInfo)
            If trvTree.BackgroundColor Is Value Then Exit Property
            trvTree.BackgroundColor = Value
        End Set
    End Property
#End Region
#End Region

#Region "State Initialization"
    ''' <summary>
    ''' Sets the flag, freezes tree painting and suspends layout. EndInit releases them in reverse
    ''' order. The flag is a plain Boolean, not a counter, so one EndInit ends the init state
    ''' however many BeginInit calls came before it.
    ''' </summary>
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        mInitializing = True
        trvTree.BeginUpdate()
        Me.SuspendLayout()
    End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        Me.ResumeLayout()
        trvTree.EndUpdate()
        trvTree.Invalidate()
        mInitializing = False
        OnNodesUpdated(EventArgs.Empty) 'Needed for load of layout 
    End Sub
#End Region

#Region "Node Notification"

    ''' <summary>
    ''' Commits any label edit in progress before a node expands or collapses.
    ''' </summary>
    Private Sub BeforeExpandCollapseHandler(ByVal sender As System.Object, ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvCancelableNodeEventArgs) Handles trvTree.BeforeCollapse, trvTree.BeforeExpand
        If trvTree.IsEditing Then
            trvTree.EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' Raises ItemDoubleClick only when a node is selected. The arguments wrap the selected node,
    ''' not necessarily the node under the pointer.
    ''' </summary>
    Private Sub NodeDoubleClickHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trvTree.DoubleClick
        Dim lNode As Syncfusion.Windows.Forms.Tools.TreeNodeAdv

        lNode = trvTree.SelectedNode
        If Not lNode Is Nothing Then
            OnItemDoubleClick(New Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs(trvTree.SelectedNode))
        End If
    End Sub

    ''' <summary>
    ''' Focus on the tree, or entering either header label, is handled like a selection change so
    ''' the header highlight follows the focus.
    ''' </summary>
    Private Sub GotFocusHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvTree.GotFocus, LabelImage.Enter, LabelText.Enter
        AfterSelectHandler(sender, e)
    End Sub

    ''' <summary>
    ''' The order matters: the shared UpdateFocus clears the highlight of every instance, including
    ''' this one, and DisplayFocus then sets it here again. Reversing the last two lines would leave
    ''' no header highlighted.
    ''' </summary>
    Private Sub AfterSelectHandler(ByVal sender As Object, ByVal e As EventArgs) Handles trvTree.AfterSelect
        OnItemSelectionChanged(e)
        OnUpdateFocus()
        DisplayFocus = True
    End Sub

    ''' <summary>
    ''' The Static guard belongs to this instance and blocks re-entry while the selection change and
    ''' refresh are in progress. The root is skipped because the Root setter expands it.
    ''' </summary>
    Private Sub AfterExpandHandler(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs) Handles trvTree.AfterExpand
        Static sInAfterExpandHandler As Boolean   'just to avoid recursion
        If Not mInitializing And Not sInAfterExpandHandler Then

            If e.Node Is trvTree.Root Then Exit Sub

            sInAfterExpandHandler = True
            trvTree.SelectedNode = e.Node
            trvTree.Refresh()
            OnAfterExpand(e)
            sInAfterExpandHandler = False
        End If
    End Sub

    ''' <summary>
    ''' Mirrors AfterExpandHandler for collapse, with its own re-entry guard.
    ''' </summary>
    Private Sub AfterCollapseHandler(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs) Handles trvTree.AfterCollapse
        Static sInAfterCollapseHandler As Boolean   'just to avoid recursion
        If Not mInitializing And Not sInAfterCollapseHandler Then

            If e.Node Is trvTree.Root Then Exit Sub

            sInAfterCollapseHandler = True
            trvTree.SelectedNode = e.Node
            trvTree.Refresh()
            OnAfterCollapse(e)
            sInAfterCollapseHandler = False
        End If
    End Sub

    Private Sub ScrollHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles trvTree.HorizontalScroll, trvTree.VerticalScroll

    End Sub

    ''' <summary>
    ''' Colors the whole header LightSteelBlue while focused and in the system control color
    ''' otherwise.
    ''' </summary>
    Private WriteOnly Property DisplayFocus() As Boolean
        Set(ByVal Value As Boolean)
            Dim lColor As Color

            If Value Then lColor = Color.LightSteelBlue Else lColor = SystemColors.Control
            LabelImage.BackColor = lColor
            LabelText.BackColor = lColor
            PanelHeader.BackColor = lColor
        End Set
    End Property

    ''' <summary>
    ''' Only the inner tree losing focus removes the highlight; the header labels losing focus do
    ''' not.
    ''' </summary>
    Private Sub LostFocusHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvTree.LostFocus
        DisplayFocus = False
    End Sub

    ''' <summary>
    ''' Focusing any header part selects the root node, which through AfterSelect also highlights
    ''' this header.
    ''' </summary>
    Private Sub HeaderGotFocusHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelImage.GotFocus, LabelText.GotFocus, PanelHeader.GotFocus
        If Not Root Is Nothing Then
            Me.SelectedNode = Root
        End If
    End Sub

    ''' <summary>
    ''' Runs in every instance whenever any instance raises the shared UpdateFocus event.
    ''' </summary>
    Private Sub UpdateFocusHandler()
        DisplayFocus = False
    End Sub

#End Region

#Region "Drag & Drop"
    ''' <summary>
    ''' The tree delivers the dragged nodes as a TreeNodeAdv array. If the node the drag started on
    ''' is not selected, it becomes the selection, so the listeners get the current selection, or
    ''' the fallback from SelectedViewNodes. The same array is the drag data, and the DragOver and
    ''' DragDrop handlers read it back by its type.
    ''' </summary>
    Private Sub ItemDragHanlder(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles trvTree.ItemDrag
        Dim lNodes() As Syncfusion.Windows.Forms.Tools.TreeNodeAdv
        Dim lEventArgs As QDaDragDropEventArgs
        Dim lNodeToDrag As QDbViewNode

        lNodes = CType(e.Item, Syncfusion.Windows.Forms.Tools.TreeNodeAdv())
        lNodeToDrag = CType(lNodes(0), QDbViewNode)
        'When the node being dragged is not selected, it will be selected
        If Not SelectedViews.Contains(lNodes(0)) Then
            trvTree.SelectedNode = lNodes(0)
        End If
        lEventArgs = New QDaDragDropEventArgs(SelectedViewNodes(True), e.Button)
        OnItemDrag(lEventArgs)
        If lEventArgs.AllowedDragDropEffects <> System.Windows.Forms.DragDropEffects.None Then
            trvTree.DoDragDrop(lNodes, lEventArgs.AllowedDragDropEffects)
        End If
    End Sub
    

    ''' <summary>
    ''' Pressing Escape cancels the drag.
    ''' </summary>
    Private Sub QueryContinueDragHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles trvTree.QueryContinueDrag
        If e.EscapePressed Then
            e.Action = DragAction.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Returns the root's last child, or the root itself when it has no children, and Nothing
    ''' without a root. It reads LastNode from trvTree.Root, which is the same node because the Root
    ''' setter assigns it.
    ''' </summary>
    Private Function GetDropNode() As QDbViewNode
        If Not Me.Root Is Nothing AndAlso Not Me.Root.LastNode Is Nothing Then
            Return CType(Me.trvTree.Root.LastNode, QDbViewNode)
        End If
        Return Me.Root
    End Function

    ''' <summary>
    ''' Runs on every pointer move during a drag. The target is the node under the pointer, or Root
    ''' over empty space, and listeners decide the effect and positions. SameObject highlights the
    ''' node as OnItem but refuses the drop. Delete removes the highlight and reports the Scroll
    ''' effect, which GiveFeedbackHandler shows as the delete cursor and DragDropHandler treats as a
    ''' delete.
    ''' </summary>
    Private Sub DragOverHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvTree.DragOver
        Dim lEventArgs As QDaDragDropEventArgs
        Dim lEffect As DragDropEffects
        Dim lTree As QDiTree
        Dim lSelectedNodes() As Syncfusion.Windows.Forms.Tools.TreeNodeAdv
        Dim lDragSourceNode As QDbViewNode
        Dim lMousePos As Point
        Dim lDropTargetNode As QDbViewNode
        Dim lAllowedDropPositions As QDeRelativePositions

        lTree = trvTree
        lEventArgs = Nothing
        lSelectedNodes = CType(e.Data.GetData(GetType(Syncfusion.Windows.Forms.Tools.TreeNodeAdv())), _
            Syncfusion.Windows.Forms.Tools.TreeNodeAdv())
        If Not lSelectedNodes Is Nothing AndAlso lSelectedNodes.Length > 0 Then
            lDragSourceNode = CType(lSelectedNodes(0), QDbViewNode)
        End If
        lDropTargetNode = Nothing
        lMousePos = lTree.PointToClient(New Point(e.X, e.Y))
        lEffect = DragDropEffects.None
        ' Only a pointer at or below the tree's top edge, carrying a node array, is looked at
        ' further. Anything else keeps the effect at None.
        If lMousePos.Y >= 0 AndAlso e.Data.GetDataPresent(GetType(Syncfusion.Windows.Forms.Tools.TreeNodeAdv())) Then
            lDropTargetNode = CType(lTree.GetNodeAtPoint(lMousePos), QDbViewNode)
            If lDropTargetNode Is Nothing Then
                lDropTargetNode = Root
            End If
            If Not lDropTargetNode Is Nothing Then
                lEventArgs = New QDaDragDropEventArgs(lDropTargetNode)
                lEventArgs.KeyState = e.KeyState
                OnItemDragOver(lEventArgs)
                lEffect = lEventArgs.DragDropEffect
            End If
        End If
        ' When the effect is not None, lEventArgs is always set, because the effect comes only
        ' from it. The OrElse therefore never reads a Nothing lEventArgs.
        If lEffect = DragDropEffects.None OrElse lEventArgs.AllowedDropPositions = QDeRelativePositions.Delete Then
            mDragHighlight.ClearHighlightNode()
        Else
            If lEventArgs.AllowedDropPositions = QDeRelativePositions.SameObject Then
                lAllowedDropPositions = QDeRelativePositions.OnItem
            Else
                lAllowedDropPositions = lEventArgs.AllowedDropPositions
            End If
            ' An alternate target moves the highlight to that node with a point placed inside it.
            ' For example, with a height of 20 the point goes 10 pixels down for OnItem, 19 for
            ' Below, and stays at the top edge otherwise.
            If Not lEventArgs.AlternateTarget Is Nothing Then
                lDropTargetNode = CType(lEventArgs.AlternateTarget, QDbViewNode)
                lMousePos = lTree.NodeToPoint(lDropTargetNode)
                If (lAllowedDropPositions And QDeRelativePositions.OnItem) = QDeRelativePositions.OnItem Then
                    lMousePos.Y += lDropTargetNode.Height \ 2
                ElseIf (lAllowedDropPositions And QDeRelativePositions.Below) = QDeRelativePositions.Below Then
                    lMousePos.Y += lDropTargetNode.Height - 1
                End If
            End If
            ' The allowed positions are stored on the node, so QueryAllowedPositionsForNode can
            ' read them when the tracker asks.
            lDropTargetNode.AllowedDropPositions = lAllowedDropPositions
            mDragHighlight.SetHighlightNode(lDropTargetNode, lMousePos)
        End If
        ' These overrides run after the highlight is set, so a SameObject target stays highlighted
        ' while its drop is refused.
        If Not lEventArgs Is Nothing Then
            If lEventArgs.AllowedDropPositions = QDeRelativePositions.SameObject Then
                lEffect = DragDropEffects.None
            ElseIf lEventArgs.AllowedDropPositions = QDeRelativePositions.Delete Then
                lEffect = DragDropEffects.Scroll
            End If
        End If
        e.Effect = lEffect
    End Sub

    ''' <summary>
    ''' Removes the highlight when the drag leaves the tree.
    ''' </summary>
    Private Sub DragLeaveHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvTree.DragLeave
        mDragHighlight.ClearHighlightNode()
    End Sub

    ''' <summary>
    ''' Within this control the Scroll effect stands for delete, so it gets the custom delete cursor
    ''' instead of the default one.
    ''' </summary>
    Private Sub GiveFeedbackHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles trvTree.GiveFeedback
        If e.Effect = DragDropEffects.Scroll Then
            e.UseDefaultCursors = False
            System.Windows.Forms.Cursor.Current = QDuHeaderTree.msDeleteCursor
        Else
            e.UseDefaultCursors = True
        End If
    End Sub

    ''' <summary>
    ''' The target and position come from the tracker's last highlight, not from the drop point, and
    ''' are read before the highlight is cleared. With no highlighted node, only a Scroll effect
    ''' raises anything, as a delete event with a Nothing target.
    ''' </summary>
    Private Sub DragDropHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvTree.DragDrop
        Dim lPosition As Syncfusion.Windows.Forms.Tools.TreeViewDropPositions
        Dim lTree As QDiTree
        Dim lEventArgs As QDaDragDropEventArgs
        Dim lDropTargetNode As QDbViewNode
        Dim lSelectedNodes() As Syncfusion.Windows.Forms.Tools.TreeNodeAdv
        Dim lDragSourceNode As QDbViewNode

        lTree = trvTree
        lSelectedNodes = CType(e.Data.GetData(GetType(Syncfusion.Windows.Forms.Tools.TreeNodeAdv())), _
            Syncfusion.Windows.Forms.Tools.TreeNodeAdv())
        lDragSourceNode = CType(lSelectedNodes(0), QDbViewNode)
        lDropTargetNode = CType(mDragHighlight.HighlightNode, QDbViewNode)
        lPosition = mDragHighlight.DropPosition
        mDragHighlight.ClearHighlightNode()

        If Not lDropTargetNode Is Nothing Then
            ' Dropping onto a collapsed node expands it before listeners handle the drop.
            If lPosition = Syncfusion.Windows.Forms.Tools.TreeViewDropPositions.OnNode AndAlso Not lDropTargetNode.Expanded Then
                lDropTargetNode.Expanded = True
            End If

            lEventArgs = New QDaDragDropEventArgs(lDropTargetNode, lPosition)
            OnItemDragDrop(lEventArgs)
        Else
            If e.Effect = DragDropEffects.Scroll Then
                lEventArgs = New QDaDragDropEventArgs(Nothing, QDeRelativePositions.Delete)
                OnItemDragDrop(lEventArgs)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The tracker calls this for each node it highlights. The positions come from the value
    ''' DragOverHandler stored on the node, and only an OnNode position gets the selection highlight
    ''' and a 1000 ms expand delay. The edge zones scale with the row height; for example, with a
    ''' height of 18, AboveOrOnItemOrBelow gives 6-pixel top and bottom zones and leaves the middle
    ''' 6 for OnItem. Values not listed in the Select keep the previous zones.
    ''' </summary>
    Private Sub TreeDragDrop_QueryAllowedPositionsForNode(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Tools.QueryAllowedPositionsEventArgs) Handles mDragHighlight.QueryAllowedPositionsForNode
        Dim lNode As QDbViewNode
        Dim lAllowedPositions As QDeRelativePositions
        Dim lHeight As Integer

        lNode = CType(e.HighlightNode, QDbViewNode)
        lAllowedPositions = lNode.AllowedDropPositions
        e.AllowedPositions = lAllowedPositions
        e.ShowSelectionHighlight = e.NewDropPosition = Syncfusion.Windows.Forms.Tools.TreeViewDropPositions.OnNode
        If e.ShowSelectionHighlight Then
            mDragHighlight.WaitTimeBeforeExpand = 1000
        Else
            mDragHighlight.WaitTimeBeforeExpand = -1
        End If
        lHeight = e.HighlightNode.Bounds.Height
        Select Case lAllowedPositions
            Case QDeRelativePositions.SameObject, QDeRelativePositions.OnItem
                mDragHighlight.EdgeSensitivityOnTop = 0
                mDragHighlight.EdgeSensitivityAtBottom = 0
            Case QDeRelativePositions.Above
                mDragHighlight.EdgeSensitivityOnTop = lHeight
                mDragHighlight.EdgeSensitivityAtBottom = 0
            Case QDeRelativePositions.AboveOrOnItem
                mDragHighlight.EdgeSensitivityOnTop = lHeight \ 3
                mDragHighlight.EdgeSensitivityAtBottom = 0
            Case QDeRelativePositions.Below
                mDragHighlight.EdgeSensitivityOnTop = 0
                mDragHighlight.EdgeSensitivityAtBottom = lHeight
            Case QDeRelativePositions.BelowOrOnItem
                mDragHighlight.EdgeSensitivityOnTop = 0
                mDragHighlight.EdgeSensitivityAtBottom = lHeight \ 3
            Case QDeRelativePositions.AboveOrBelow
                mDragHighlight.EdgeSensitivityOnTop = lHeight \ 2
                mDragHighlight.EdgeSensitivityAtBottom = lHeight \ 2
            Case QDeRelativePositions.AboveOrOnItemOrBelow
                mDragHighlight.EdgeSensitivityOnTop = lHeight \ 3
                mDragHighlight.EdgeSensitivityAtBottom = lHeight \ 3
        End Select
    End Sub

    ''' <summary>
    ''' Adds connector lines for multiline nodes and a message underline for any node with a
    ''' message. With the indent of 25 set in OnNew, the link indent is 25 \ 2 + 4 = 16 pixels left
    ''' of the state image. lY is the middle of the first text line.
    ''' </summary>
    Private Sub AfterNodePaintHandler(ByVal sender As System.Object, ByVal e As Syncfusion.Windows.Forms.Tools.TreeNodeAdvPaintEventArgs) Handles trvTree.AfterNodePaint
        Dim lNode As QDbViewNode
        Dim lTree As Syncfusion.Windows.Forms.Tools.TreeViewAdv
        Dim lNodeLinkBrush As Syncfusion.Drawing.BrushInfo
        Dim lNodeLinkRectangle As Rectangle
        Dim lNodeLinkIndent As Integer
        Dim lY As Integer
        Dim lMessageType As QDeMessageType

        lNode = CType(e.Node, QDbViewNode)
        lTree = lNode.TreeView

        'Paint the node link
        If lNode.RenderMultiline() Then
            lNodeLinkIndent = lTree.Indent \ 2 + 4
            lY = lNode.Bounds.Y + lTree.ItemHeight \ 2

            'next node link
            If e.Selected Then
                If lTree.Focused Then
                    lNodeLinkBrush = lTree.SelectedNodeBackground
                Else
                    lNodeLinkBrush = lTree.InactiveSelectedNodeBackground
                End If
            Else
                lNodeLinkBrush = lTree.BackgroundColor
            End If
            lNodeLinkRectangle = New Rectangle(lNode.StateImageX - lNodeLinkIndent - 1, lNode.Bounds.Y + lNode.Bounds.Height \ 2, lNodeLinkIndent, 1)
            ' A solid stub at the node's vertical middle, painted in the row's current background
            ' color.
            Syncfusion.Drawing.BrushPaint.FillRectangle(e.Graphics, lNodeLinkRectangle, lNodeLinkBrush)

            ' Only the last sibling gets the short vertical piece between the first text line and
            ' the node's middle.
            If lNode.NextNode Is Nothing Then
                'Paint last level
                lNodeLinkRectangle = New Rectangle(lNode.StateImageX - lNodeLinkIndent - 1, lY + 2, 1, lNode.Bounds.Y + lNode.Bounds.Height \ 2 - lY - 2)
                Syncfusion.Drawing.BrushPaint.FillRectangle(e.Graphics, lNodeLinkRectangle, lNodeLinkBrush)
            End If


            lNodeLinkRectangle = New Rectangle(lNode.StateImageX - lNodeLinkIndent, lY, lNodeLinkIndent - 1, 1)
            ' The dotted connector at the first text line, painted with a 50 percent pattern in
            ' the tree's line color over the background.
            Syncfusion.Drawing.BrushPaint.FillRectangle(e.Graphics, lNodeLinkRectangle, Syncfusion.Drawing.PatternStyle.Percent50, lTree.LineColor, lNodeLinkBrush.BackColor)

        End If
        ' A node without a message counts as Success. The underline is drawn, and default painting
        ' marked handled, only when the type is greater than the enum's default zero value.
        If lNode.Message Is Nothing Then
            lMessageType = QDeMessageType.Success
        Else
            lMessageType = lNode.Message.MessageType
        End If
        If lMessageType > Nothing Then
            ' We show an underlined line only if the message type is <> NONE
            QDgGraphics.DrawMessageLine(e.Graphics, lMessageType, e.Node.TextBounds, e.Node.Text, e.Node.Font, QDeVerticalAlignment.Top)
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Multiline nodes have their text painted by hand across the full row width from the text's
    ''' left edge. When selected, the color is adjusted to the selection background, which depends
    ''' on whether the tree has focus. Clipboard, hidden and multiline nodes also get their state
    ''' image drawn by hand. Clipboard membership takes precedence over hidden in the choice between
    ''' semi-transparent and grey.
    ''' </summary>
    Private Sub BeforeNodePaintHandler(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Tools.TreeNodeAdvPaintEventArgs) Handles trvTree.BeforeNodePaint
        Dim lNodeView As QDbViewNode
        Dim lTree As Syncfusion.Windows.Forms.Tools.TreeViewAdv
        Dim lBrush As System.Drawing.SolidBrush
        Dim lBounds As RectangleF
        Dim lFont As Font
        Dim lForeColor As Color
        Dim lImage As Image
        Dim lImageModifier As QDeImageModifier
        Dim lRect As Rectangle

        lNodeView = CType(e.Node, QDbViewNode)
        lTree = lNodeView.TreeView
        If lNodeView.RenderMultiline() Then
            lBounds = New RectangleF
            lFont = Nothing
            lBrush = Nothing

            ' We take the default textcolor (black or gray depending on hidden or not)
            ' and change it to fit the background of the item
            lForeColor = lNodeView.TextColor
            If e.Selected Then
                If lTree.Focused Then
                    Syncfusion.Drawing.DrawingUtils.AdjustForeColorBrightnessForBackColor(lForeColor, lNodeView.TreeView.SelectedNodeBackground.BackColor, 0.75F)
                Else
                    Syncfusion.Drawing.DrawingUtils.AdjustForeColorBrightnessForBackColor(lForeColor, lNodeView.TreeView.InactiveSelectedNodeBackground.BackColor, 0.75F)
                End If
            Else
                lBrush = New SolidBrush(lNodeView.TextColor)
            End If

            If Not lBrush Is Nothing Then lBrush.Dispose()
            lBrush = New SolidBrush(lForeColor)

            lBounds = New RectangleF(lNodeView.TextBounds.X, e.Bounds.Y, e.Bounds.Width - lNodeView.TextBounds.X, e.Bounds.Height)
            lFont = lTree.Font
            e.Graphics.DrawString(e.Node.Text, lFont, lBrush, lBounds)
            e.HandledText = True
            lBrush.Dispose()
        End If

        If lNodeView.IsInClipboard OrElse lNodeView.IsHidden OrElse lNodeView.RenderMultiline Then
            ' The image is taken from StateImageList at the node's IconId, so the list must hold
            ' that index.
            If Not lTree.StateImageList Is Nothing AndAlso lTree.StateImageList.Images.Count > 0 Then
                lImage = lTree.StateImageList.Images.Item(lNodeView.IconId)
                If Not lImage Is Nothing Then
                    If lNodeView.IsInClipboard Then
                        lImageModifier = QDeImageModifier.SemitransparentLight
                    ElseIf lNodeView.IsHidden Then
                        lImageModifier = QDeImageModifier.Greyscale
                    Else
                        lImageModifier = QDeImageModifier.Unmodified
                    End If
                    lRect.X = e.Node.StateImageX
                    lRect.Y = e.Bounds.Y
                    lRect.Width = lImage.Width
                    lRect.Height = lImage.Height

                    QDgGraphics.DrawImageModified(e.Graphics, lImageModifier, lImage, lRect)
                    e.HandledStateImageList = True
                End If
            End If
        End If


    End Sub


    ''' <summary>
    ''' Decides in four steps whether a label edit may start. A forced edit from EditTimerTick
    ''' overrides the tree's cancel. Painting a context menu cancels the edit. Listeners of
    ''' ItemBeforeEdit may cancel it. If the edit goes ahead, the editor box starts with the Text of
    ''' the view the listeners left in the arguments.
    ''' </summary>
    Private Sub trvTree_BeforeEdit(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Tools.TreeNodeAdvBeforeEditEventArgs) Handles trvTree.BeforeEdit
        Dim lNode As QDbViewNode

        lNode = CType(e.Node, QDbViewNode)
        If e.Cancel AndAlso mEditNodeForce Then
            e.Cancel = False
        End If
        If Not e.Cancel AndAlso Not Me.ContextMenu Is Nothing AndAlso QDiBarItem.IsContextMenuPaint Then
            e.Cancel = True
        End If
        If Not e.Cancel Then
            mNodeEditEventArgs.Init(True, lNode)
            OnItemBeforeEdit(mNodeEditEventArgs)
            e.Cancel = mNodeEditEventArgs.Cancel
        End If
        If Not e.Cancel Then
            e.TextBox.Text = mNodeEditEventArgs.View.Text
        End If
    End Sub

    ''' <summary>
    ''' Re-initialises the shared arguments for the edited node before raising ItemAfterEdit.
    ''' </summary>
    Private Sub trvTree_NodeEditorValidated(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Tools.TreeNodeAdvEditEventArgs) Handles trvTree.NodeEditorValidated
        mNodeEditEventArgs.Init(CType(e.Node, QDbViewNode))
        OnItemAfterEdit(mNodeEditEventArgs)
    End Sub

    Private Sub trvTree_NodeEditorValidateString(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Tools.TreeNodeAdvCancelableEditEventArgs) Handles trvTree.NodeEditorValidateString
        mNodeEditEventArgs.Init(e.Cancel, e.ContinueEditing, CType(e.Node, QDbViewNode))
        OnItemTextChanged(mNodeEditEventArgs)
        e.Cancel = mNodeEditEventArgs.Cancel
        e.ContinueEditing = mNodeEditEventArgs.ContinueEditing
    End Sub

    Private Sub trvTree_NodeEditorValidating(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Tools.TreeNodeAdvCancelableEditEventArgs) Handles trvTree.NodeEditorValidating
        mNodeEditEventArgs.Init(e.Cancel, e.ContinueEditing, CType(e.Node, QDbViewNode))
        OnItemTextValidate(mNodeEditEventArgs)
        e.Cancel = mNodeEditEventArgs.Cancel
        e.ContinueEditing = mNodeEditEventArgs.ContinueEditing
    End Sub

#End Region

    ''' <summary>
    ''' The interface member checks only the control itself, unlike the public Focused property,
    ''' which also counts the inner tree's focus.
    ''' </summary>
    Private Function IQDViewControl_Focused() As Boolean Implements IQDViewControl.Focused
        Return MyBase.Focused
    End Function

    ''' <summary>
    ''' Reads and writes the inner tree's multi-selection list directly.
    ''' </summary>
    <System.ComponentModel.Description("Indicates the selected nodes of the TreeViewAdv."), System.ComponentModel.Category("Behavior"), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    Public Property SelectedViews() As ArrayList Implements IQDViewControl.SelectedViews
        Get
            Return trvTree.SelectedNodes
        End Get
        Set(ByVal value As ArrayList)
            trvTree.SelectedNodes = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes Root through the interface type IQDView.
    ''' </summary>
    Private ReadOnly Property IQDViewControl_Root() As IQDView Implements IQDViewControl.Root
        Get
            Return Root
        End Get
    End Property

    ''' <summary>
    ''' Returns QDbDisplayContext.Empty when there is no root.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
 Public ReadOnly Property DisplayContext() As QDbDisplayContext Implements IQDViewControl.DisplayContext
        Get
            If Root Is Nothing Then Return QDbDisplayContext.Empty
            Return Root.DisplayContext
        End Get
    End Property

    ''' <summary>
    ''' Collects the selected QDbViewNode items into one Static collection per instance, which is
    ''' cleared and refilled on each call. A returned collection therefore changes on the next call.
    ''' With nothing selected, a drag falls back to GetDropNode, so for a root with children A and B
    ''' it gets B; otherwise it gets the root. Without a root the result is empty.
    ''' </summary>
    Public Function SelectedViewNodes(ByVal iIsDragDrop As Boolean) As QDcView Implements IQDViewControl.SelectedViewNodes
        Static sSelectedViews As QDcView
        Dim lNode As Syncfusion.Windows.Forms.Tools.TreeNodeAdv

        If sSelectedViews Is Nothing Then
            sSelectedViews = New QDcView("QDuHeaderTree-SelectedViewNodes")
        End If
        sSelectedViews.Clear()
        If Not Root Is Nothing Then
            For Each lNode In trvTree.SelectedNodes
                If TypeOf lNode Is QDbViewNode Then
                    sSelectedViews.Add(CType(lNode, QDbViewNode), False)
                End If
            Next
            If sSelectedViews.Count = 0 AndAlso iIsDragDrop Then
                sSelectedViews.Add(GetDropNode, False)
            ElseIf sSelectedViews.Count = 0 AndAlso Not iIsDragDrop Then
                sSelectedViews.Add(Root, False)
            End If
        End If
        Return sSelectedViews
    End Function

    ''' <summary>
    ''' Makes the first view the primary selection, scrolls it into view and focuses the tree, then
    ''' sets all the given views as the multi-selection. A NullReferenceException in these steps is
    ''' swallowed.
    ''' </summary>
    Public Function EnsureVisible(ByVal iViews As QDcView) As Boolean Implements IQDViewControl.EnsureVisible
        Dim lSelectedNodes As New Syncfusion.Windows.Forms.Tools.SelectedNodesCollection
        Dim lNodeView As QDbViewNode

        If TypeOf iViews(0) Is QDbViewNode Then 'currently we only select the first one
            lNodeView = CType(iViews.Item(0), QDbViewNode)
            lSelectedNodes.AddRange(iViews)
            Try
                trvTree.SelectedNode = lNodeView
                lNodeView.BringIntoView()
                trvTree.Select()
                trvTree.SelectedNodes = lSelectedNodes
            Catch ex As NullReferenceException
            End Try
        End If
    End Function

#Region "Sorting"

    ''' <summary>
    ''' A right-click on the header is treated as focusing this view. It then sends the tree a click
    ''' at x 1, y tree height plus 10, so for a tree 200 pixels tall at y 210, below the tree's
    ''' bottom edge.
    ''' </summary>
    Private Sub MouseDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelImage.MouseDown, LabelText.MouseDown
        If (e.Button And MouseButtons.Right) > 0 Then
            AfterSelectHandler(sender, e)
            e = New MouseEventArgs(e.Button, e.Clicks, 1, trvTree.Height + 10, 0)
            trvTree.DispatchMouseClick(e)
        End If
    End Sub

    ''' <summary>
    ''' Turning sorting on shows the sort label with the undefined-sort icon. Turning it off leaves
    ''' the label visible.
    ''' </summary>
    Public Property SortAllowed() As Boolean
        Get
            Return mSortAllowed
        End Get
        Set(ByVal value As Boolean)
            mSortAllowed = value
            If mSortAllowed = True Then
                LabelSort.Visible = True
                LabelSort.ImageIndex = IconId.SortUndefined
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each click moves one step in the sort cycle and re-sorts from the root.
    ''' </summary>
    Private Sub LabelImage_ClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelSort.Click
        If mSortAllowed Then
            ChangeSortOrderState()
            If Not mRootNode Is Nothing Then Sort(mRootNode)
        End If
    End Sub


    ''' <summary>
    ''' Cycles Nil to Ascending to Descending and back to Nil. The Nil step switches the sort type
    ''' to Custom with ascending order, and the label icon follows each step.
    ''' </summary>
    Private Sub ChangeSortOrderState()
        Select Case mSortDirection
            Case QDeSortDirection.Nil
                mSortDirection = QDeSortDirection.Ascending
                mSortType = Syncfusion.Windows.Forms.Tools.TreeNodeAdvSortType.Text
                mNodeSortOrder = SortOrder.Ascending
                LabelSort.ImageIndex = IconId.SortAscending
            Case QDeSortDirection.Ascending
                mSortDirection = QDeSortDirection.Descending
                mSortType = Syncfusion.Windows.Forms.Tools.TreeNodeAdvSortType.Text
                mNodeSortOrder = SortOrder.Descending
                LabelSort.ImageIndex = IconId.SortDescending
            Case QDeSortDirection.Descending
                mSortDirection = QDeSortDirection.Nil
                mSortType = Syncfusion.Windows.Forms.Tools.TreeNodeAdvSortType.Custom
                mNodeSortOrder = SortOrder.Ascending
                LabelSort.ImageIndex = IconId.SortUndefined
        End Select

    End Sub

    ''' <summary>
    ''' Only expanded nodes that have children are sorted, recursing into their children. A
    ''' collapsed subtree keeps its current order until a later sort runs while it is expanded.
    ''' </summary>
    Private Sub Sort(ByVal iNode As QDbViewNode)
        Dim lNodeView As QDbViewNode = Nothing
        If iNode.Expanded AndAlso iNode.Nodes.Count > 0 Then
            iNode.SortOrder = mNodeSortOrder
            iNode.Sort(mSortType)

            For Each lNodeView In iNode.Nodes
                Sort(lNodeView)
            Next
        End If
    End Sub

#End Region

End Class
