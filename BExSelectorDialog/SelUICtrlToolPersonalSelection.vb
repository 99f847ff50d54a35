' Shows a user's favorite or recent selections as a tree inside a selector tool. The controller
' reports loaded node sets through events. Each handler stores the nodes in pNodes and
' pAppendNodes, then uses Invoke so that DisplayPersonalSelection renders them on the control's
' thread. Events from the tree view do four things: refresh the delete button, request details for
' nodes expanded with no children, turn double-click, move-right and drag-drop into this control's
' events, and ask the host to switch to the single-values tool when the first load finds nothing.
Option Explicit On

Imports Syncfusion.Windows.Forms.Tools

Imports dramevel.bi.et.common
Imports dramevel.bi.et.selector.api

Friend Class SelUICtrlToolPersonalSelection
    Inherits SelUICtrlToolBase

#Region "Events"
    Event ChangeToNextTool(ByVal pDataType As SelUIToolType)
    Event FavoritesInvalidated()
    Event HistoryInvalidated()
    Event SelectionItemDoubleClicked()
#End Region

#Region "Class Members"
    Private WithEvents mView As SelUICtrlTreeView

    ''' <summary>
    ''' These hold the payload from the latest controller event until DisplayPersonalSelection
    ''' consumes it. Every load event overwrites them.
    ''' </summary>
    Private pNodes As SelUITreeNodes
    Private pAppendNodes As Boolean = False
    ''' <summary>
    ''' Set to True by InitViewControl. It is cleared by the first non-empty display or by the first
    ''' no-values notice, whichever comes first.
    ''' </summary>
    Private pInitialLoad As Boolean
#End Region

#Region "Methods and Functions"
    Private Delegate Sub delDisplayPersonalSelection()
#End Region

