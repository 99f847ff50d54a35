' A Windows Forms user control that shows a list of nodes (folders and objects) for an open/save
' dialog, with an optional search panel above it and an optional read-only properties pane beside
' it. A node table handed in through DisplayNodes or DisplaySearchResult is turned into list items
' tagged with their OSNodeData and filtered by the controller's selected sub-object type. User
' actions leave the control as the StartSearch, SelectionChanged and DblClickOnNode events, or go
' to the controller for sorting and folder renaming. mNodes, the sort fields and the mIsUpdating
' flag carry state between calls, and mIsUpdating suppresses selection events during rebuilds.
' Controller must be assigned before Reset, a node display or a search, since those read it, and
' the control is also the list's IComparer.
Imports System.Threading
Imports dramevel.bi.et.common.BExMsg
Imports dramevel.bi.et.common.BExObjects

Partial Friend Class OSDialogCtrl
    Implements System.Collections.IComparer

    ''' <summary>
    ''' Raised by the Search button with parameters built from the current search method; the search
    ''' itself is carried out by whoever handles the event.
    ''' </summary>
    Public Event StartSearch(ByVal piSearchParams As OSSearchParams)
    ''' <summary>
    ''' Raised with the tag of the first selected item, or Nothing when the selection is cleared;
    ''' not raised while mIsUpdating is set.
    ''' </summary>
    Public Event SelectionChanged(ByVal pNodeData As OSNodeData)
    ''' <summary>
    ''' Raised only when a node is selected at the time of the double click.
    ''' </summary>
    Public Event DblClickOnNode(ByVal pNodeData As OSNodeData)

    ''' <summary>
    ''' The values match the item indices of cbxSearchMethod: index 1 is read as Advanced, any other
    ''' index as Basic.
    ''' </summary>
    Private Enum OSSearchMethod As Integer
        Basic = 0
        Advanced = 1
    End Enum

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Init()
    End Sub

    ''' <summary>
    ''' Fixed width of the Last Changed column; ResizeColumns keeps it constant and gives the rest
    ''' of the list width to the other columns.
    ''' </summary>
    Private Const mcLastChangedColWidth As Integer = 110
    Private Const mcAllColsWidth As Integer = 460
    Private mController As OSDlgController
    Private mSearchViewEnabled As Boolean
    Private mPropViewEnabled As Boolean
    Private mView As OSListView
    Private mShowInfoProv As Boolean
    ''' <summary>
    ''' The node table shown last; UpdateDisplay and FilterNodesByObjectType rebuild or refresh from
    ''' it, so it must stay the table the list was built from.
    ''' </summary>
    Private mNodes As OSNodesTable
    ''' <summary>
    ''' Fraction of pnlNodeInfoArea's width given to the list while the properties pane is shown;
    ''' the splitter updates it so that later resizes keep the user's proportion.
    ''' </summary>
    Private mListWidthShare As Double = 0.5
    ''' <summary>
    ''' True only between MouseDown and MouseUp on the splitter, so mouse moves without a pressed
    ''' button do not resize.
    ''' </summary>
    Private mSplitterMove As Boolean = False
    ''' <summary>
    ''' The sort applied last; UpdateSorting compares against these two fields to skip a re-sort
    ''' when nothing changed.
    ''' </summary>
    Private mSortBy As OSNodeDataComponent
    Private mSortOrder As SortOrder
    Private mCurSearchMethod As OSSearchMethod
    ''' <summary>
    ''' Set while the code itself changes the list's items or selection, so that
    ''' mListView_SelectedIndexChanged does not report those changes as user selections.
    ''' </summary>
    Private mIsUpdating As Boolean

    Public Property Controller() As OSDlgController
        Get
            Return Me.mController
        End Get
        Set(ByVal Value As OSDlgController)
            mController = Value
        End Set
    End Property

    ''' <summary>
    ''' CheckStartButtonEnabling runs first, then the panel is shown or hidden and the node pane is
    ''' moved up or down to fill the freed space.
    ''' </summary>
    Public Sub EnableSearchView(ByVal pEnabled As Boolean)
        CheckStartButtonEnabling()

        mSearchViewEnabled = pEnabled
        If mSearchViewEnabled = True Then
            mSearchPanel.Visible = True
        Else
            mSearchPanel.Visible = False
        End If
        ResizeNodesPane()
    End Sub

    ''' <summary>
    ''' In Basic mode the whole search string is selected before focusing, so typing replaces the
    ''' previous text.
    ''' </summary>
    Public Sub FocusSearchInputField()
        If mCurSearchMethod = OSSearchMethod.Advanced Then
            If Me.mSearchOptions.Visible Then Me.mSearchOptions.Focus()
        Else
            With Me.edtSearchString
                If .Visible Then
                    .SelectionStart = 0
                    .SelectionLength = .Text.Length
                    .Focus()
                End If
            End With
        End If
    End Sub

    Public Sub FocusNodes()
        If Me.mListView.Visible Then Me.mListView.Focus()
    End Sub

    ''' <summary>
    ''' A Nothing result means no search has run yet, so the hint asking for search criteria is
    ''' shown instead of an empty result.
    ''' </summary>
    Public Sub DisplaySearchResult(ByVal piSearchResult As OSNodesTable)
        If piSearchResult Is Nothing Then
            DisplayInitialSearchState()
        Else
            DisplayNodes(piSearchResult)
        End If
    End Sub

    ''' <summary>
    ''' Picks the two- or three-column layout and resizes it to the current list width; it must also
    ''' be called after Reset, because ListView.Clear removes the columns as well as the items.
    ''' </summary>
    Public Sub ShowAttribute(ByVal pShow As Boolean)
        mShowInfoProv = pShow
        ' Create columns
        Me.AddColumns()
        ' Set column with
        Me.ResizeColumns()
    End Sub

    Public Sub SetContextMenu(ByVal pContextMenu As System.Windows.Forms.ContextMenu)
        mListView.ContextMenu = pContextMenu
    End Sub

    ''' <summary>
    ''' Returns the control to Basic search with no sort and no nodes; the flag around Clear keeps
    ''' the emptying of the list from raising SelectionChanged.
    ''' </summary>
    Public Sub Reset()
        mCurSearchMethod = OSSearchMethod.Basic
        mSortBy = OSNodeDataComponent.None
        mSortOrder = SortOrder.None
        mNodes = Nothing
        mIsUpdating = True
        mListView.Clear()
        mIsUpdating = False
        InitSearchView()
        EnableSearchView(False)
        UpdatePropertiesPaneDisplay()
        UpdatePropertiesDisplay(Nothing, Nothing)
        mListView.LabelEdit = False
        mListView.FullRowSelect = True
    End Sub


    Public Property NodeEdit() As Boolean
        Get
            Return mListView.LabelEdit
        End Get
        Set(ByVal Value As Boolean)
            mListView.LabelEdit = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts an in-place edit only when the given node is the one currently selected, compared by
    ''' reference; editing also needs NodeEdit to be True.
    ''' </summary>
    Public Sub StartNodeEdit(ByVal piNodeData As OSNodeData)
        If piNodeData Is Nothing Then Exit Sub
        If Not SelectedNode() Is piNodeData Then Exit Sub

        Dim lLvItem As ListViewItem = SelectedListItem()
        If lLvItem Is Nothing Then Exit Sub
        lLvItem.BeginEdit()
    End Sub

    ''' <summary>
    ''' The setter locks on the control, the same lock DisplayNodes holds while it swaps cursors;
    ''' Monitor locks are reentrant, so setting Cursor inside DisplayNodes on the same thread does
    ''' not block.
    ''' </summary>
    Public Overrides Property Cursor() As Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As Cursor)
            SyncLock Me
                MyBase.Cursor = Value
            End SyncLock
        End Set
    End Property

