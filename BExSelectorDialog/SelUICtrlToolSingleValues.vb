Imports dramevel.bi.et.selector.api
Imports dramevel.bi.et.common

Partial Friend Class SelUICtrlToolSingleValues
    Inherits SelUICtrlToolBase


#Region "Constants"

    ''' <summary>
    ''' Panel heights in pixels. 132 is used for pnlSearch when search is open on a flat list. 21 is
    ''' the collapsed search panel, and also the height of the hierarchy and date panels when they
    ''' are shown. 108 is the open search panel for a hierarchy.
    ''' </summary>
    Private Const gcSearchPanelHeightActive As Integer = 132
    Private Const gcSearchPanelHeightInactive As Integer = 21
    Private Const gcHierSearchPanelHeightActive As Integer = 108
#End Region

#Region "Delegates"

    Private Delegate Sub DisplayValuesDelegate(ByVal pValues As SelUITableRows)
    ''' <summary>
    ''' The display delegates take no arguments because the data they show is handed over through
    ''' the pValues, pNodes and pChildNodesLoaded fields set just before Invoke.
    ''' </summary>
    Private Delegate Sub delDisplayValues()

	Private Delegate Sub delDisplayFoundNodes()
	Private Delegate Sub delDisplayFoundValues()
	Private Delegate Sub delDisplayNodes()
	Private Delegate Sub delInitWithSearchView()

#End Region

#Region "Events"

    ''' <summary>
    ''' Raised for both a double-click and a move-to-right in any of the value or node views, so the
    ''' host handles both gestures the same way.
    ''' </summary>
    Public Event SelectionItemDoubleClicked()

#End Region

#Region "Properties"

    Public Property Controller() As SelUIToolSingleValuesController
        Get
            ' The base class stores the controller untyped in mController; CType throws
            ' InvalidCastException if a different controller type was assigned there.
            Return CType(mController, SelUIToolSingleValuesController)
        End Get
        Set(ByVal Value As SelUIToolSingleValuesController)
            ' Assigning through MyBase keeps the base class as the single owner of mController.
            MyBase.Controller = Value
        End Set
    End Property

#End Region

#Region "Public Methods"

    Public Sub FocusDataView()
        ' Focuses whichever view is currently in front, using the same choice as
        ' ShowCurrentViewControl.
        GetCurrentViewControl.Focus()
    End Sub

    Public Overrides Sub UpdateData()
        mController.UpdateData()
    End Sub

    ''' <summary>
    ''' Reads the selection from the control that is currently in front and has the controller turn
    ''' it into a SelUISelection. The found-nodes view is a table, so a hierarchy search result goes
    ''' through GetSelectionFromTableRows, not GetSelectionFromTreeNodes. Nothing is returned when
    ''' there is no current view control.
    ''' </summary>
    Public Overrides Function GetCurrentSelection() As SelUISelection
        If TypeOf GetCurrentViewControl Is SelUICtrlTreeView Then
            Dim lTreeView As SelUICtrlTreeView = CType(GetCurrentViewControl, SelUICtrlTreeView)
            Dim lNodes As SelUITreeNodes = lTreeView.SelectedNodes
            Return Controller.GetSelectionFromTreeNodes(lNodes)
        ElseIf TypeOf GetCurrentViewControl Is SelUICtrlTableView Then
            Dim lTableView As SelUICtrlTableView = CType(GetCurrentViewControl, SelUICtrlTableView)
            Dim lValues As SelUITableRows = lTableView.SelectedRows
            Return Controller.GetSelectionFromTableRows(lValues)
        ElseIf TypeOf GetCurrentViewControl Is SelUICtrlCalendarView Then
            Dim lCalendarView As SelUICtrlCalendarView = CType(GetCurrentViewControl, SelUICtrlCalendarView)
            Dim lValues As Collection = lCalendarView.SelectedDates
            Return Controller.GetSelectionFromDateCollection(lValues)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the table columns so that changes to the characteristic's attribute visibility show
    ''' up in the value views.
    ''' </summary>
    Friend Sub UpdateAttributes()
        InitViewControls()
    End Sub

#End Region

#Region "Eventhandlers"

    Private Sub mController_CurrentViewChanged()
        ShowCurrentView()
    End Sub

    Private Sub mController_CurrentHierarchyChanged()
        ShowCurrentHierarchy()
    End Sub

    Private Sub mController_CurrentDateChanged()
        ShowCurrentDate()
    End Sub

    ''' <summary>
    ''' Stores the rows and then Invoke runs DisplayAllValues on the control's thread. Invoke waits
    ''' until the delegate has finished, so pValues is read before a later loaded event overwrites
    ''' it.
    ''' </summary>
    Private Sub mController_AllValuesLoaded(ByVal iValues As SelUITableRows)
        Dim lStart As New delDisplayValues(AddressOf DisplayAllValues)
        pValues = iValues
        Invoke(lStart)
    End Sub

    ''' <summary>
    ''' Opens the search panel automatically only after the first load completes. The first load
    ''' must return at least 1000 values, and the characteristic must allow restrictions. For
    ''' example, an initial load of 1500 rows toggles the search display, while a later load of 1500
    ''' rows does nothing because pInitialLoad has been cleared.
    ''' </summary>
    Private Sub mController_LoadingValuesCompleted()
        Dim lToggle As Boolean = pInitialLoad AndAlso Not pValues Is Nothing AndAlso pValues.Count >= 1000 AndAlso Controller.Characteristic.AllowRestrictions
        pInitialLoad = False
        If lToggle Then
            ' OnToggleSearchDisplay changes controller state and therefore UI, so it is marshalled
            ' through Invoke like the display delegates.
            Invoke(New EventHandler(AddressOf OnLoadingValuesFinished))
        End If

    End Sub

    ''' <summary>
    ''' Same hand-over through pValues as mController_AllValuesLoaded, but shown in the found-values
    ''' table.
    ''' </summary>
    Private Sub mController_FoundValuesLoaded(ByVal iValues As SelUITableRows)
        Dim lStart As New delDisplayFoundValues(AddressOf DisplayFoundValues)
        pValues = iValues
        Invoke(lStart)
    End Sub

    ''' <summary>
    ''' The found nodes arrive as table rows, so they share pValues and are shown in the found-nodes
    ''' table, not the tree.
    ''' </summary>
    Private Sub mController_FoundNodesLoaded(ByVal iValues As SelUITableRows)
        Dim lStart As New delDisplayFoundNodes(AddressOf DisplayFoundNodes)
        pValues = iValues
		Invoke(lStart)
    End Sub

    ''' <summary>
    ''' Unlike the loaded events, this updates the value help controls directly without Invoke.
    ''' </summary>
    Private Sub mController_SearchAttrContextChanged(ByVal pValue As ISelContext, ByVal pIndex As Integer)
        DisplayAttrContext(pValue, pIndex)
    End Sub

    ''' <summary>
    ''' Both fields are set before Invoke so DisplayNodes passes the nodes and the child-loaded flag
    ''' to the tree together.
    ''' </summary>
    Private Sub mController_HierarchyNodesLoaded(ByVal iNodes As SelUITreeNodes, ByVal iChildNodesLoaded As Boolean)
        Dim lStart As New delDisplayNodes(AddressOf DisplayNodes)
        pNodes = iNodes
        pChildNodesLoaded = iChildNodesLoaded
        Invoke(lStart)
    End Sub

    Private Sub mController_VarHierStateChanged()
        ShowCurrentVariableHierarchy()
    End Sub

#End Region

#Region "Constructor"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region "Variables"

    ''' <summary>
    ''' Every view control that InitViews creates, in creation order; OnDisplayModeChanged walks
    ''' this list.
    ''' </summary>
    Private mViewControls As Collection

    ''' <summary>
    ''' The last accepted variable-hierarchy selection. It is kept between selector invocations so
    ''' the selector opens with it, and it is cleared when the variable hierarchy is switched off.
    ''' </summary>
    Private mVarHierValues As ISelFullSelectedValues

    ''' <summary>
    ''' Shared hand-over slot for the three row-loaded events; only valid between the event handler
    ''' and the Invoke it makes.
    ''' </summary>
    Private pValues As SelUITableRows
    Private WithEvents mViewAllValues As SelUICtrlTableView

    Private WithEvents mViewFoundValues As SelUICtrlTableView

    Private WithEvents mViewAllNodes As SelUICtrlTreeView

    Private WithEvents mViewFoundNodes As SelUICtrlTableView

    ''' <summary>
    ''' Hand-over slots for HierarchyNodesLoaded, read by DisplayNodes.
    ''' </summary>
    Private pNodes As SelUITreeNodes
    Private pChildNodesLoaded As Boolean = False
    Private WithEvents mViewCalendar As dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlCalendarView
    ''' <summary>
    ''' Created on first use in OnVarHierSelectionInvoked and reused afterwards.
    ''' </summary>
    Private mVarHierSelector As ISelSelector

    ''' <summary>
    ''' True only from InitFromController until the first LoadingValuesCompleted, which decides
    ''' whether to open the search automatically.
    ''' </summary>
    Private pInitialLoad As Boolean = False
#End Region

#Region "SelUICtrlTableView"
    '------------------ Event Handler SelUICtrlTableView

    Private Sub mViewAllValues_SelectedRowsChanged() Handles mViewAllValues.SelectedRowsChanged
    End Sub


#End Region

#Region "SelUICtrlTreeView"
    '------------------ Event Handler SelUICtrlTreeView
    Private Sub mViewAllNodes_NodeExpandedWithoutChildren(ByVal pNode As SelUITreeNode) Handles mViewAllNodes.NodeExpandedWithoutChildren
        ' The tree raises this when a node is expanded and has no child nodes; reading the
        ' children is left to the controller.
        Controller.ReadChildNodes(pNode)
    End Sub

    Private Sub mViewAllNodes_SelectedNodesChanged() Handles mViewAllNodes.SelectedNodesChanged
    End Sub

    ''' <summary>
    ''' Double-click and move-to-right on the tree both end up as SelectionItemDoubleClicked.
    ''' </summary>
    Private Sub mViewAllNodes_NodeDoubleClicked() Handles mViewAllNodes.NodeDoubleClicked
        RaiseEvent SelectionItemDoubleClicked()
    End Sub
    Private Sub mViewAllNodes_NodesMovedToRight() Handles mViewAllNodes.NodesMovedToRight
        RaiseEvent SelectionItemDoubleClicked()
    End Sub