#Region "Properties"
    ''' <summary>
    ''' The getter assumes mController holds a SelUIToolPersonalSelectionController. The setter goes
    ''' through the base property, so handler wiring and InitFromController still run.
    ''' </summary>
    Public Shadows Property Controller() As SelUIToolPersonalSelectionController
        Get
            Return mController
        End Get
        Set(ByVal Value As SelUIToolPersonalSelectionController)
            MyBase.Controller = Value
        End Set
    End Property

    Public Overrides Sub UpdateData()
        mController.UpdateData()
    End Sub

    ''' <summary>
    ''' Selected non-leaf nodes are expanded first, so their children exist in the tree. The
    ''' selection is then read again, because expanding can change it, and the controller converts
    ''' that second reading.
    ''' </summary>
    Public Overrides Function GetCurrentSelection() As SelUISelection
        ' Build TreeNodes from SelectedNodes (Ignore the Leafs)
        Dim lTreeNodes As SelUITreeNodes = New SelUITreeNodes
        Dim lSelectedNodes As SelUITreeNodes = mView.SelectedNodes()
        Dim lCurrNode As SelUITreeNode

        ' Add only non Leaf Nodes
        For Each lCurrNode In lSelectedNodes
            If (lCurrNode.IsLeaf = False) Then
                lTreeNodes.Add(lCurrNode)
            End If
        Next

        ' Expand all the selected nodes
        For Each lCurrNode In lTreeNodes
            mView.ExpandNode(lCurrNode)
        Next

        lSelectedNodes = mView.SelectedNodes()

        Return Controller.GetSelectionFromTreeNodes(lSelectedNodes)
    End Function

    Public ReadOnly Property UsedValueSets() As ISelPersonalValues
        Get
            Return Controller.UsedValueSets
        End Get
    End Property
#End Region

#Region "Constructor and Destructor"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

#Region "Event Handlers"
    Private Sub mController_FavoritesLoaded(ByVal pTreeNodes As SelUITreeNodes)
        Dim lDisplayPersonalSelection As delDisplayPersonalSelection = AddressOf Me.DisplayPersonalSelection

        pNodes = pTreeNodes
        ' Favorites and history replace the whole tree.
        pAppendNodes = False

        ' Invoke runs the display on the control's thread and waits for it to finish before
        ' returning.
        Me.Invoke(lDisplayPersonalSelection)
    End Sub

    Private Sub mController_FavoritesViewChanged()
        RaiseEvent FavoritesInvalidated()
    End Sub

    Private Sub mController_HistoryViewChanged()
        RaiseEvent HistoryInvalidated()
    End Sub

    Private Sub mController_HistoryLoaded(ByVal pTreeNodes As SelUITreeNodes)
        Dim lDisplayPersonalSelection As delDisplayPersonalSelection = AddressOf Me.DisplayPersonalSelection

        pNodes = pTreeNodes
        pAppendNodes = False

        Me.Invoke(lDisplayPersonalSelection)
    End Sub

    Private Sub mController_ValueSetDetailsLoaded(ByVal pTreeNodes As SelUITreeNodes)
        Dim lDisplayPersonalSelection As delDisplayPersonalSelection = AddressOf Me.DisplayPersonalSelection

        pNodes = pTreeNodes
        ' Details are added to the existing tree instead of replacing it, under the node whose
        ' expansion requested them.
        pAppendNodes = True

        Me.Invoke(lDisplayPersonalSelection)
    End Sub

    Private Sub mController_NoPersonalValuesLoaded(ByVal iDataType As SelUIToolType)
        ' The data type argument is not used; the handler always raises ChangeToNextTool with
        ' SingleValues.
        Me.Invoke(New System.EventHandler(AddressOf Me.OnNoPersonalValuesLoaded))
    End Sub

    Private Sub mView_SelectedNodesChanged() Handles mView.SelectedNodesChanged
        UpdateToolbar()
    End Sub

    Private Sub mView_NodeExpandedWithoutChildren(ByVal pNode As SelUITreeNode) Handles mView.NodeExpandedWithoutChildren
        ' Details arrive later through ValueSetDetailsLoaded, which appends them.
        Controller.GetPersonalSelectionDetails(pNode)
    End Sub

    Private Sub mView_NodeDoubleClicked() Handles mView.NodeDoubleClicked
        RaiseEvent SelectionItemDoubleClicked()
    End Sub

    Private Sub mView_NodesMovedToRight() Handles mView.NodesMovedToRight
        ' Moving nodes to the right is reported the same way as a double-click.
        RaiseEvent SelectionItemDoubleClicked()
    End Sub
#End Region

#Region "Overrides from Base"
    Protected Overrides Sub InitFromController()
        If (Controller.Tool.ToolType = SelUIToolType.Favorites) Then
            lblPersonalSelections.Text = SELTexts.FavoriteSelections
            ' Only the favorites tool shows the delete button. UpdateToolbar checks that same
            ' visibility before enabling it.
            tbiDelete.Visible = True
        Else
            lblPersonalSelections.Text = SELTexts.RecentSelections
            tbiDelete.Visible = False
        End If

        InitViewControl()
        tbiDelete.Tooltip = SELTexts.DeleteFavorites
        tbiDelete.ImageList = BExSharedImageList.SmallImageList
        tbiDelete.ImageIndex = 118
        ' Delete stays disabled until UpdateToolbar sees a suitable selection.
        tbiDelete.Enabled = False
    End Sub

    Protected Overrides Sub InitControllerEventHandlers()
        MyBase.InitControllerEventHandlers()
        ' These are attached explicitly because the WithEvents field is typed as the base
        ' controller, which lacks these events.
        AddHandler Controller.FavoritesLoaded, AddressOf mController_FavoritesLoaded
        AddHandler Controller.FavoritesViewChanged, AddressOf mController_FavoritesViewChanged
        AddHandler Controller.HistoryLoaded, AddressOf mController_HistoryLoaded
        AddHandler Controller.HistoryViewChanged, AddressOf mController_HistoryViewChanged
        AddHandler Controller.ValueSetDetailsLoaded, AddressOf mController_ValueSetDetailsLoaded
        AddHandler Controller.NoPersonalValuesLoaded, AddressOf mController_NoPersonalValuesLoaded
    End Sub

    Protected Overrides Sub OnDisplayModeChanged()
        ' The mode is read from the controller, which the base DisplayMode setter has already
        ' updated.
        mView.ChangeDisplayMode(Controller.DisplayMode)
    End Sub

#End Region

#Region "Private Methods"
    Private Sub InitViewControl()
        mView = New SelUICtrlTreeView
        mView.AllowMultiSelection = Controller.AllowMultiSelection
        mView.AutoSelectChildren = True
        mView.Dock = DockStyle.Fill

        pnlViewContainer.Controls.Add(mView)
        ' Arms the one-time switch to single values when the first load comes back empty.
        pInitialLoad = True
    End Sub

    Private Sub OnNoPersonalValuesLoaded(ByVal iSender As Object, ByVal iEvents As EventArgs)
        ' Empty results after the initial load leave the tool in place. For example, an empty
        ' first favorites load switches tools, but an empty result after nodes were shown does
        ' not.
        If Not pInitialLoad Then
            Return
        End If

        RaiseEvent ChangeToNextTool(SelUIToolType.SingleValues)
        pInitialLoad = False
    End Sub

    Private Sub DisplayPersonalSelection()
        ' A first load that finds nothing is left to OnNoPersonalValuesLoaded, which comes after it.
        If Not pNodes Is Nothing AndAlso pNodes.Count > 0 Then pInitialLoad = False
        mView.DisplayNodes(pNodes, pAppendNodes)
    End Sub

    Private Sub UpdateToolbar()
        If (tbiDelete.Visible = True) Then
            ' Delete is enabled only when at least one node is selected and the node at Item(1) is
            ' not a leaf.
            Me.tbiDelete.Enabled = ((mView.SelectedNodes Is Nothing = False) AndAlso (mView.SelectedNodes.Count > 0) AndAlso (mView.SelectedNodes.Item(1).IsLeaf = False))
        End If
    End Sub
#End Region

    Private Sub tbiDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbiDelete.Click
        ' The whole current selection is passed to the controller, not just the node at Item(1).
        Controller.DeleteFavorite(Me.mView.SelectedNodes)
    End Sub

    Private Sub mView_ItemsDragDropped() Handles mView.ItemsDragDropped
        ' Re-raises the view's drag-drop through the base class's ItemsDragDropped event.
        OnItemsDragDropped()
    End Sub
End Class