#Region "delayed methods for inter-thread calls from listener"

    Private Delegate Sub UIUpdateMethod()

#End Region

#Region "UI Events"

    ''' <summary>
    ''' Keeps the column widths fitted to the list whenever the list is resized, including when the
    ''' splitter or the properties pane changes its width.
    ''' </summary>
    Private Sub mListView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles mListView.Resize
        Me.ResizeColumns()
    End Sub

    Private Sub pnlNodeInfoArea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlNodeInfoArea.Resize
        UpdatePropertiesPaneDisplay()
    End Sub

#End Region

#Region "Properties Pane"

    ''' <summary>
    ''' With properties shown, the list takes mListWidthShare of the area's width: for an area 600
    ''' wide and a share of 0.5 the list is 300 wide and the pane gets the remaining 300.
    ''' Convert.ToInt16 rounds to the nearest integer and throws OverflowException above 32767.
    ''' </summary>
    Public Sub UpdatePropertiesPaneDisplay()
        Me.pnlNodeInfoArea.SuspendLayout()
        Me.txtProps.ReadOnly = True
        If Not mController Is Nothing AndAlso mController.ShowProperties Then
            Me.mListView.Width = CInt(Convert.ToInt16(Me.pnlNodeInfoArea.Width * mListWidthShare))
            Me.pnlPropArea.Visible = True
        Else
            Me.mListView.Width = Me.pnlNodeInfoArea.Width
            Me.pnlPropArea.Visible = False
        End If
        Me.RealignPropArea()
        Me.pnlNodeInfoArea.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Puts the properties pane directly to the right of the list and lets it fill the rest of the
    ''' area's width.
    ''' </summary>
    Private Sub RealignPropArea()
        Me.pnlPropArea.Left = Me.mListView.Width
        Me.pnlPropArea.Width = Me.pnlNodeInfoArea.Width - Me.pnlPropArea.Left
    End Sub

#End Region

#Region "Nodes List"

    ''' <summary>
    ''' Matches by reference against the item tags, so only the same OSNodeData instance that was
    ''' displayed is found.
    ''' </summary>
    Private Function FindNodeListItem(ByVal piNodeData As OSNodeData) As ListViewItem
        If piNodeData Is Nothing Then Return Nothing

        Dim lLvItem As ListViewItem
        For Each lLvItem In Me.mListView.Items
            If piNodeData Is lLvItem.Tag Then Return lLvItem
        Next
        Return Nothing
    End Function

    Private Sub ClearSelection()
        Dim lLvItem As ListViewItem
        For Each lLvItem In Me.mListView.SelectedItems
            lLvItem.Selected = False
        Next
    End Sub

    ''' <summary>
    ''' Nothing clears the selection; a node not found in the list changes nothing. MultiSelect is
    ''' off, so selecting an item deselects any other.
    ''' </summary>
    Public Sub SelectNode(ByVal piNode As OSNodeData)
        If piNode Is Nothing Then
            ClearSelection()
        Else
            Dim lLvItem As ListViewItem = FindNodeListItem(piNode)
            If Not lLvItem Is Nothing Then
                If Not lLvItem.Selected Then lLvItem.Selected = True
            End If
        End If
    End Sub

    Public Sub SelectFirstItem()
        If Me.mListView.Items.Count = 0 Then Exit Sub
        Me.mListView.Items.Item(0).Selected = True
    End Sub

    Public Sub UnselectAllItems()
        If Me.mListView.Items.Count = 0 Then Exit Sub
        If Me.mListView.SelectedItems.Count = 0 Then Exit Sub
        Dim lLvItem As ListViewItem
        For Each lLvItem In Me.mListView.SelectedItems
            lLvItem.Selected = False
        Next
    End Sub

    ''' <summary>
    ''' Matches with IsEqual, not by reference. When no item matches, the loop ends with i equal to
    ''' Count + 1, so the final check skips the removal.
    ''' </summary>
    Public Sub DeleteNode(ByVal pNodeData As OSNodeData)
        Dim lNodeData As OSNodeData
        Dim i As Integer
        Dim lLvItem As ListViewItem
        For i = 1 To Me.mListView.Items.Count
            lLvItem = Me.mListView.Items.Item(i - 1)
            lNodeData = lLvItem.Tag
            If lNodeData.IsEqual(pNodeData) Then Exit For
        Next
        If i <= Me.mListView.Items.Count Then Me.mListView.Items.RemoveAt(i - 1)
    End Sub

    ''' <summary>
    ''' An added node replaces the lone "No Objects Found." placeholder; the busy and initial-search
    ''' hints are not recognised by IsNothingFoundItem and stay in the list.
    ''' </summary>
    Public Sub InsertNode(ByVal pNodeData As OSNodeData, Optional ByVal piEditLabel As Boolean = False)
        If Me.mListView.Items.Count = 1 AndAlso _
            Me.IsNothingFoundItem(Me.mListView.Items.Item(0)) Then Me.mListView.Items.Clear()
        Dim lLvItem As ListViewItem = CreateListViewItemFromNodeData(pNodeData)
        Me.mListView.Items.Add(lLvItem)
        ' Selects the new item before editing it, because AfterLabelEdit renames whichever node is
        ' selected.
        If piEditLabel Then
            lLvItem.Selected = True
            lLvItem.BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' Changes only the name column of the first item whose tag is this same instance; the other
    ''' columns keep their text.
    ''' </summary>
    Public Sub UpdateNodeText(ByVal piNodeData As OSNodeData)
        Dim lItem As ListViewItem
        For Each lItem In Me.mListView.Items
            If lItem.Tag Is piNodeData Then
                lItem.Text = OSGlobal.GetNodeDisplayText(piNodeData, OSNodeDataComponent.ObjectSelf, mController.CurrentDisplay)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows a wait cursor while the list is rebuilt and then puts back the cursor that was active
    ''' before.
    ''' </summary>
    Public Sub DisplayNodes(ByVal piNodes As OSNodesTable)
        SyncLock Me
            Dim lStart As Integer = System.Environment.TickCount
            Dim lCursor As Cursor = Me.Cursor
            Me.Cursor = Cursors.WaitCursor
            UpdateNodesDisplay(piNodes)
            Me.Cursor = lCursor
            Dim lSecs As Double = (System.Environment.TickCount - lStart) / 1000
        End SyncLock
    End Sub

    ''' <summary>
    ''' Replaces the list with a single untagged item without an icon to show that loading is in
    ''' progress.
    ''' </summary>
    Public Sub DisplayBusyState()
        ClearList()
        Dim lLvItem As New ListViewItem
        With lLvItem
            .Text = OSGlobal.TextPool("018", "Please wait, data is being loaded ...")
            .ImageIndex = -1
        End With
        mListView.Items.Add(lLvItem)
    End Sub

    Private Sub DisplayInitialSearchState()
        ClearList()
        Dim lLvItem As New ListViewItem
        With lLvItem
            ' The &1 marker in the text is filled with the Search button's caption, so the hint
            ' names the button the user actually sees.
            .Text = OSGlobal.TextPool("107", "Enter search criteria above and press '&1'", New String() {btnStartSearch.Text})
            .ImageIndex = -1
        End With
        mListView.Items.Add(lLvItem)
    End Sub

    ''' <summary>
    ''' An empty search string is read as an advanced search. The method is switched before the
    ''' fields are filled, because switching runs EnableCurrentSearchMethod, which clears the search
    ''' string or resets the options.
    ''' </summary>
    Public Sub DisplaySearchParams(ByVal piSearchParams As OSSearchParams)
        If piSearchParams Is Nothing Then
            edtSearchString.Text = String.Empty
            ' With no parameters, the checkboxes follow the current display mode, as set by
            ' UpdateSearchFlags.
            UpdateSearchFlags()
            mSearchOptions.SelectedOptions = Nothing
        Else
            If piSearchParams.SearchString = "" Then
                CurrentSearchMethod = OSSearchMethod.Advanced
            Else
                CurrentSearchMethod = OSSearchMethod.Basic
            End If
            edtSearchString.Text = piSearchParams.SearchString
            chkSearchKey.Checked = piSearchParams.SearchInKey
            chkSearchDescription.Checked = piSearchParams.SearchInText
            mSearchOptions.SelectedOptions = piSearchParams.SearchOptions
        End If
    End Sub

    Private Sub mListView_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mListView.SelectedIndexChanged
        If mIsUpdating Then Exit Sub

        If Me.mListView.SelectedItems.Count = 0 Then
            RaiseEvent SelectionChanged(Nothing)
        Else
            Dim lLvItem As ListViewItem = Me.mListView.SelectedItems(0)
            RaiseEvent SelectionChanged(lLvItem.Tag)
        End If
    End Sub

    Private Sub mListView_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles mListView.DoubleClick
        Dim lNodeData As OSNodeData = SelectedNode()
        If lNodeData Is Nothing Then Exit Sub
        RaiseEvent DblClickOnNode(lNodeData)
    End Sub

    ''' <summary>
    ''' Clicking the column that is already sorted toggles Ascending and Descending; a different
    ''' column, or a list that is not sorted, starts Ascending. The choice goes to the controller,
    ''' and UpdateSorting is the method here that stores and applies a sort.
    ''' </summary>
    Private Sub mListView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles mListView.ColumnClick
        Dim lSortBy As OSNodeDataComponent = GetSortByFromColIndex(e.Column)
        Dim lSortOrder As SortOrder
        If lSortBy = Me.mSortBy Then
            Select Case Me.mListView.Sorting
                Case SortOrder.None, SortOrder.Descending
                    lSortOrder = SortOrder.Ascending
                Case SortOrder.Ascending
                    lSortOrder = SortOrder.Descending
            End Select
        Else
            lSortOrder = SortOrder.Ascending
        End If
        mController.ChangeCurrentViewSorting(lSortBy, lSortOrder)
    End Sub

    ''' <summary>
    ''' Full-row select is turned off while an item is being edited, and AfterLabelEdit turns it
    ''' back on.
    ''' </summary>
    Private Sub mListView_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles mListView.BeforeLabelEdit
        ' Make it editable:
        Me.mListView.FullRowSelect = False
    End Sub

    Private Sub mListView_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles mListView.AfterLabelEdit
        Dim lMsg As String
        Dim peMsgList As BExMessages = Nothing
        ' Make it non-editable:
        Me.mListView.FullRowSelect = True
        ' Under Mono the button-up of the right click that opened the context menu reaches the
        ' list after the menu's new folder was selected, and clears the selection; the edited
        ' item is selected again, as the code below renames the selected node.
        Me.mListView.Items(e.Item).Selected = True
        ' VB compares Nothing equal to "", so an edit that is cancelled or left empty also exits
        ' here without renaming.
        If e.Label = "" Then Exit Sub
        'If label unchanged, do nothing
        If e.Label = SelectedNode.Text Then Exit Sub

        ' On failure, the controller's messages are shown through the parent form, which must be
        ' an OSDialogForm, and CancelEdit puts the old label back.
        If Not CmdRenameSelectedFolder(e.Label, peMsgList) Then
            lMsg = OSGlobal.TextPool("106", "Folder could not be renamed.")
            CType(Me.ParentForm, OSDialogForm).HandleMessages(peMsgList, lMsg)
            e.CancelEdit = True
        End If
    End Sub

    ''' <summary>
    ''' The object types to search are every selectable sub-object type when "all" is selected,
    ''' otherwise just the selected one. Advanced searches pass the selected options; basic searches
    ''' pass the string and the two checkbox flags.
    ''' </summary>
    Private Sub btnStartSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartSearch.Click
        Dim lObjTypes() As BExObjectType
        Dim lSearchParams As OSSearchParams
        If mController.SelectedSubObjTypeIsAll Then
            lObjTypes = mController.Context.SelectableSubObjectTypes
        Else
            lObjTypes = New BExObjectType() {mController.SelectedSubObjType}
        End If
        If mCurSearchMethod = OSSearchMethod.Advanced Then
            lSearchParams = New OSSearchParams(lObjTypes, mSearchOptions.SelectedOptions)
        Else
            lSearchParams = New OSSearchParams(lObjTypes, edtSearchString.Text, chkSearchKey.Checked, chkSearchDescription.Checked)
        End If
        RaiseEvent StartSearch(lSearchParams)
    End Sub

    ''' <summary>
    ''' Making Search the form's accept button once the user types lets Enter start the search.
    ''' </summary>
    Private Sub edtSearchString_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtSearchString.TextChanged
        ' disable Start Search button accordingly
        CheckStartButtonEnabling()
        Me.ParentForm.AcceptButton = btnStartSearch
    End Sub

    ' method to set start button enablement according to currently set checkboxes in the search form
    Private Sub chkSearchKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSearchKey.Click
        ' disable Start Search button accordingly
        CheckStartButtonEnabling()
    End Sub

    Private Sub chkSearchDescription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSearchDescription.Click
        ' disable Start Search button accordingly
        CheckStartButtonEnabling()
    End Sub

    ''' <summary>
    ''' The raised border shows that a drag is in progress; MouseUp removes it.
    ''' </summary>
    Private Sub splSplitter_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles splSplitter.MouseDown
        mSplitterMove = True
        Me.splSplitter.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub splSplitter_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles splSplitter.MouseUp
        mSplitterMove = False
        Me.splSplitter.BorderStyle = BorderStyle.None
    End Sub

    ''' <summary>
    ''' e.X is measured from the splitter itself, so it is the drag distance: a list 300 wide
    ''' dragged by 20 becomes 320, and in an area 600 wide the stored share becomes about 0.533.
    ''' </summary>
    Private Sub splSplitter_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles splSplitter.MouseMove
        If mSplitterMove AndAlso e.X <> 0 Then
            Me.mListView.Width = Me.mListView.Width + e.X
            mListWidthShare = CDbl(Me.mListView.Width) / CDbl(Me.pnlNodeInfoArea.Width)
            Me.RealignPropArea()
        End If
    End Sub

    ''' <summary>
    ''' Assigning the property runs its setter, which skips the work when the method has not
    ''' changed.
    ''' </summary>
    Private Sub cbxSearchMethod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxSearchMethod.SelectedIndexChanged
        If Me.cbxSearchMethod.SelectedIndex = 1 Then
            CurrentSearchMethod = OSSearchMethod.Advanced
        Else
            CurrentSearchMethod = OSSearchMethod.Basic
        End If
    End Sub

    ''' <summary>
    ''' Changing the advanced options re-evaluates the Search button and, as typing does, makes
    ''' Search the accept button.
    ''' </summary>
    Private Sub mSearchOptions_OptionsChanged() Handles mSearchOptions.OptionsChanged
        ' disable Start Search button accordingly
        CheckStartButtonEnabling()
        Me.ParentForm.AcceptButton = btnStartSearch
    End Sub