#End Region

#Region "SelUICtrlTableView"
    Private Sub mViewAllValues_RowDoubleClicked() Handles mViewAllValues.RowDoubleClicked
        RaiseEvent SelectionItemDoubleClicked()
    End Sub
    Private Sub mViewAllValues_RowsMovedToRight() Handles mViewAllValues.RowsMovedToRight
        RaiseEvent SelectionItemDoubleClicked()
    End Sub
#End Region
#Region "SelUICtrlTableView"
    Private Sub mViewFoundNodes_RowDoubleClicked() Handles mViewFoundNodes.RowDoubleClicked
        RaiseEvent SelectionItemDoubleClicked()
    End Sub
    Private Sub mViewFoundNodes_RowsMovedToRight() Handles mViewFoundNodes.RowsMovedToRight
        RaiseEvent SelectionItemDoubleClicked()
    End Sub
#End Region

#Region "SelUICtrlTableView"
    Private Sub mViewFoundValues_RowDoubleClicked() Handles mViewFoundValues.RowDoubleClicked
        RaiseEvent SelectionItemDoubleClicked()
    End Sub
    Private Sub mViewFoundValues_RowsMovedToRight() Handles mViewFoundValues.RowsMovedToRight
        RaiseEvent SelectionItemDoubleClicked()
    End Sub

#End Region


    ''' <summary>
    ''' The link switches the search panel between open and closed through the controller, not by
    ''' changing the panel directly.
    ''' </summary>
    Private Sub lnkToggleSearch_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkToggleSearch.LinkClicked
        OnToggleSearchDisplay()
    End Sub


    Private Sub mHierarchySelector_SelectedHierarchyChanged() Handles mHierarchySelector.SelectedHierarchyChanged
        OnHierarchyChanged()
    End Sub

    ''' <summary>
    ''' All three attribute combos push the full set of three attributes, so changing any one of
    ''' them sends the current state of all.
    ''' </summary>
    Private Sub cmbAttrib1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAttrib1.SelectedIndexChanged
        OnSearchAttributeChanged()
    End Sub

    Private Sub cmbAttrib2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAttrib2.SelectedIndexChanged
        OnSearchAttributeChanged()
    End Sub
    Private Sub cmbAttrib3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAttrib3.SelectedIndexChanged
        OnSearchAttributeChanged()
    End Sub

    Private Sub btnStartSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartSearch.Click
        OnSearchInitiated()
    End Sub

    ''' <summary>
    ''' The button and the picture next to it do the same thing.
    ''' </summary>
    Private Sub cmdValueHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValueHelp.Click
        OnParentNodeRequested()
    End Sub
    Private Sub picValueHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picValueHelp.Click
        OnParentNodeRequested()
    End Sub

    Private Sub dtpDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDate.ValueChanged
        OnDateChanged()
    End Sub

    Private Sub chkVariableHierarchy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVariableHierarchy.CheckedChanged
        OnVarHierStateChanged()
    End Sub

    Private Sub btnVarHier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVarHier.Click
        OnVarHierSelectionInvoked()
    End Sub
    Private Sub picVarHier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picVarHier.Click
        OnVarHierSelectionInvoked()
    End Sub

    ''' <summary>
    ''' A drop onto any view, or onto the control itself, goes through one shared OnItemsDragDropped
    ''' path.
    ''' </summary>
    Private Sub mViewAllNodes_ItemsDragDropped() Handles mViewAllNodes.ItemsDragDropped
        OnItemsDragDropped()
    End Sub
    Private Sub mViewAllValues_ItemsDragDropped() Handles mViewAllValues.ItemsDragDropped
        OnItemsDragDropped()
    End Sub
    Private Sub mViewFoundNodes_ItemsDragDropped() Handles mViewFoundNodes.ItemsDragDropped
        OnItemsDragDropped()
    End Sub
    Private Sub mViewFoundValues_ItemsDragDropped() Handles mViewFoundValues.ItemsDragDropped
        OnItemsDragDropped()
    End Sub
    Private Sub mViewCalendar_ItemsDragDropped() Handles mViewCalendar.ItemsDragDropped
        OnItemsDragDropped()
    End Sub

    Private Sub SelUICtrlToolSingleValues_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop
        OnItemsDragDropped()
    End Sub


    Private Sub OnHierarchyChanged()
        ' Only the controller is updated here; the view, search and date panels follow through the
        ' controller's CurrentHierarchyChanged event.
        Controller.CurrentHierarchy = mHierarchySelector.CurrentHierarchy
    End Sub

    Private Sub OnDateChanged()
        Controller.CurrentDate = dtpDate.Value
    End Sub

    Private Sub OnToggleSearchDisplay()
        ' The new state reaches the UI through the controller, not here.
        Controller.SearchIsActive = Not (Controller.SearchIsActive)
    End Sub

    Private Sub OnLoadingValuesFinished(ByVal iSender As System.Object, ByVal iEvents As System.EventArgs)
        OnToggleSearchDisplay()
    End Sub

    ''' <summary>
    ''' Sends the three combo selections to the controller in combo order and shows each caption as
    ''' the combo's tooltip. A combo with no selection contributes Nothing to the array and keeps
    ''' its old tooltip.
    ''' </summary>
    Private Sub OnSearchAttributeChanged()
		Dim lSearchAttributes(3) As SelUIAttribute
        Dim pSearchAttribute1 As SelUIAttribute = CType(cmbAttrib1.SelectedItem, SelUIAttribute)
        Dim pSearchAttribute2 As SelUIAttribute = CType(cmbAttrib2.SelectedItem, SelUIAttribute)
        Dim pSearchAttribute3 As SelUIAttribute = CType(cmbAttrib3.SelectedItem, SelUIAttribute)

		' The array is rebuilt with exactly three entries, in the order cmbAttrib1, cmbAttrib2,
		' cmbAttrib3.
		lSearchAttributes = New SelUIAttribute() {pSearchAttribute1, pSearchAttribute2, pSearchAttribute3}

        Controller.CurrentSearchAttributes = lSearchAttributes
		If Not pSearchAttribute1 Is Nothing Then ttDialog.SetToolTip(cmbAttrib1, pSearchAttribute1.Caption)
		If Not pSearchAttribute2 Is Nothing Then ttDialog.SetToolTip(cmbAttrib2, pSearchAttribute2.Caption)
		If Not pSearchAttribute3 Is Nothing Then ttDialog.SetToolTip(cmbAttrib3, pSearchAttribute3.Caption)
    End Sub

    ''' <summary>
    ''' Collects the three value-help selections into slots 0 to 2, stores them on the controller
    ''' and triggers a reload.
    ''' </summary>
    Private Sub OnSearchInitiated()
        Dim lSelections(2) As SelSelectedValues
        lSelections(0) = mValueHelp1.Selections
        ' In hierarchy search mode mValueHelp2 is hidden (see UpdateHierSearchPanel). Slot 1
        ' therefore keeps the selection the controller already holds instead of reading the hidden
        ' control.
        If Controller.CurrentHierarchy.IsFlatList Then
            lSelections(1) = mValueHelp2.Selections
        Else
            lSelections(1) = Controller.CurrentSearchSelections(1)
        End If
        lSelections(2) = mValueHelp3.Selections

        Controller.CurrentSearchSelections = lSelections
        ' The reload result comes back through FoundValuesLoaded or FoundNodesLoaded.
        Controller.UpdateData()
    End Sub

    Private Sub OnParentNodeRequested()
        Dim lParentNode As ISelUISelectionItem
        lParentNode = Controller.GetSearchParentNode()
        If Not lParentNode Is Nothing Then
            ' If the controller returns no node, the parent node field keeps its previous text.
            edtParentNode.Text = SelUIGlobal.DisplayText(lParentNode.Key, lParentNode.Text, Controller.DisplayMode)
        End If
    End Sub

    Private Sub OnVarHierStateChanged()
        ' The controller raises VarHierStateChanged in response, which refreshes the bottom panel.
        Controller.VariableHierarchyActive = chkVariableHierarchy.Checked()
    End Sub

    ''' <summary>
    ''' Opens the variable-hierarchy selector with the controller's context and any earlier
    ''' selection. Only an accepted result is used, and only its first entry is read. A blank
    ''' hierarchy name turns the variable hierarchy off. Otherwise the name is shown and passed to
    ''' the controller, and for BothType the first controller hierarchy that matches becomes
    ''' current.
    ''' </summary>
    Private Sub OnVarHierSelectionInvoked()
        Dim lAccepted As Boolean = False
        Dim lVarHier As ISelFullSelectedValue
        Dim lHier As SelUIHierarchy
        Dim lIsVarHier As Boolean = False
        If mVarHierSelector Is Nothing Then
            mVarHierSelector = New SelUIHierarchySelector
        End If
        ' The context is set on every call, so a reused selector always works on the controller's
        ' current context.
        mVarHierSelector.SelectorContext = Controller.Context
        If Not mVarHierValues Is Nothing Then
            mVarHierSelector.Selections = mVarHierValues
        End If

        lAccepted = mVarHierSelector.ShowSelector()

        If lAccepted Then
            mVarHierValues = mVarHierSelector.Selections
            lVarHier = mVarHierValues(0)
            If lVarHier.HierName Is Nothing OrElse Trim(lVarHier.HierName) = "" Then
                ' Unchecking raises CheckedChanged, which writes False to
                ' Controller.VariableHierarchyActive through OnVarHierStateChanged.
                chkVariableHierarchy.Checked = False
                edtVarHierDisplay.Text = ""
            Else
                edtVarHierDisplay.Text = SelUIUtil.GetVarHierText(lVarHier)
                Controller.CurrentVarHierarchy = lVarHier
                ' Only a BothType flag switches the active hierarchy. Exit Sub stops at the first
                ' matching hierarchy, so later matches are ignored.
                If lVarHier.HierNameFlag = SELTLowHighFlag.BothType Then
                    For Each lHier In Controller.Hierarchies
                        lIsVarHier = Controller.IsVarHierSameAsActiveHier(lVarHier, lHier)
                        If lIsVarHier Then
                            Controller.CurrentHierarchy = lHier
                            Exit Sub
                        End If
                    Next
                End If
            End If
        End If

    End Sub

    Private Sub Init()
        ' Validation is turned off on the three search value helps before the texts and images are
        ' set.
        mValueHelp1.RequireValidation = False
        mValueHelp2.RequireValidation = False
        mValueHelp3.RequireValidation = False
        InitTexts()
        InitToolTips()
        InitImages()
    End Sub

    Private Sub InitTexts()
        lblHierNode.Text = SELTexts.HierarchyNode
        lblParentNode.Text = SELTexts.ParentNode
        lblHierarchy.Text = SELTexts.Hierarchy
        chkVariableHierarchy.Text = SELTexts.VariableHierarchy
    End Sub

    Private Sub InitToolTips()
        ttDialog.SetToolTip(cmbAttrib1, cmbAttrib1.SelectedText)
        ttDialog.SetToolTip(cmbAttrib2, cmbAttrib2.SelectedText)
        ttDialog.SetToolTip(cmbAttrib3, cmbAttrib3.SelectedText)
        ttDialog.SetToolTip(btnStartSearch, SELTexts.StartSearch)
    End Sub

    Private Sub InitImages()
        picValueHelp.Image = BExSharedImageList.SmallImageList.Images.Item(14)
		picVarHier.Image = BExSharedImageList.SmallImageList.Images.Item(14)
    End Sub

    ''' <summary>
    ''' Hooked up at run time because Controller is a typed view of the base class's mController and
    ''' cannot be declared WithEvents here. The base registration runs first.
    ''' </summary>
    Protected Overrides Sub InitControllerEventHandlers()
        MyBase.InitControllerEventHandlers()
        AddHandler Controller.CurrentViewChanged, AddressOf mController_CurrentViewChanged
        AddHandler Controller.CurrentHierarchyChanged, AddressOf mController_CurrentHierarchyChanged
        AddHandler Controller.CurrentDateChanged, AddressOf mController_CurrentDateChanged
        AddHandler Controller.AllValuesLoaded, AddressOf mController_AllValuesLoaded
        AddHandler Controller.FoundValuesLoaded, AddressOf mController_FoundValuesLoaded
        AddHandler Controller.FoundNodesLoaded, AddressOf mController_FoundNodesLoaded
        AddHandler Controller.HierarchyNodesLoaded, AddressOf mController_HierarchyNodesLoaded
        AddHandler Controller.SearchAttrContextChanged, AddressOf mController_SearchAttrContextChanged
        AddHandler Controller.VarHierStateChanged, AddressOf mController_VarHierStateChanged
        AddHandler Controller.LoadingValuesCompleted, AddressOf mController_LoadingValuesCompleted
    End Sub

    ''' <summary>
    ''' The order matters. Views must exist before their columns are set. The panels are stacked
    ''' top-down, hierarchy then date then search then view container, so each Init step needs the
    ''' one before it to have set its height. ShowCurrentView runs last because it positions the
    ''' view container below the finished search panel.
    ''' </summary>
    Protected Overrides Sub InitFromController()
        ' The date panel starts at zero height so InitHierarchies can position it before InitDate
        ' decides its real height.
        pnlDateSelector.Height = 0
        ' Arms the one-time automatic search opening in mController_LoadingValuesCompleted.
        pInitialLoad = True
        Init()
        InitViews()
        InitViewControls()
        InitHierarchies()
        InitDate()
        InitSearch()
        ShowCurrentView()
    End Sub

    ''' <summary>
    ''' Calendar controls are in mViewControls too but are skipped, because only table and tree
    ''' views take a display mode.
    ''' </summary>
    Protected Overrides Sub OnDisplayModeChanged()
        Dim lControl As Control
        For Each lControl In mViewControls
            If TypeOf lControl Is SelUICtrlTableView Then
                CType(lControl, SelUICtrlTableView).ChangeDisplayMode(Controller.DisplayMode)
            ElseIf TypeOf lControl Is SelUICtrlTreeView Then
                CType(lControl, SelUICtrlTreeView).ChangeDisplayMode(Controller.DisplayMode)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Creates the view controls for each view the controller offers. A FixValues view gets the
    ''' all-values and found-values tables, which follow value multiplicity. It also gets the tree
    ''' and the found-nodes table, which follow hierarchy multiplicity. A Calendar view gets the
    ''' calendar and a tree. Every control is docked fill in the same container, so only the one in
    ''' front is visible.
    ''' </summary>
    Private Sub InitViews()
        mViewControls = New Collection

        Dim lView As SelUIView
        For Each lView In Controller.Views
            Select Case lView.ViewType
                Case SelUIViewType.FixValues
                    mViewAllValues = New SelUICtrlTableView
                    mViewAllValues.AllowMultipleSelection = (Controller.Characteristic.ValueMultiplicity = SELTMultiplicity.MultipleValues)
                    AddViewCtrlToContainer(mViewAllValues)

                    mViewAllNodes = New SelUICtrlTreeView
                    mViewAllNodes.AllowMultiSelection = (Controller.Characteristic.HierMultiplicity = SELTMultiplicity.MultipleValues)
                    AddViewCtrlToContainer(mViewAllNodes)

                    mViewFoundValues = New SelUICtrlTableView
                    mViewFoundValues.AllowMultipleSelection = (Controller.Characteristic.ValueMultiplicity = SELTMultiplicity.MultipleValues)
                    AddViewCtrlToContainer(mViewFoundValues)

                    mViewFoundNodes = New SelUICtrlTableView
                    mViewFoundNodes.AllowMultipleSelection = (Controller.Characteristic.HierMultiplicity = SELTMultiplicity.MultipleValues)
                    AddViewCtrlToContainer(mViewFoundNodes)

                Case SelUIViewType.Calendar
                    mViewCalendar = New SelUICtrlCalendarView
                    AddViewCtrlToContainer(mViewCalendar)

                    mViewAllNodes = New SelUICtrlTreeView
                    mViewAllNodes.AllowMultiSelection = (Controller.Characteristic.HierMultiplicity = SELTMultiplicity.MultipleValues)
                    AddViewCtrlToContainer(mViewAllNodes)


            End Select
        Next
    End Sub

    ''' <summary>
    ''' Gives every value table a first column with the characteristic's technical name and display
    ''' text. The all-values and found-values tables also get one column per visible attribute. The
    ''' found-nodes table gets only that first column.
    ''' </summary>
    Private Sub InitViewControls()
		Dim lColumn As SelUITableColumn
		Dim lChar As ISelInfoObject
		Dim lKeyFig As ISelInfoObject

        If Not mViewAllValues Is Nothing Then
			lChar = Controller.Characteristic
			lColumn = New SelUITableColumn(lChar.TechName, lChar.DisplayText)
            lChar = Nothing
            mViewAllValues.SetColumns(lColumn, GetDisplayColumns)
        End If

        If Not mViewFoundValues Is Nothing Then
			lKeyFig = Controller.Characteristic
			lColumn = New SelUITableColumn(lKeyFig.TechName, lKeyFig.DisplayText)
            lKeyFig = Nothing
            mViewFoundValues.SetColumns(lColumn, GetDisplayColumns)
        End If

        If Not mViewFoundNodes Is Nothing Then
			lChar = Controller.Characteristic
			lColumn = New SelUITableColumn(lChar.TechName, lChar.DisplayText)
            lChar = Nothing
            mViewFoundNodes.SetColumns(lColumn, Nothing)
        End If

        If Not mViewCalendar Is Nothing Then
        End If
    End Sub

    ''' <summary>
    ''' Builds one column per attribute whose Visible flag is set, in the order of the Attributes
    ''' collection. If no attribute is visible, the result is an empty collection.
    ''' </summary>
    Private Function GetDisplayColumns() As SelUITableColumns
        Dim lColumn As SelUITableColumn
        Dim lDisplayColumns As New SelUITableColumns
		Dim lInfoObject As ISelAttribute
		Dim lAttribute As ISelAttribute
        For Each lAttribute In Controller.Characteristic.Attributes
            lInfoObject = lAttribute
            If lInfoObject.Visible Then
                lColumn = New SelUITableColumn(lInfoObject.TechName, lInfoObject.DisplayText)
                lDisplayColumns.Add(lColumn)
            End If
            lInfoObject = Nothing
        Next
        Return lDisplayColumns
    End Function

    Private Sub AddViewCtrlToContainer(ByVal lControl As Control)
        pnlViewContainer.Controls.Add(lControl)
        ' Docking every view as Fill stacks them all in pnlViewContainer; BringToFront in
        ' ShowCurrentViewControl decides which one is seen.
        lControl.Dock = DockStyle.Fill
        mViewControls.Add(lControl)
    End Sub

    Private Sub InitHierarchies()
        mHierarchySelector.Context = New SelUIHierarchySelectorContext(Controller.Hierarchies, False)
        mHierarchySelector.CurrentHierarchy = Controller.CurrentHierarchy
        ' The hierarchy selector is shown only when there is more than one hierarchy. Otherwise it
        ' takes zero height and the panels below move up.
        If Controller.Hierarchies.Count > 1 Then
            pnlHierarchySelector.Visible = True
            pnlHierarchySelector.Height = gcSearchPanelHeightInactive
        Else
            pnlHierarchySelector.Visible = False
            pnlHierarchySelector.Height = 0
        End If
        ' Stacks the date panel 3 pixels below the hierarchy panel. For example, with the
        ' hierarchy panel at Top 0 and height 21, the date panel starts at 24.
        pnlDateSelector.Top = pnlHierarchySelector.Bottom + 3
    End Sub

    Private Sub InitDate()
        If Controller.DateVisible Then
            pnlDateSelector.Visible = True
            pnlDateSelector.Height = gcSearchPanelHeightInactive
        Else
            pnlDateSelector.Visible = False
            pnlDateSelector.Height = 0
        End If
        UpdateDatePanel()
        ' Continues the stacking: the search panel starts 3 pixels below the date panel.
        pnlSearch.Top = pnlDateSelector.Bottom + 3
    End Sub

    Private Sub ShowCurrentView()
        ShowCurrentViewControl()
        UpdateSearchPanel()
        UpdateVariableHierarchyPanel()
    End Sub

    ''' <summary>
    ''' Re-syncs everything that depends on the hierarchy. This covers the date, the
    ''' variable-hierarchy check, the search layout and contexts, and which view is in front, since
    ''' flat and non-flat hierarchies use different views.
    ''' </summary>
    Private Sub ShowCurrentHierarchy()
        mHierarchySelector.CurrentHierarchy = Controller.CurrentHierarchy
        UpdateDatePanel()
        UpdateVariableHierarchyPanel()
        RefreshSearch()
        ShowCurrentViewControl()
    End Sub

    Private Sub ShowCurrentVariableHierarchy()
        UpdateVariableHierarchyPanel()
    End Sub

    Private Sub ShowCurrentDate()
        UpdateDatePanel()
    End Sub

    Private Sub ShowCurrentViewControl()
        GetCurrentViewControl.BringToFront()
    End Sub

    ''' <summary>
    ''' Chooses the visible view. For FixValues with search open, a flat list gets the found-values
    ''' table and a hierarchy the found-nodes table. For FixValues without search, a flat list gets
    ''' the all-values table and a hierarchy the tree. A Calendar view shows the calendar for a flat
    ''' list and the tree otherwise, whatever the search state. Callers use the result directly, so
    ''' the current view is expected to be one of these two types.
    ''' </summary>
    Private Function GetCurrentViewControl() As Control
        Dim lControl As System.Windows.Forms.Control
        Select Case Controller.CurrentView.ViewType
            Case SelUIViewType.FixValues
                If Controller.SearchIsActive Then
                    If Controller.CurrentHierarchy.IsFlatList Then
                        lControl = mViewFoundValues
                    Else
                        lControl = mViewFoundNodes
                    End If
                Else
                    If Controller.CurrentHierarchy.IsFlatList Then
                        lControl = mViewAllValues
                    Else
                        lControl = mViewAllNodes
                    End If
                End If
            Case SelUIViewType.Calendar
                If Controller.CurrentHierarchy.IsFlatList Then
                    lControl = mViewCalendar
                Else
                    lControl = mViewAllNodes
                End If
            Case Else
                lControl = Nothing
        End Select
        Return lControl
    End Function

    ''' <summary>
    ''' Re-lays out the search panel and has the controller resend the attribute contexts, which
    ''' reach the value helps through SearchAttrContextChanged.
    ''' </summary>
    Private Sub RefreshSearch()
        UpdateSearchPanel()
        Controller.RefreshSearchAttrContexts()
    End Sub

    ''' <summary>
    ''' Only runs when the current view supports search. For a flat list it fills all three combos
    ''' with the same attributes and preselects the controller's initial choice. Each SelectedItem
    ''' assignment raises SelectedIndexChanged, so the controller gets the attribute array three
    ''' times, complete only after the third. For a hierarchy it only refreshes the attribute
    ''' contexts.
    ''' </summary>
    Private Sub InitSearch()
        If Not Controller.CurrentView.SupportsSearch Then Exit Sub
		Dim lSearchAttribs() As SelUIAttribute
		Dim lAttribute As SelUIAttribute

        If Controller.CurrentHierarchy.IsFlatList Then
            For Each lAttribute In Controller.SearchAttributes
                cmbAttrib1.Items.Add(lAttribute)
                cmbAttrib2.Items.Add(lAttribute)
                cmbAttrib3.Items.Add(lAttribute)
            Next
            lSearchAttribs = Controller.GetInitialSearchAttributes()
            cmbAttrib1.SelectedItem = lSearchAttribs(0)
            cmbAttrib2.SelectedItem = lSearchAttribs(1)
            cmbAttrib3.SelectedItem = lSearchAttribs(2)
        Else
            Controller.RefreshSearchAttrContexts()
        End If
    End Sub

    ''' <summary>
    ''' Sets the search panel height: 0 when the view has no search, 21 when search is closed, and
    ''' 132 or 108 when it is open. The view container is then placed 3 pixels below the search
    ''' panel and stretched to 3 pixels above pnlBottom, so this must run after the search panel
    ''' height is final.
    ''' </summary>
    Private Sub UpdateSearchPanel()
        Dim lView As SelUIView
        lView = Controller.CurrentView
        If lView.SupportsSearch Then
            pnlSearch.Visible = True
            If Controller.SearchIsActive Then
                UpdateHierSearchPanel(Controller.CurrentHierarchy.IsFlatList)
            Else
                pnlSearch.Height = gcSearchPanelHeightInactive
            End If
        Else
            pnlSearch.Visible = False
            pnlSearch.Height = 0
        End If

        pnlViewContainer.Top = pnlSearch.Bottom + 3
        pnlViewContainer.Height = pnlBottom.Top - pnlViewContainer.Top - 3

        If Controller.SearchIsActive Then
            lnkToggleSearch.Text = SELTexts.HideSearch
            grpSearch.Visible = True
        Else
            lnkToggleSearch.Text = SELTexts.Search
            grpSearch.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' A flat list shows the three attribute combos and the second and third value helps, with the
    ''' start button under the third help. A hierarchy hides them and shows the hierarchy-node and
    ''' parent-node fields instead, with the button under the second help. The group box is 18
    ''' pixels shorter than the panel: 114 for a flat list and 90 for a hierarchy.
    ''' </summary>
    Private Sub UpdateHierSearchPanel(ByVal iIsFlatList As Boolean)
        Dim lIsVisible As Boolean = iIsFlatList

        If iIsFlatList Then
            btnStartSearch.Top = mValueHelp3.Top + mValueHelp3.Height + 3
            pnlSearch.Height = gcSearchPanelHeightActive
        Else
            btnStartSearch.Top = mValueHelp2.Top + mValueHelp2.Height + 3
            pnlSearch.Height = gcHierSearchPanelHeightActive
        End If
        grpSearch.Height = pnlSearch.Height - 18

        cmbAttrib1.Visible = lIsVisible
        cmbAttrib2.Visible = lIsVisible
        cmbAttrib3.Visible = lIsVisible
        mValueHelp2.Visible = lIsVisible
        mValueHelp3.Visible = lIsVisible

        lblHierNode.Visible = Not (lIsVisible)
        lblParentNode.Visible = Not (lIsVisible)
        cmdValueHelp.Visible = Not (lIsVisible)
		picValueHelp.Visible = Not (lIsVisible)
        edtParentNode.Visible = Not (lIsVisible)
    End Sub

    Private Sub UpdateDatePanel()
        ' Setting the picker raises ValueChanged when the date differs, and OnDateChanged then
        ' writes the same date back to the controller.
        dtpDate.Value = Controller.CurrentDate
        dtpDate.Enabled = Controller.DateEnabled
    End Sub

    ''' <summary>
    ''' Shows the bottom panel only when variable hierarchies are enabled. When active, the checkbox
    ''' shows whether the stored selection matches the current hierarchy. When inactive, the stored
    ''' selection and its text are cleared so the selector opens empty next time. The edit field,
    ''' button and picture follow the active state.
    ''' </summary>
    Private Sub UpdateVariableHierarchyPanel()
        pnlBottom.Visible = Controller.VariableHierarchyEnabled
        If Controller.VariableHierarchyActive Then
            'Update varhier manually in case of activating varhier via toolbar
            If Not mVarHierValues Is Nothing AndAlso mVarHierValues.Count > 0 Then
                ' Changing Checked raises CheckedChanged, which writes the value back to
                ' Controller.VariableHierarchyActive.
                chkVariableHierarchy.Checked = Controller.IsVarHierSameAsActiveHier(mVarHierValues(0), Controller.CurrentHierarchy)
            End If
        Else
            If Not mVarHierValues Is Nothing Then
                mVarHierValues.Clear()
            End If
            edtVarHierDisplay.Text = ""
        End If
        edtVarHierDisplay.Visible = Controller.VariableHierarchyActive
        btnVarHier.Visible = Controller.VariableHierarchyActive
        picVarHier.Visible = Controller.VariableHierarchyActive
    End Sub

    ''' <summary>
    ''' Runs on the control's thread through Invoke and reads the rows parked in pValues by the
    ''' loaded event.
    ''' </summary>
    Private Sub DisplayAllValues()
        mViewAllValues.DisplayRows(pValues)
    End Sub

    Private Sub DisplayFoundValues()
        mViewFoundValues.DisplayRows(pValues)
    End Sub

    Private Sub DisplayFoundNodes()
        mViewFoundNodes.DisplayRows(pValues)
    End Sub

    ''' <summary>
    ''' Index 0, 1 and 2 select the first, second and third search value help. Any other index is
    ''' ignored.
    ''' </summary>
    Private Sub DisplayAttrContext(ByVal pValue As ISelContext, ByVal pIndex As Integer)
        Select Case pIndex
            Case 0
                mValueHelp1.SelectorContext = pValue
            Case 1
                mValueHelp2.SelectorContext = pValue
            Case 2
                mValueHelp3.SelectorContext = pValue
        End Select
    End Sub

    ''' <summary>
    ''' Passes the parked nodes and the flag saying whether their children were already loaded.
    ''' </summary>
    Private Sub DisplayNodes()
        mViewAllNodes.DisplayNodes(pNodes, pChildNodesLoaded)
    End Sub

End Class