#End Region

#Region "Init"

    ''' <summary>
    ''' Called once from the constructor after the designer setup. It makes the control the list's
    ''' comparer, applies the shared small icons, sets single selection in Details view and loads
    ''' the localized captions.
    ''' </summary>
    Private Sub Init()
        Me.mListView.SmallImageList = dramevel.bi.et.common.BExSharedImageList.SmallImageList
        Me.mListView.ListViewItemSorter = Me
        mSearchViewEnabled = False
        mPropViewEnabled = False
        mCurSearchMethod = OSSearchMethod.Basic
        mView = OSListView.Details
        mShowInfoProv = False
        With mListView
            EnableSearchView(False)
            .View = View.Details
            .MultiSelect = False
            .HideSelection = False
        End With
        pnlNodeInfoArea.Anchor = (AnchorStyles.Bottom + AnchorStyles.Left + AnchorStyles.Right + AnchorStyles.Top)
        mSortBy = OSNodeDataComponent.None
        mSortOrder = SortOrder.None
        lblSearchMethod.Text = OSGlobal.TextPool("083", "Search Method")
        btnStartSearch.Text = OSGlobal.TextPool("051", "Search")
        chkSearchDescription.Text = OSGlobal.TextPool("086", "Search in Description")
        chkSearchKey.Text = OSGlobal.TextPool("087", "Search in Technical Name")
        Me.edtSearchString.AccessibleName = OSGlobal.TextPool("108", "Search String")
        Me.txtProps.AccessibleName = OSGlobal.TextPool("109", "Properties")
        Me.txtProps.ReadOnly = True
    End Sub

#End Region

#Region "Properties List"

    ''' <summary>
    ''' Builds one line per parameter, using its Text as label or its Key when Text is empty, and
    ''' skips parameters that have neither. A colon is added only when the label does not already
    ''' end with one: "Owner " becomes "Owner: value", while "Type:" becomes "Type: value".
    ''' </summary>
    Private Function GetPropertiesString(ByVal piProps As OSParameterList) As String
        Dim lProp As OSParameter
        Dim propText As String = ""
        For Each lProp In piProps
            If lProp.Text <> "" OrElse lProp.Key <> "" Then
                If lProp.Text <> "" Then
                    propText &= lProp.Text.TrimEnd()
                ElseIf lProp.Key <> "" Then
                    propText &= lProp.Key.TrimEnd()
                End If
                If propText.Substring(propText.Length - 1, 1) <> ":" Then
                    propText &= ":"
                End If
                propText &= " " & lProp.Value & vbCrLf
            End If
        Next lProp
        Return propText
    End Function

    ''' <summary>
    ''' Custom properties appear only after general properties, separated by a blank line; with no
    ''' general properties the pane is left empty.
    ''' </summary>
    Public Sub UpdatePropertiesDisplay(ByVal piGeneralProps As OSParameterList, ByVal piCustomProps As OSParameterList)
        'If no general properties exist, but custom properties:
        'Treat the same as if no custom properties exist.
        Dim propText As String
        If piGeneralProps Is Nothing OrElse piGeneralProps.Count = 0 Then
            propText = ""
        Else
            propText = OSGlobal.TextPool("081", "Properties:") & vbCrLf & vbCrLf
            propText &= GetPropertiesString(piGeneralProps)
            If Not piCustomProps Is Nothing AndAlso piCustomProps.Count > 0 Then
                propText &= vbCrLf & GetPropertiesString(piCustomProps)
            End If
        End If
        txtProps.Text = propText
    End Sub

#End Region

#Region "Update with new node data"

    ''' <summary>
    ''' Refreshes the texts of the existing items in place, keeping items and selection, then sorts
    ''' again because the sort compares the new texts.
    ''' </summary>
    Public Sub UpdateDisplay()
        UpdateNodesDisplay(mNodes, False)
        PerformSorting()
    End Sub

    ''' <summary>
    ''' Folders always pass the filter, and objects pass only when they match the selected
    ''' sub-object type. A Nothing or empty table yields an empty array, which UpdateNodesDisplay
    ''' answers with the "No Objects Found." item.
    ''' </summary>
    Private Function Nodes2Items(ByVal piNodes As OSNodesTable) As ListViewItem()
        If piNodes Is Nothing OrElse piNodes.Count = 0 Then Return (New ListViewItem() {})
        Dim lObjArray As New ArrayList(piNodes.Count)
        Dim lLvItem As ListViewItem
        Dim lNodeData As OSNodeData
        For Each lNodeData In piNodes
            If MatchesCurrentSubObjType(lNodeData) Then
                lLvItem = CreateListViewItemFromNodeData(lNodeData)
                lObjArray.Add(lLvItem)
            End If
        Next
        ' The array is sized from the items that passed the filter, not from the table's count, so
        ' filtered-out nodes leave no empty slots.
        Dim lItems(lObjArray.Count - 1) As ListViewItem
        Dim i As Integer
        For i = 1 To lObjArray.Count
            lItems.SetValue(lObjArray.Item(i - 1), i - 1)
        Next
        Return lItems
    End Function

    ''' <summary>
    ''' A table other than mNodes always causes a full rebuild and becomes the new mNodes. For the
    ''' same table, piClearNodes = False only refreshes item texts. The first item is selected only
    ''' when piClearNodes is True, and because mIsUpdating is set that selection raises no
    ''' SelectionChanged.
    ''' </summary>
    Private Sub UpdateNodesDisplay(ByVal piNodes As OSNodesTable, Optional ByVal piClearNodes As Boolean = True)
        Dim lClear As Boolean
        If piNodes Is mNodes Then
            lClear = piClearNodes
        Else
            mNodes = piNodes
            lClear = True
        End If
        mIsUpdating = True
        mListView.BeginUpdate()
        If lClear Then
            ClearList()
            Dim lItems() As ListViewItem = Nodes2Items(mNodes)
            If lItems.Length > 0 Then
                mListView.Items.AddRange(lItems)
            Else
                Dim lLvItem As ListViewItem = CreateNothingFoundItem()
                mListView.Items.Add(lLvItem)
            End If
        Else
            Dim lLvItem As ListViewItem
            For Each lLvItem In mListView.Items
                UpdateListViewItem(lLvItem)
            Next
        End If
        If piClearNodes AndAlso mListView.Items.Count > 0 Then
            Dim lLvItem As ListViewItem = mListView.Items(0)
            lLvItem.Selected = True
        End If
        mListView.EndUpdate()
        mIsUpdating = False
    End Sub

    ''' <summary>
    ''' Returns True for every folder. For other nodes, a selected sub-object type of Undefined
    ''' means no filter, and otherwise the node's type must be equal to it.
    ''' </summary>
    Private Function MatchesCurrentSubObjType(ByVal piNodeData As OSNodeData) As Boolean
        Dim lNodeData As OSNodeData = piNodeData
        If lNodeData.IsFolder Then Return True
        If mController.SelectedSubObjType = BExObjectType.Undefined OrElse lNodeData.ObjType = mController.SelectedSubObjType Then Return True
        Return False
    End Function

    Private Function CreateNothingFoundItem() As ListViewItem
        Dim lLvItem As New ListViewItem
        With lLvItem
            .Text = OSGlobal.TextPool("019", "No Objects Found.")
            .ImageIndex = -1
            .Tag = Nothing
        End With
        Return lLvItem
    End Function

    ''' <summary>
    ''' The placeholder is recognised by three things together: no tag, no icon and the localized
    ''' "No Objects Found." text. The other untagged hint items have different texts and are not
    ''' matched.
    ''' </summary>
    Private Function IsNothingFoundItem(ByVal piLVItem As ListViewItem) As Boolean
        If piLVItem Is Nothing Then Return False
        If piLVItem.Tag Is Nothing AndAlso _
            piLVItem.ImageIndex = -1 AndAlso _
            piLVItem.Text = OSGlobal.TextPool("019", "No Objects Found.") Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Folders with a defined object type get that type's folder icon, folders without one get the
    ''' plain folder icon, and objects get their type's icon. One empty subitem is added per extra
    ''' column, so the item has subitems 0 to 2 when the object type has an attribute and 0 to 1
    ''' otherwise.
    ''' </summary>
    Private Function CreateListViewItemFromNodeData(ByVal pNodeData As OSNodeData) As ListViewItem
        Dim lLvItem As New ListViewItem

        With lLvItem
            If pNodeData.IsFolder Then
                If pNodeData.ObjType <> BExObjectType.Undefined Then
                    'Afo Folder.
                    .ImageIndex = OSGlobal.GetFolderObjectLocalImageIndex(pNodeData.ObjType)
                Else
                    'BW Folder.
                    'Always the standard folder symbol.
                    .ImageIndex = dramevel.bi.et.common.BExSharedImageList.BExImage.OT_FOLDER
                End If
            Else
                'Object.
                .ImageIndex = OSGlobal.GetObjectTypeLocalImageIndex(pNodeData.ObjType)
            End If
            ' This must agree with the HasAttribute check in UpdateListViewItem, which writes to
            ' subitem 2 only when the attribute column exists.
            If mController.ObjTypeInfo.HasAttribute Then
                .SubItems.Add("")
            End If
            .SubItems.Add("")
            .Tag = pNodeData
        End With
        'Item text is set in UpdateListViewItem.
        UpdateListViewItem(lLvItem)
        Return lLvItem
    End Function

    ''' <summary>
    ''' Untagged placeholder items are left alone. The name text and the other column texts are
    ''' taken from the controller's current display mode, so calling this again after that mode
    ''' changes refreshes the item.
    ''' </summary>
    Private Sub UpdateListViewItem(ByVal piViewItem As ListViewItem)
        Dim lNodeData As OSNodeData = piViewItem.Tag
        If lNodeData Is Nothing Then Exit Sub
        With piViewItem
            .Text = OSGlobal.GetNodeDisplayText(lNodeData, OSNodeDataComponent.ObjectSelf, mController.CurrentDisplay)
            If mController.ObjTypeInfo.HasAttribute Then
                .SubItems.Item(1).Text = OSGlobal.GetNodeDisplayText(lNodeData, OSNodeDataComponent.Attribute, mController.CurrentDisplay)
                .SubItems.Item(2).Text = OSGlobal.GetNodeDisplayText(lNodeData, OSNodeDataComponent.LastChanged, mController.CurrentDisplay)
            Else
                .SubItems.Item(1).Text = OSGlobal.GetNodeDisplayText(lNodeData, OSNodeDataComponent.LastChanged, mController.CurrentDisplay)
            End If
        End With
    End Sub

    Public Sub UpdateSearchAttributes()
        mSearchOptions.SetAttributes(mController.CurrentSearchAttributes)
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the same node table so that the current sub-object type filter is
    ''' applied again.
    ''' </summary>
    Public Sub FilterNodesByObjectType()
        UpdateNodesDisplay(mNodes)
    End Sub

#End Region

#Region "Search"

    ''' <summary>
    ''' The advanced panel is placed 18 pixels below the search string box, and the basic panel is
    ''' laid over it at the same position and width, so only one occupies that spot at a time. The
    ''' second method appears in the combo box only when the object type supports advanced search,
    ''' and the combo box is enabled only when there is something to choose.
    ''' </summary>
    Private Sub InitSearchView()
        Me.pnlAdvancedSearch.Top = Me.edtSearchString.Top + Me.edtSearchString.Height + 18
        With Me.pnlBasicSearch
            .Top = Me.pnlAdvancedSearch.Top
            .Width = Me.pnlAdvancedSearch.Width
        End With
        mCurSearchMethod = OSSearchMethod.Basic
        If mController.ObjTypeInfo(mController.Context.ObjectType).HasTechName Then
            Me.chkSearchKey.Visible = True
            Me.chkSearchKey.Enabled = True
            Me.chkSearchDescription.Enabled = True
        Else
            Me.chkSearchKey.Visible = False
            Me.chkSearchKey.Enabled = False
            Me.chkSearchDescription.Enabled = False
        End If
        With Me.cbxSearchMethod
            .Items.Clear()
            .Items.Add(OSGlobal.TextPool("084", "Search in Names"))
            If mController.ObjTypeInfo.SupportsAdvancedSearch Then
                .Items.Add(OSGlobal.TextPool("085", "Extended Search in Attributes"))
                Me.mSearchOptions.Init(OSSearchOptions.All)
                Me.mSearchOptions.SetAttributes(mController.CurrentSearchAttributes)
                Me.pnlAdvancedSearch.Height = Me.mSearchOptions.Height
            End If
            ' mCurSearchMethod is already Basic here, so the SelectedIndexChanged this may raise
            ' makes the property setter exit; EnableCurrentSearchMethod is therefore called
            ' directly below to lay out the panels.
            .SelectedIndex = 0
            .Enabled = (.Items.Count > 1)
        End With
        EnableCurrentSearchMethod()
        CheckStartButtonEnabling()
    End Sub

    ''' <summary>
    ''' With technical names available: TextOnly display checks only the description, KeyOnly checks
    ''' only the key, and any other display checks both. Without technical names only the
    ''' description is checked.
    ''' </summary>
    Private Sub UpdateSearchFlags()
        If mController.ObjTypeInfo(mController.Context.ObjectType).HasTechName Then
            chkSearchKey.Checked = Not mController.CurrentDisplay = OSDisplayType.TextOnly
            chkSearchDescription.Checked = Not mController.CurrentDisplay = OSDisplayType.KeyOnly
        Else
            chkSearchKey.Checked = False
            chkSearchDescription.Checked = True
        End If
    End Sub

#End Region

#Region "Sorting"

    ''' <summary>
    ''' An unchanged sort is skipped, so the controller can call this repeatedly without sorting the
    ''' list each time.
    ''' </summary>
    Public Sub UpdateSorting(ByVal piSortBy As OSNodeDataComponent, ByVal piSortOrder As SortOrder)
        If mSortBy = piSortBy AndAlso mSortOrder = piSortOrder Then Exit Sub
        mSortBy = piSortBy
        mSortOrder = piSortOrder
        PerformSorting()
    End Sub

    ''' <summary>
    ''' Column 1 is Last Changed in the two-column layout and the attribute column in the
    ''' three-column layout; column 2 exists only in the three-column layout.
    ''' </summary>
    Private Function GetSortByFromColIndex(ByVal piColIndex As Integer) As OSNodeDataComponent
        Select Case piColIndex
            Case 0
                Return OSNodeDataComponent.ObjectSelf
            Case 1
                If Me.mListView.Columns.Count <= 2 Then
                    Return OSNodeDataComponent.LastChanged
                Else
                    Return OSNodeDataComponent.Attribute
                End If
            Case 2
                Return OSNodeDataComponent.LastChanged
        End Select
    End Function

    Private Function SelectedNode() As OSNodeData
        Dim lLvItem As ListViewItem = SelectedListItem()
        If lLvItem Is Nothing Then Return Nothing
        Return lLvItem.Tag
    End Function

    Private Function SelectedListItem() As ListViewItem
        If Me.mListView.SelectedItems.Count = 0 Then Return Nothing
        Return Me.mListView.SelectedItems(0)
    End Function

    ''' <summary>
    ''' With no sort field or no direction, the comparer is removed; otherwise the control itself
    ''' compares items and the list's Sorting carries the direction, which Compare reads. The flag
    ''' keeps re-sorting from raising SelectionChanged.
    ''' </summary>
    Private Sub PerformSorting()
        mIsUpdating = True
        If Me.mSortBy = OSNodeDataComponent.None Or Me.mSortOrder = SortOrder.None Then
            Me.mListView.ListViewItemSorter = Nothing
        Else
            Me.mListView.ListViewItemSorter = Me
            Me.mListView.Sorting = Me.mSortOrder
        End If
        Me.mListView.Sort()
        mIsUpdating = False
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' The setter does nothing when the value is unchanged. That matters because
    ''' EnableCurrentSearchMethod sets cbxSearchMethod.SelectedIndex, which raises the event that
    ''' assigns this property again.
    ''' </summary>
    Private Property CurrentSearchMethod() As OSSearchMethod
        Get
            Return mCurSearchMethod
        End Get
        Set(ByVal Value As OSSearchMethod)
            If Value = Me.mCurSearchMethod Then Exit Property
            mCurSearchMethod = Value
            EnableCurrentSearchMethod()
            CheckStartButtonEnabling()
        End Set
    End Property

    Private Sub ClearList()
        mListView.BeginUpdate()
        mListView.SelectedItems.Clear()
        mListView.Items.Clear()
        mListView.EndUpdate()
    End Sub

    ''' <summary>
    ''' Switching methods clears the state of the method being entered: Basic empties the search
    ''' string and Advanced resets the options. The bottom panel goes 6 pixels under the visible
    ''' panel, and the search panel ends 6 pixels under the bottom panel: a visible panel ending at
    ''' 60 puts the bottom panel at 66, and with a height of 30 the search panel becomes 102 high.
    ''' </summary>
    Private Sub EnableCurrentSearchMethod()
        Dim lSearchPanel As System.Windows.Forms.Panel
        If mCurSearchMethod = OSSearchMethod.Basic Then
            lSearchPanel = Me.pnlBasicSearch
            Me.edtSearchString.Text = ""
        Else
            lSearchPanel = Me.pnlAdvancedSearch
            Me.mSearchOptions.Reset()
        End If
        Me.pnlAdvancedSearch.Visible = (mCurSearchMethod = OSSearchMethod.Advanced)
        Me.pnlBasicSearch.Visible = Not Me.pnlAdvancedSearch.Visible
        Me.pnlBottomSearch.Top = lSearchPanel.Bottom + 6
        Me.mSearchPanel.Height = Me.pnlBottomSearch.Top + Me.pnlBottomSearch.Height + 6
        ResizeNodesPane()
        If CurrentSearchMethod = OSSearchMethod.Advanced Then
            Me.cbxSearchMethod.SelectedIndex = 1
        Else
            Me.cbxSearchMethod.SelectedIndex = 0
        End If
        UpdateSearchFlags()
        FocusSearchInputField()
    End Sub

    ''' <summary>
    ''' In Name order, folders always come before objects and same-kind items compare by text. In
    ''' Last Changed order, items whose date is initial come first and the others compare by date.
    ''' The sign is flipped for a descending sort, so then folders and initial dates come last.
    ''' </summary>
    Private Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim lLvItemX As ListViewItem = x
        Dim lLvItemY As ListViewItem = y
        Dim lNodeDataX As OSNodeData = lLvItemX.Tag
        Dim lNodeDataY As OSNodeData = lLvItemY.Tag
        Dim lCompare As Integer

        Select Case mSortBy
            Case OSNodeDataComponent.ObjectSelf
                'Folders first.
                If lNodeDataX.IsFolder = lNodeDataY.IsFolder Then
                    lCompare = lLvItemX.Text.CompareTo(lLvItemY.Text)
                ElseIf lNodeDataX.IsFolder And Not lNodeDataY.IsFolder Then
                    lCompare = -1
                Else
                    lCompare = 1
                End If
            Case OSNodeDataComponent.Attribute
                'the attributes (combined with texts) are in subitem 1
                lCompare = lLvItemX.SubItems(1).Text.CompareTo(lLvItemY.SubItems(1).Text)
            Case OSNodeDataComponent.LastChanged
                'Initial last changed date first. 
                If lNodeDataX.LastChangedIsInitial = lNodeDataY.LastChangedIsInitial Then
                    lCompare = lNodeDataX.LastChanged.CompareTo(lNodeDataY.LastChanged)
                ElseIf lNodeDataX.LastChangedIsInitial And Not lNodeDataY.LastChangedIsInitial Then
                    lCompare = -1
                Else
                    lCompare = 1
                End If
        End Select
        If mListView.Sorting = System.Windows.Forms.SortOrder.Descending Then
            lCompare = lCompare * (-1)
        End If
        Return lCompare
    End Function

#Region "Check Button Enabling"

    ' checks whether the Start Search button must be enabled or disabled 
    ' this depends on 
    '   a) the selected object type
    '   b) the selected search method
    '       a) for basic search:
    '               diasbled for empty search string and no search option active
    '               enabled for other cases
    '       b) for advanced search:
    '               enabled for selected objects, disabled otherwise
    Private Sub CheckStartButtonEnabling()

        If mCurSearchMethod = OSSearchMethod.Basic Then
            ' Basic search needs a non-empty string and at least one of the two checkboxes;
            ' advanced search needs at least one selected option.
            btnStartSearch.Enabled = edtSearchString.Text <> "" AndAlso (chkSearchDescription.Checked Or chkSearchKey.Checked)
        Else
            btnStartSearch.Enabled = mSearchOptions.SelectedOptions.Count > 0
        End If
    End Sub

#End Region

#Region "Resizing"

    ''' <summary>
    ''' Both layouts add up to 460 pixels: 210 + 140 + 110 with the Info Provider column, or 350 +
    ''' 110 without it.
    ''' </summary>
    Private Sub AddColumns()
        With Me.mListView.Columns
            .Clear()
            If mShowInfoProv Then
                .Add(OSGlobal.TextPool("068", "Name"), 210, HorizontalAlignment.Left)
                .Add(OSGlobal.TextPool("020", "Info Provider"), 140, HorizontalAlignment.Left)
                .Add(OSGlobal.TextPool("021", "Last Changed"), mcLastChangedColWidth, HorizontalAlignment.Left)
            Else
                .Add(OSGlobal.TextPool("068", "Name"), 350, HorizontalAlignment.Left)
                .Add(OSGlobal.TextPool("021", "Last Changed"), mcLastChangedColWidth, HorizontalAlignment.Left)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Last Changed keeps its fixed width, and the remaining width minus 6 pixels is split between
    ''' the first two columns in their current ratio. With 210 and 140 and a list 576 wide, 460
    ''' pixels remain, giving 276 and 184. The old total is read before either column changes, so
    ''' the second column's share is not thrown off by the first.
    ''' </summary>
    Private Sub ResizeColumns()
        Dim lOldColTotalWidth As Integer
        If Me.mListView.Columns.Count = 0 Then Exit Sub
        If Me.mShowInfoProv Then
            lOldColTotalWidth = Me.mListView.Columns.Item(0).Width + Me.mListView.Columns.Item(1).Width
            Me.mListView.Columns.Item(0).Width = CInt(Convert.ToInt16(((Me.mListView.Width - mcLastChangedColWidth - 6) * Me.mListView.Columns.Item(0).Width) / lOldColTotalWidth))
            Me.mListView.Columns.Item(1).Width = CInt(Convert.ToInt16(((Me.mListView.Width - mcLastChangedColWidth - 6) * Me.mListView.Columns.Item(1).Width) / lOldColTotalWidth))
            Me.mListView.Columns.Item(2).Width = mcLastChangedColWidth
        Else
            Me.mListView.Columns.Item(0).Width = Me.mListView.Width - 6 - mcLastChangedColWidth
            Me.mListView.Columns.Item(1).Width = mcLastChangedColWidth
        End If
    End Sub

    ''' <summary>
    ''' The node pane starts 6 pixels below the search panel when that panel is visible, or at the
    ''' top otherwise, and fills the rest of the control's height.
    ''' </summary>
    Private Sub ResizeNodesPane()
        With pnlNodeInfoArea
            If mSearchPanel.Visible Then
                .Top = mSearchPanel.Height + 6
            Else
                .Top = 0
            End If
            .Height = Me.Height - .Top
        End With
    End Sub

#End Region

#Region "Commands (random selection)"

    ''' <summary>
    ''' The controller renames whichever node is selected and fills peMsgList with any messages; the
    ''' Boolean tells the label-edit handler whether to keep the new label.
    ''' </summary>
    Private Function CmdRenameSelectedFolder(ByVal piNewName As String, ByRef peMsgList As BExMessages) As Boolean
        Return mController.RenameFolder(SelectedNode(), piNewName, peMsgList)
    End Function

#End Region

#End Region

End Class
