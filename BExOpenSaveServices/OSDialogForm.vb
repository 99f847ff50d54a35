' Implements a modal open/save dialog for objects that are browsed through folder views, a search
' view and an optional properties pane. A controller (mController) holds the current folder, view,
' selection, display mode and caches, and raises events that this form turns into refreshes of the
' path tree, path drop-down, view selector, commands and list control (mDialogCtrl). Some folder
' reads run in the background, and their notifications are marshalled back to the UI thread with
' Invoke. RunDialog must be called to set up the controller and fields before the form is shown;
' the caller then reads OpenResult, SaveResult or a rethrown exception.
Imports System.ComponentModel
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.BExMsg
Imports dramevel.bi.et.common.BExObjects

Partial Friend Class OSDialogForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below follow whichever controller is assigned;
    ''' assigning a new controller detaches handlers from the old one and attaches them to the new
    ''' one.
    ''' </summary>
    Private WithEvents mController As OSDlgController

    Private mWait As Boolean

    ''' <summary>
    ''' Filled by InitViewSelector with one entry per folder path, in the same order as the view
    ''' selector items.
    ''' </summary>
    Private mFolderIndex As Collection 'FolderIdent -> GroupViewItem-Index

    ''' <summary>
    ''' Reset to -1 ("no item selected") each time InitViewSelector rebuilds the view selector.
    ''' </summary>
    Private mLastSelectedViewIndex As Int32 = -1

    Private mView As OSListView = OSListView.Details
    ''' <summary>
    ''' Rebuilt from scratch on every UpdateGotoFolderContextMenu, so it only holds the menu items
    ''' currently in the Go to menu.
    ''' </summary>
    Private mGotoFolderMenuItemTags As Hashtable 'MenuItem -> OSFolderInfo

    Private mCurFolderID As String

    Private mDefaultTechName As String
    Private mDefaultText As String

    ''' <summary>
    ''' Set by btnOK_Click in Open mode and cleared by cancel; it stays Nothing unless the user
    ''' confirmed an object.
    ''' </summary>
    Private mOpenResult As OSOpenResult
    Private mSaveResult As OSSaveAsNewResult
    ''' <summary>
    ''' Holds the first fatal error captured while the dialog runs; RunDialog rethrows it after
    ''' ShowDialog returns.
    ''' </summary>
    Private mException As Exception

    ''' <summary>
    ''' While True, the TextChanged handlers of the name fields ignore edits, so text written by
    ''' code does not clear the controller's selection.
    ''' </summary>
    Private mSuppressNameChangeEvents As Boolean = False

    ''' <summary>
    ''' The delegate types below let worker-thread notifications run form methods on the UI thread
    ''' through Invoke.
    ''' </summary>
    Private Delegate Sub UIFatalErrorHandler(ByVal ex As Exception)

    Private Delegate Sub DelIndicateAsyncRequest(ByVal piPending As Boolean)

    Private Delegate Sub UIUpdateMethod()

    ''' <summary>
    ''' The wait cursor set here stays until OpenSaveForm_Load restores the default cursor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Wait Cursor 1.1.1:
        Me.Cursor = Cursors.WaitCursor


        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'F黦en Sie die Initialisierung nach dem InitializeComponent()-Aufruf hinzu.
        Init()
    End Sub


    ''' <summary>
    ''' A folder change affects the view selector, the path drop-down, the accessible description
    ''' and the path tree, so all four are refreshed together.
    ''' </summary>
    Private Sub mController_CurrentFolderChanged(ByVal sender As Object) Handles mController.CurrentFolderChanged
        UpdateViewSelector()
        UpdatePathDropDown()
        UpdateAccessibleFolderDescription()
        UpdatePathTreeView()
    End Sub

    ''' <summary>
    ''' The sort check marks in the context menu come from CurrentView, so UpdateCommands runs
    ''' before the list is re-sorted with the same values.
    ''' </summary>
    Private Sub mController_CurrentViewSortingChanged(ByVal sender As Object) Handles mController.CurrentViewSortingChanged
        'The context menu may have changed
        UpdateCommands()

        mDialogCtrl.UpdateSorting(mController.CurrentView.SortBy, mController.CurrentView.SortOrder)
    End Sub

    ''' <summary>
    ''' The display mode also decides how folder names read in the path drop-down and path tree,
    ''' because both use CurrentDisplay through GetNodeDisplayText.
    ''' </summary>
    Private Sub mController_DisplayChanged(ByVal sender As Object) Handles mController.DisplayChanged
        'The context menu may have changed
        UpdateCommands()

        UpdatePathDropDown()
        UpdatePathTreeView()

        mDialogCtrl.UpdateDisplay()
    End Sub

    ''' <summary>
    ''' Mirrors the controller's selection in the list, then recomputes which commands and buttons
    ''' are enabled for it.
    ''' </summary>
    Private Sub mController_SelectedNodeChanged(ByVal sender As Object) Handles mController.SelectedNodeChanged
        mDialogCtrl.SelectNode(mController.SelectedNode)
        'The context menu may have changed
        UpdateCommands()
        UpdateButtons()

        ' In Save mode, picking an existing object copies its names into the edit fields so that
        ' OK overwrites it. The suppression flag stops the TextChanged handlers from resetting
        ' SelectedNode to Nothing in response to these writes.
        If Me.Mode = OSMode.Save AndAlso SelectedNodeIsObject() Then
            mSuppressNameChangeEvents = True
            If mController.ObjTypeInfo(mController.SelectedNode.ObjType).HasTechName Then
                edtTechName.Text = mController.SelectedNode.TechName
            Else
                edtTechName.Text = ""
            End If
            edtDescription.Text = mController.SelectedNode.Text
            mSuppressNameChangeEvents = False
        End If
    End Sub

    Private Sub mController_SelectedSubObjTypeChanged(ByVal sender As Object) Handles mController.SelectedSubObjTypeChanged
        UpdateTypeDropDown()
        ' Filtering is skipped while an asynchronous read for the current view is pending, because
        ' the list does not yet hold that view's nodes.
        If Not mController.AsyncRequestIsPending(mController.CurrentView.ViewID) Then
            mDialogCtrl.FilterNodesByObjectType()
        End If
        mDialogCtrl.UpdateSearchAttributes()
    End Sub

    Private Sub mController_ShowPropertiesChanged(ByVal sender As Object) Handles mController.ShowPropertiesChanged
        'The context menu may have changed
        UpdateCommands()
        mDialogCtrl.UpdatePropertiesPaneDisplay()
    End Sub

    ''' <summary>
    ''' This notification may arrive off the UI thread. The handle check runs under the same lock
    ''' btnOK_Click takes, and Invoke then runs the update synchronously on the thread that owns the
    ''' form.
    ''' </summary>
    Private Sub mController_CurrentFolderNodesUpdated(ByVal sender As Object) Handles mController.CurrentFolderNodesUpdated
        Dim lCanInvoke As Boolean = False

        SyncLock Me
            If CheckCanInvoke() Then
                lCanInvoke = True
            End If
        End SyncLock

        If lCanInvoke = False Then
            Exit Sub
        End If

        Invoke(New UIUpdateMethod(AddressOf UpdateCurrentFolderNodesAsync))
    End Sub

    Private Sub mController_FolderPathsUpdated(ByVal sender As Object) Handles mController.FolderPathsUpdated

        UpdatePathTreeView()
        UpdatePathDropDown()
    End Sub

    ''' <summary>
    ''' Only the result for the currently selected node is applied. With no selection, only a result
    ''' with an empty ObjKey passes; with a selection, e.ObjKey must equal its ObjKeyInt. Example:
    ''' selection key "A" and result key "B" means the result is dropped.
    ''' </summary>
    Private Sub mController_PropertiesLoaded(ByVal sender As Object, ByVal e As OSCtrlEventArgsParamsLoaded) Handles mController.PropertiesLoaded
        'Bei Properties aktualisieren Object Key pr黤en; es kann ja sein, dass ein neueres Properties-Request beendet wurde,
        'als ein noch neueres gestartet.
        If mController.SelectedNode Is Nothing AndAlso e.ObjKey <> "" Then
            'Fr黦er war ein Obj selektiert, das in der Folder View war. Die Folder View wurde aber seither gewechselt.
            Exit Sub
        End If
        If Not mController.SelectedNode Is Nothing AndAlso e.ObjKey <> mController.SelectedNode.ObjKeyInt Then
            Exit Sub
        End If

        Dim summaryMsgText As String
        ' Messages are always passed on; the summary text is only set when loading failed.
        If e.HasError Then
            summaryMsgText = TextPool("123", "Error reading properties.")
        Else
            summaryMsgText = ""
        End If

        HandleMessages(e.Messages, summaryMsgText)

        mDialogCtrl.UpdatePropertiesDisplay(e.GeneralProperties, e.CustomProperties)
    End Sub

    ''' <summary>
    ''' Both async notifications switch the cursor and the refresh commands on the UI thread; the
    ''' Boolean argument says whether a read is now pending.
    ''' </summary>
    Private Sub mController_AsyncReadStarted(ByVal sender As Object) Handles mController.AsyncReadStarted
        If Not CheckCanInvoke() Then
            Exit Sub
        End If

        Invoke(New DelIndicateAsyncRequest(AddressOf IndicateAsyncRequest), True)
    End Sub

    Private Sub mController_AsyncReadFinished(ByVal sender As Object) Handles mController.AsyncReadFinished
        If Not CheckCanInvoke() Then
            Exit Sub
        End If

        Invoke(New DelIndicateAsyncRequest(AddressOf IndicateAsyncRequest), False)
    End Sub

    ''' <summary>
    ''' Synchronous reads block the UI, so only the cursor changes, and only while the form is
    ''' visible.
    ''' </summary>
    Private Sub mController_SyncReadStarted(ByVal sender As Object) Handles mController.SyncReadStarted
        If Not Me.Visible Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
    End Sub

    Private Sub mController_SyncReadFinished(ByVal sender As Object) Handles mController.SyncReadFinished
        If Not Me.Visible Then Exit Sub

        ' After a synchronous read, the AppStarting cursor still signals background work when an
        ' asynchronous read is pending; otherwise the normal cursor returns.
        If mController.AsyncRequestIsPending Then
            Me.Cursor = Cursors.AppStarting
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Invoke needs a live window handle, so it is refused while the form is being disposed, after
    ''' disposal, or before its handle exists.
    ''' </summary>
    Private Function CheckCanInvoke() As Boolean

        If Me.Disposing OrElse Me.IsDisposed OrElse Not Me.IsHandleCreated Then
            Return False
        End If

        Return True

    End Function


    ''' <summary>
    ''' The first folder load is not run here but deferred to mInitTimer, so it happens only after
    ''' loading has completed.
    ''' </summary>
    Private Sub OpenSaveForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Texts must be read here because here the primary OK logon is done
        InitTexts()

        'Wait Cursor
        Me.Cursor = Cursors.Default

        'Start InitTimer
        mInitTimer.Start()
    End Sub

    ''' <summary>
    ''' Focus moves to the path tree as soon as the drop-down opens, so the folders can be chosen
    ''' with the keyboard.
    ''' </summary>
    Private Sub AfterDropDownPopup(ByVal sender As Object, ByVal e As EventArgs)
        mPathTreeView.Focus()
    End Sub

    ''' <summary>
    ''' Each tree node's Tag holds its OSFolderInfo (see CreateNewTreeNode); this assumes a node is
    ''' selected.
    ''' </summary>
    Private Function SelectedPathTreeFolder() As OSFolderInfo
        Return DirectCast(mPathTreeView.SelectedNode.Tag, OSFolderInfo)
    End Function

    ''' <summary>
    ''' Choosing a folder in the tree closes the drop-down and navigates there. Re-selecting the
    ''' current folder does nothing, and this also covers UpdatePathTreeView selecting the current
    ''' folder after a rebuild.
    ''' </summary>
    Private Sub mPathTreeView_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles mPathTreeView.AfterSelect
        Dim selectedFolder As OSFolderInfo = SelectedPathTreeFolder()
        If selectedFolder Is Nothing Then
            Throw New OSInternalErrorException("Folder Info must not be nothing")
        End If

        mPathDropDown.PopupContainer.HidePopup(CType(0, Syncfusion.Windows.Forms.PopupCloseType))

        If (selectedFolder Is mController.CurrentFolderInfo) Then
            Exit Sub
        End If

        GotoFolder(selectedFolder)
    End Sub

    ''' <summary>
    ''' On a modal form Close ends ShowDialog only after this handler returns, so clearing both
    ''' results afterwards still makes the caller see a cancelled dialog.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
        mOpenResult = Nothing
        mSaveResult = Nothing
    End Sub

    ''' <summary>
    ''' OK has three outcomes. A selected folder is opened in place. In Open mode, typed text takes
    ''' precedence over the list selection. In Save mode, a selected object leads to an overwrite
    ''' check and anything else to a save-as-new check. The dialog closes and a result is built only
    ''' when the check passes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim doOverwrite As Boolean = False
        Dim doSaveAsNew As Boolean = False
        Dim OpenSaveMessages As BExMessages
        Dim CheckSaveOverwrite As Boolean = False

        If SelectedNodeIsFolder() Then
            'Folder  selected, expand and select folder view
            mController.ExpandFolderNode(mController.SelectedNode)
            RequestFolderNodes()
        Else
            ' This takes the same lock as mController_CurrentFolderNodesUpdated.
            SyncLock Me
                If Me.Mode = OSMode.Open Then
                    ' Open existing Object
                    Dim lSelectedNode As OSNodeData
                    If ManualInputForSearch() Then
                        lSelectedNode = FindUniqueObjectByUserInput()
                    Else
                        lSelectedNode = mController.SelectedNode
                    End If

                    If Not lSelectedNode Is Nothing Then

                        ' The result is assigned after Close; this works because Close on a modal
                        ' form only ends ShowDialog once this handler has returned.
                        Me.Close()
                        Dim lSummaryMsgText As String
                        ' PostProcessOpen failing does not stop the open; it only adds a summary
                        ' text to the messages shown.
                        If Not mController.PostProcessOpen(lSelectedNode, OpenSaveMessages) Then
                            lSummaryMsgText = TextPool("121", "Error occurred while updating history")
                        Else
                            lSummaryMsgText = ""
                        End If
                        HandleMessages(OpenSaveMessages, lSummaryMsgText)

                        mOpenResult = CreateOpenResult(lSelectedNode)
                    End If
                ElseIf Me.Mode = OSMode.Save Then
                    ' Save As New/Existing'
                    If SelectedNodeIsObject() Then
                        CheckSaveOverwrite = CheckOverwrite()
                        doOverwrite = True
                    Else
                        CheckSaveOverwrite = CheckSaveNew()
                        doOverwrite = False
                    End If

                    If CheckSaveOverwrite Then
                        Me.Close()
                        mSaveResult = CreateSaveResult(doOverwrite)
                    End If
                End If
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' CheckDelete asks for confirmation and performs the deletion, returning True on success; the
    ''' node leaves the list only then.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim node As OSNodeData

        node = mController.SelectedNode

        If node Is Nothing Then
            Exit Sub
        End If

        If Not CheckDelete() Then
            Exit Sub
        End If

        mDialogCtrl.DeleteNode(node)
    End Sub

    ''' <summary>
    ''' The new folder is named with the localized default text; if that text is empty no folder is
    ''' created.
    ''' </summary>
    Private Sub btnNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewFolder.Click

        Dim summaryMsgText As String
        Dim newFolderName As String = TextPool("029", "New Folder")
        If newFolderName = String.Empty Then
            Exit Sub
        End If

        Dim lMsgs As BExMessages = Nothing
        Dim newFolder As OSNodeData = mController.CreateSubFolder(newFolderName, lMsgs)

        ' A Nothing result means creation failed. The messages are shown either way, with a
        ' summary only on failure.
        If newFolder Is Nothing Then
            summaryMsgText = TextPool("056", "Folder could not be created.")
            HandleMessages(lMsgs, summaryMsgText)
        Else
            HandleMessages(lMsgs, "")
            mDialogCtrl.InsertNode(newFolder, True)
        End If
    End Sub

    ''' <summary>
    ''' Each view selector item's Tag holds its view ID, and selecting an item goes to that view's
    ''' path leaf.
    ''' </summary>
    Private Sub mViewSelector_GroupViewItemSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles mViewSelector.GroupViewItemSelected
        Dim selectedViewID As String = CStr(mViewSelector.GroupViewItems(mViewSelector.SelectedItem).Tag)
        GotoFolder(mController.ViewPathLeaf(selectedViewID))
    End Sub

    ''' <summary>
    ''' The current folder's node is remembered before moving up and is then selected in the parent,
    ''' so the user sees the folder just left.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim selectedNode As OSNodeData = mController.CurrentFolderInfo.NodeData
        Dim parentFolder As OSFolderInfo = mController.ParentFolderInfo(mController.CurrentFolderInfo)
        GotoFolder(parentFolder)
        mController.SelectedNode = selectedNode
    End Sub

    ''' <summary>
    ''' Adding to favorites is a synchronous provider call, so the wait cursor is shown around it
    ''' and then set by the same rule as after a synchronous read.
    ''' </summary>
    Private Sub btnAddToFavos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToFavos.Click
        Dim summaryMsgText As String
        If Not SelectedNodeIsObject() Then
            Exit Sub
        End If

        Dim selectedNode As OSNodeData = mController.SelectedNode
        Dim folderName As String = TextPool("070", "Add To Favorites")

        'Wait Cursor 2
        Me.Cursor = Cursors.WaitCursor

        Dim lMessages As BExMessages = Nothing
        Dim addResult As OSCreateFolderRefResult = OSServicesFactory.GetOpenSaveServicesProvider(OSDataProvType.System70).CreateObjectRefInFolder(selectedNode.ObjType, selectedNode.ObjKeyInt, selectedNode.Text, OSFolderView.Favorites, Me, folderName, lMessages)

        If mController.AsyncRequestIsPending Then
            Me.Cursor = Cursors.AppStarting
        Else
            'Wait Cursor 2.1:
            Me.Cursor = Cursors.Default
        End If

        selectedNode = Nothing

        ' Any returned message counts as failure here. Only on success with a created reference or
        ' folder is the favorites cache cleared, and the list reloaded if the "FA" view is shown.
        If Not lMessages Is Nothing AndAlso lMessages.Count > 0 Then
            summaryMsgText = TextPool("099", "An Error Occurred While Adding To Favorites.")
            HandleMessages(lMessages, summaryMsgText)
        Else
            If addResult.ReferenceCreated Or addResult.FolderCreated Then
                'might be that a folder has to be created in the FA
                'in this case, we need to clear the cash for this folder
                mController.ClearFavoritesCache()

                If mController.CurrentView.ViewID = "FA" Then
                    'Refill Favorites View
                    RequestFolderNodes()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' With the cache cleared, RequestFolderNodes misses the cache and starts a fresh read.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        'erase currently display view cache
        mController.ClearCurrentViewCache()
        're-read data
        RequestFolderNodes()
    End Sub


    Private Sub btnToggleShowProps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToggleShowProps.Click
        mController.ShowProperties = Not mController.ShowProperties
    End Sub

    ''' <summary>
    ''' A double click acts as a click followed by OK, so a folder opens and an object is opened or
    ''' saved.
    ''' </summary>
    Private Sub mDialogControl_DblClickOnNode(ByVal pNodeData As OSNodeData) Handles mDialogCtrl.DblClickOnNode
        'To avoid problems let us treat the dbl selected node as a new with single click selected node
        mDialogControl_SelectionChanged(pNodeData)

        btnOK_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Properties are not read at once; mPropGetTimer delays the read, so quick selection changes
    ''' do not each start a request.
    ''' </summary>
    Private Sub mDialogControl_SelectionChanged(ByVal piNodeData As OSNodeData) Handles mDialogCtrl.SelectionChanged
        mController.SelectedNode = piNodeData
        If mController.ShowProperties Then
            mPropGetTimer.Start()
        End If
    End Sub

    ''' <summary>
    ''' The search runs synchronously. DoEvents lets the parameters and busy state repaint before
    ''' the UI blocks. On failure the dialog stays where it is; on success it switches to the search
    ''' folder with focus on the results and without redisplaying parameters already shown.
    ''' </summary>
    Private Sub mDialogCtrl_StartSearch(ByVal piSearchParams As OSSearchParams) Handles mDialogCtrl.StartSearch
        Dim summaryMsgText As String
        Dim searchResult As OSNodesTable = Nothing

        Dim lMessages As BExMessages = Nothing

        mDialogCtrl.DisplaySearchParams(piSearchParams)

        mDialogCtrl.DisplayBusyState()

        Application.DoEvents()

        searchResult = mController.SearchNodes(piSearchParams, lMessages)

        If searchResult Is Nothing Then
            summaryMsgText = TextPool("098", "An Error Occurred While Searching.")
        Else
            summaryMsgText = ""
        End If

        HandleMessages(lMessages, summaryMsgText)

        If searchResult Is Nothing Then
            Exit Sub
        End If

        GotoFolder(mController.SearchFolderInfo, True, False)
    End Sub

    ''' <summary>
    ''' Typing a name means describing a new object, so the list selection is dropped and OK is
    ''' re-evaluated; any earlier technical-name error mark is cleared as well.
    ''' </summary>
    Private Sub edtTechName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edtTechName.TextChanged
        If mSuppressNameChangeEvents Then
            Exit Sub
        End If
        mController.SelectedNode = Nothing
        UpdateOKButtonEnabling()
        Call DisableTechNameInputError()
    End Sub

    Private Sub edtDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edtDescription.TextChanged
        If mSuppressNameChangeEvents Then
            Exit Sub
        End If
        mController.SelectedNode = Nothing
        UpdateOKButtonEnabling()
    End Sub

    ''' <summary>
    ''' Unlike the Save fields, this Open-mode field has no suppression check; any text here also
    ''' makes OK search by name (see ManualInputForSearch).
    ''' </summary>
    Private Sub edtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edtName.TextChanged
        mController.SelectedNode = Nothing
        UpdateOKButtonEnabling()
    End Sub

    ''' <summary>
    ''' Cycles the display mode TextOnly, KeyAndText, TextAndKey, KeyOnly and back to TextOnly; an
    ''' unknown mode restarts at TextOnly.
    ''' </summary>
    Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click
        Dim newDisplay As OSDisplayType
        Select Case mController.CurrentDisplay
            Case OSDisplayType.TextOnly
                newDisplay = OSDisplayType.KeyAndText
            Case OSDisplayType.KeyAndText
                newDisplay = OSDisplayType.TextAndKey
            Case OSDisplayType.TextAndKey
                newDisplay = OSDisplayType.KeyOnly
            Case OSDisplayType.KeyOnly
                newDisplay = OSDisplayType.TextOnly
            Case Else
                newDisplay = OSDisplayType.TextOnly
        End Select
        mController.CurrentDisplay = newDisplay
    End Sub

    Private Sub btnDisplayText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayText.Click
        mController.CurrentDisplay = OSDisplayType.TextOnly
    End Sub

    Private Sub btnDisplayKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayKey.Click
        mController.CurrentDisplay = OSDisplayType.KeyOnly
    End Sub

    Private Sub btnDisplayTextKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayTextKey.Click
        mController.CurrentDisplay = OSDisplayType.TextAndKey
    End Sub

    Private Sub btnDisplayKeyText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayKeyText.Click
        mController.CurrentDisplay = OSDisplayType.KeyAndText
    End Sub

    ''' <summary>
    ''' The context menu handlers below forward to the matching toolbar handlers, so both paths
    ''' behave the same.
    ''' </summary>
    Private Sub cmAddToFavos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmAddToFavos.Click
        btnAddToFavos_Click(sender, e)
    End Sub

    Private Sub cmDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmDelete.Click
        btnDelete_Click(sender, e)
    End Sub

    Private Sub cmNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmNewFolder.Click
        btnNewFolder_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Rename is only offered for folders; the list control starts in-place editing of the selected
    ''' node.
    ''' </summary>
    Private Sub cmRenameFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmRenameFolder.Click
        If Not SelectedNodeIsFolder() Then
            Exit Sub
        End If

        mDialogCtrl.StartNodeEdit(mController.SelectedNode)
    End Sub

    Private Sub cmFolderUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmFolderUp.Click
        btnUp_Click(sender, e)
    End Sub

    Private Sub cmRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmRefresh.Click
        btnRefresh_Click(sender, e)
    End Sub

    Private Sub cmDisplayTextOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmDisplayTextOnly.Click

        btnDisplayText_Click(sender, e)

    End Sub

    Private Sub cmDisplayKeyOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmDisplayKeyOnly.Click

        btnDisplayKey_Click(sender, e)

    End Sub

    Private Sub cmDisplayTextKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmDisplayTextKey.Click

        btnDisplayTextKey_Click(sender, e)

    End Sub

    Private Sub cmDisplayKeyText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmDisplayKeyText.Click

        btnDisplayKeyText_Click(sender, e)

    End Sub

    Private Sub cmShowProps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmShowProps.Click
        btnToggleShowProps_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The combo index maps back to an object type through GetSubTypeFromIndex, where index 0 means
    ''' all types when several are offered.
    ''' </summary>
    Private Sub cbxType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxType.SelectedIndexChanged
        mController.SelectedSubObjType = GetSubTypeFromIndex(cbxType.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Task 6.1 of OSSplit function: This time gives the form to initalize before 
    ''' the first MSG is arrived to AsyncMessageHandler so OSFatalServerMsgException 
    ''' actually cannot happen in Init.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mInitTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mInitTimer.Tick
        ' The timer is stopped first so the initial navigation runs only once; going to the
        ' current folder loads its first data.
        mInitTimer.Stop()
        GotoFolder(mController.CurrentFolderInfo)
    End Sub

    ''' <summary>
    ''' Stopping makes each start produce a single tick; the read then uses whatever node is
    ''' selected at that moment.
    ''' </summary>
    Private Sub mPropGetTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mPropGetTimer.Tick
        mPropGetTimer.Stop()
        mController.ReadCurrentProperties()
    End Sub

#Region "Init and Create data"
    'Init and Create data
    Private Property Controller() As OSDlgController
        Get
            Return mController
        End Get
        Set(ByVal Value As OSDlgController)
            ' The list control is given the same controller, so form and list always work on one
            ' controller.
            mController = Value
            mDialogCtrl.Controller = mController
        End Set
    End Property

    Private Sub InitController(ByVal piContext As OSContext)

        ' A new controller is created only when there is none or the context differs; it receives
        ' this form's handlers for async messages and exceptions. A reused controller keeps its
        ' caches, except the history cache, which is cleared.
        If mController Is Nothing OrElse Not mController.Context.IsEqual(piContext) Then
            mController = New OSDlgController(piContext, AddressOf AsyncMessageHandler, AddressOf AsyncExceptionHandler)
        Else
            'IF the controller is to be reused, clear the controller's histroy cache in case
            'items may have been added from other ET's 
            mController.ClearHistoryCache()
        End If
    End Sub

    ''' <summary>
    ''' The check marks for these sort items are recomputed from CurrentView.SortBy and SortOrder in
    ''' UpdateCommands.
    ''' </summary>
    Private Sub cmSortByNameAsc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmSortByNameAsc.Click
        mController.ChangeCurrentViewSorting(OSNodeDataComponent.ObjectSelf, SortOrder.Ascending)
    End Sub

    Private Sub cmSortByNameDesc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmSortByNameDesc.Click
        mController.ChangeCurrentViewSorting(OSNodeDataComponent.ObjectSelf, SortOrder.Descending)
    End Sub

    Private Sub cmSortByAttribAsc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmSortByAttribAsc.Click
        mController.ChangeCurrentViewSorting(OSNodeDataComponent.Attribute, SortOrder.Ascending)
    End Sub

    Private Sub cmSortByAttribDesc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmSortByAttribDesc.Click
        mController.ChangeCurrentViewSorting(OSNodeDataComponent.Attribute, SortOrder.Descending)
    End Sub

    Private Sub cmSortByLastChgAsc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmSortByLastChgAsc.Click
        mController.ChangeCurrentViewSorting(OSNodeDataComponent.LastChanged, SortOrder.Ascending)
    End Sub

    Private Sub cmSortByLastChgDesc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmSortByLastChgDesc.Click
        mController.ChangeCurrentViewSorting(OSNodeDataComponent.LastChanged, SortOrder.Descending)
    End Sub

    ''' <summary>
    ''' An OSFatalServerMsgException while showing messages is stored and the dialog is cancelled,
    ''' so RunDialog rethrows it to the caller. The wrappers below follow the same rule.
    ''' </summary>
    Private Sub AsyncMessageHandler(ByVal piMessages As BExMessages)
        Try
            'No Summary Message for AsyncMessages yet
            OSGlobal.HandleMessages(piMessages, "", "", Nothing)
        Catch ex As OSFatalServerMsgException
            mException = ex
            btnCancel_Click(Nothing, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Shows the messages with an optional summary text; a fatal server message cancels the dialog
    ''' instead.
    ''' </summary>
    Friend Sub HandleMessages(ByVal piMessages As BExMessages, ByVal piSummaryMsgText As String)
        Try
            OSGlobal.HandleMessages(piMessages, piSummaryMsgText, "", Nothing)
        Catch ex As OSFatalServerMsgException
            mException = ex
            btnCancel_Click(Nothing, Nothing)
        End Try
    End Sub

    Public Sub HandleAuthorizationError(ByVal piObjDisplayText As String, ByVal pDlgTitle As String, ByVal piMessages As BExMessages)
        Try
            OSGlobal.MsgAuthorizationError(Me, pDlgTitle, piMessages)
        Catch ex As OSFatalServerMsgException
            mException = ex
            btnCancel_Click(Nothing, Nothing)
        End Try
    End Sub

    Public Sub HandleLockError(ByVal piObjDisplayText As String, ByVal pLockUser As String, ByVal pDlgTitle As String, ByVal piMessages As BExMessages)
        Try
            OSGlobal.MsgLockError(Me, pLockUser, pDlgTitle, piMessages)
        Catch ex As OSFatalServerMsgException
            mException = ex
            btnCancel_Click(Nothing, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Besides showing the messages, the field is marked with an error icon, its whole text is
    ''' selected so the next keystroke replaces it, and the error text becomes its accessible name.
    ''' DisableTechNameInputError removes the mark on the next edit.
    ''' </summary>
    Private Sub HandleTechNameInputError(ByVal piObjTechName As String, ByVal piMessages As BExMessages)
        Dim msg As String = TextPool("102", "Invalid Technical Name")

        Try
            OSGlobal.HandleMessages(piMessages, msg, "", Me)
        Catch ex As OSFatalServerMsgException
            mException = ex
            btnCancel_Click(Nothing, Nothing)
        End Try

        mErrorProvider.SetIconAlignment(edtTechName, ErrorIconAlignment.MiddleLeft)
        mErrorProvider.SetError(edtTechName, msg)
        edtTechName.SelectionStart = 0
        edtTechName.SelectionLength = edtTechName.Text.Length

        edtTechName.AccessibleName = msg
        edtTechName.Focus()
    End Sub

    Private Sub HandleObjectExistsError(ByVal piObjTechName As String, ByVal piMessages As BExMessages)
        ' The technical name is passed to TextPool as the argument for the text's placeholder.
        Dim msg As String = TextPool("104", "There is Already An Object With The Technical Name '&1'.", piObjTechName) & ControlChars.NewLine & TextPool("105", "Please Enter a Different Name.")

        Try
            OSGlobal.HandleMessages(piMessages, msg, "", Me)
        Catch ex As OSFatalServerMsgException
            mException = ex
            btnCancel_Click(Nothing, Nothing)
        End Try

        edtTechName.SelectionStart = 0
        edtTechName.SelectionLength = edtTechName.Text.Length

        edtTechName.AccessibleName = msg
        edtTechName.Focus()
    End Sub

    Private Sub HandleObjectNotExistsError(ByVal piObjDisplayText As String, ByVal piMessages As BExMessages)
        Try
            OSGlobal.MsgObjectNotExistsError(Me, piObjDisplayText, piMessages)
        Catch ex As OSFatalServerMsgException
            mException = ex
            btnCancel_Click(Nothing, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When a fatal message is caught, no Return runs, so the function yields False, which callers
    ''' treat as a failed deletion. The two functions below behave the same way.
    ''' </summary>
    Private Function HandleDeleteReferenceResult(ByVal piDelResult As OSDeleteResult, ByVal piMessages As BExMessages) As Boolean
        Try
            Return OSGlobal.HandleDeleteReferenceResult(Me, piDelResult, piMessages)
        Catch ex As OSFatalServerMsgException
            mException = ex
            btnCancel_Click(Nothing, Nothing)
        End Try
    End Function

    Private Function HandleDeleteFolderResult(ByVal piDelResult As OSDeleteResult, ByVal piFolderDisplayText As String, ByVal piMessages As BExMessages) As Boolean
        Try
            Return OSGlobal.HandleDeleteFolderResult(Me, piDelResult, piFolderDisplayText, piMessages)
        Catch ex As OSFatalServerMsgException
            mException = ex
            btnCancel_Click(Nothing, Nothing)
        End Try
    End Function

    Private Function HandleDeleteObjectResult(ByVal piDelResult As OSDeleteResult, ByVal piObjectDisplayText As String, ByVal piMessages As BExMessages) As Boolean
        Try
            Return OSGlobal.HandleDeleteObjectResult(Me, piDelResult, piObjectDisplayText, piMessages)
        Catch ex As OSFatalServerMsgException
            mException = ex
            btnCancel_Click(Nothing, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Exceptions from background work end the dialog the same way as fatal messages; RunDialog
    ''' rethrows them.
    ''' </summary>
    Private Sub AsyncExceptionHandler(ByVal piException As Exception)
        mException = piException
        btnCancel_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Prepares the form for a new run without loading folder data; that happens later through
    ''' mInitTimer. The controller is assigned before the Init and Update calls because all of them
    ''' read it.
    ''' </summary>
    Private Sub InitWithoutData(ByVal pController As OSDlgController, ByVal pParentForm As Form, ByVal pTechName As String, ByVal pText As String, ByVal pDlgTitle As String)
        ResetSessionVariables()

        mDefaultTechName = pTechName
        mDefaultText = pText

        Me.Controller = pController

        InitViewSelector()
        InitContextMenu()
        InitFields()
        InitCommands()
        InitDataView()
        UpdatePathDropDown()
        UpdatePathTreeView()
        UpdateCommands()
        UpdateButtons()
        UpdateAccessibleFolderDescription()

        If Not pParentForm Is Nothing Then
            Me.Owner = pParentForm
        End If

        ' An empty title falls back to "Open" or "Save" according to the mode.
        If pDlgTitle <> String.Empty Then
            Me.Text = pDlgTitle
        Else
            Me.Text = GetDefaultTitle(mController.Context)
        End If

        'The selection changed events may occur while UpdateButtons is setting the controls enable/disable depending 
        'upon IF there is something selected in the list views. The selection changed event then calls this routine that 
        'clears the text in the edit controls. This causes the textchanged event to be raised which in turn calls 
        'UpdateOKButtonEnabling again which disables the OK button. This created a problem with the keyboard
        '   because the OK button would be disabled and the default enter button for keying in an object
        '   to be opened. Preventing the text changed event from being acted on will avoid the flicker effect of 
        '   showing the OK button as if it was temporary enabled when a list item was selected and hence the
        '   disappering '...' buttons.
        mSuppressNameChangeEvents = True

        edtDescription.Text = pText

        ' Objects without a technical name never get the default technical name, so the hidden
        ' field stays empty.
        If mController.ObjTypeInfo.HasTechName Then
            edtTechName.Text = pTechName
        Else
            edtTechName.Text = String.Empty
        End If

        mSuppressNameChangeEvents = False
    End Sub

    ''' <summary>
    ''' The object names come from the edit fields, not from the selection. ObjKey repeats the
    ''' technical name only for types whose technical name is the key. The folder data comes from
    ''' the current folder's node, and FolderObjID takes its RoleKey only when an object is
    ''' selected.
    ''' </summary>
    Private Function CreateSaveResult(ByVal piOverwrite As Boolean) As OSSaveAsNewResult
        Dim result As New OSSaveAsNewResult
        Dim node As OSNodeData
        With result
            .ObjectSelectedForOverwrite = piOverwrite
            With .ObjectInfo
                .ObjType = mController.Context.ObjectType
                .ObjTechName = edtTechName.Text
                .ObjText = edtDescription.Text
                If mController.ObjTypeInfo.TechNameIsKey Then
                    .ObjKey = .ObjTechName
                Else
                    .ObjKey = ""
                End If
            End With

            node = mController.CurrentFolderInfo.NodeData
            With .SelectedFolderInfo
                .FolderID = node.RoleKey
                If SelectedNodeIsObject() Then
                    .FolderObjID = node.RoleKey
                Else
                    .FolderObjID = ""
                End If
                .FolderText = node.Text
                .FolderViewID = mController.CurrentFolderInfo.ViewID
            End With
        End With
        Return result
    End Function

    ''' <summary>
    ''' A result is only built for a real node; Nothing is treated as an internal error.
    ''' </summary>
    Private Function CreateOpenResult(ByVal piNode As OSNodeData) As OSOpenResult
        Dim result As New OSOpenResult

        With result
            If Not piNode Is Nothing Then
                With .SelectedObjectInfo
                    .ObjType = piNode.ObjType
                    .ObjKey = piNode.ObjKeyInt
                    .ObjTechName = piNode.TechName
                    .ObjText = piNode.Text
                    .AttributeKey = piNode.AttributeKey
                    .AttributeText = piNode.AttributeText
                End With
            Else
                Throw New OSInternalErrorException("CreateOpenResult: No object selected")
            End If
        End With

        Return result

    End Function

    Private ReadOnly Property Mode() As OSMode
        Get
            Return mController.Context.Mode
        End Get
    End Property

    Private Sub ResetSessionVariables()
        mDefaultTechName = ""
        mDefaultText = ""
        mOpenResult = Nothing
        mSaveResult = Nothing
    End Sub

    ''' <summary>
    ''' One-time setup from the constructor: it wires the drop-down popup to focus the tree, styles
    ''' the view selector and assigns toolbar images. edtType is laid over cbxType, and InitFields
    ''' shows only one of the two.
    ''' </summary>
    Private Sub Init()
        AddHandler mPathDropDown.PopupContainer.Popup, AddressOf AfterDropDownPopup

        'Initialize mPathTreeView

        mPathTreeView.Indent = 10
        mPathTreeView.ImageList = BExSharedImageList.SmallImageList
        mPathTreeView.ImageIndex = BExSharedImageList.BExImage.OT_FOLDER

        'Initialize mViewSelector
        mViewSelector.SmallImageView = False
        mViewSelector.ButtonView = True
        mViewSelector.FlowView = False
        mViewSelector.FlatLook = True

        'Set view's color
        mViewSelector.BackColor = ControlPaint.Light(SystemColors.Control, 0.25F)
        mViewSelector.ForeColor = SystemColors.ControlText
        mViewSelector.HighlightItemColor = Color.FromArgb(&HB6, &HBD, &HD2)
        mViewSelector.HighlightTextColor = SystemColors.ControlText
        mViewSelector.SelectingItemColor = Color.FromArgb(&H85, &H92, &HB5)
        mViewSelector.SelectedItemColor = Color.FromArgb(&HD4, &HD5, &HD8)
        mViewSelector.SelectedTextColor = SystemColors.ControlText
        mViewSelector.SelectedHighlightItemColor = Color.FromArgb(&H85, &H92, &HB5)

        ' The text colors for selecting and selected highlight depend on whether themes are
        ' enabled.
        If Not mViewSelector.ThemesEnabled Then
            mViewSelector.SelectingTextColor = SystemColors.HighlightText
            mViewSelector.SelectedHighlightTextColor = SystemColors.HighlightText
        Else
            mViewSelector.SelectingTextColor = SystemColors.ControlText
            mViewSelector.SelectedHighlightTextColor = SystemColors.ControlText
        End If

        mViewSelector.ImageSpacing = 5
        mViewSelector.ItemXSpacing = 8
        mViewSelector.ItemYSpacing = 1

        mViewSelector.ClipSelectionBounds = False

        mViewSelector.HighlightImage = True
        mViewSelector.HighlightText = True

        mViewSelector.TextUnderline = False

        mViewSelector.TextWrap = True
        mViewSelector.HighlightImageOffset = New Point(-2, -2)
        mViewSelector.SelectingImageOffset = Point.Empty
        mViewSelector.SelectingTextOffset = Point.Empty

        edtType.Location = cbxType.Location
        edtType.Width = cbxType.Width

        mViewSelector.LargeImageList = BExSharedImageList.LargeImageList

        btnUp.ImageList = BExSharedImageList.SmallImageList
        btnUp.ImageIndex = BExSharedImageList.BExImage.TLB_OSD_FOLDER_UP
        btnDelete.ImageList = BExSharedImageList.SmallImageList
        btnDelete.ImageIndex = BExSharedImageList.BExImage.CMD_DELETE
        btnNewFolder.ImageList = BExSharedImageList.SmallImageList
        btnNewFolder.ImageIndex = BExSharedImageList.BExImage.TLB_OSD_CREATE_FOLDER
        btnAddToFavos.ImageList = BExSharedImageList.SmallImageList
        btnAddToFavos.ImageIndex = BExSharedImageList.BExImage.TLB_OSD_ADD_TO_FAVOS
        btnRefresh.ImageList = BExSharedImageList.SmallImageList
        btnRefresh.ImageIndex = BExSharedImageList.BExImage.CMD_REFRESH
        btnViews.ImageList = BExSharedImageList.SmallImageList
        btnViews.ImageIndex = BExSharedImageList.BExImage.TLB_OSD_TOGGLE_VIEWS
        btnViewList.ImageList = BExSharedImageList.SmallImageList
        btnViewList.ImageIndex = BExSharedImageList.BExImage.TLB_OSD_VIEW_LIST
        btnViewDetails.ImageList = BExSharedImageList.SmallImageList
        btnViewDetails.ImageIndex = BExSharedImageList.BExImage.TLB_OSD_VIEW_DETAILS
        btnViewProperties.ImageList = BExSharedImageList.SmallImageList
        btnViewProperties.ImageIndex = BExSharedImageList.BExImage.TLB_OSD_VIEW_PROPERTIES
        btnDisplay.ImageList = BExSharedImageList.SmallImageList
        btnDisplay.ImageIndex = BExSharedImageList.BExImage.CMD_TOGGLE_KEYTEXT_DISPLAY
        btnToggleShowProps.ImageList = BExSharedImageList.SmallImageList
        btnToggleShowProps.ImageIndex = BExSharedImageList.BExImage.TLB_OSD_VIEW_PROPERTIES
    End Sub

    ''' <summary>
    ''' Searches by reference on the Tag. All nodes on one level are checked before descending into
    ''' each node's children, so a match near the top is found without walking deeper branches
    ''' first.
    ''' </summary>
    Private Function FindPathTreeViewNode(ByVal piNodes As TreeNodeCollection, ByVal piFolderInfo As OSFolderInfo) As TreeNode
        If piFolderInfo Is Nothing Then
            Return Nothing
        End If

        For Each lNode As TreeNode In piNodes
            If lNode.Tag Is piFolderInfo Then
                Return lNode
            End If
        Next

        For Each lNode As TreeNode In piNodes
            Dim result As TreeNode = FindPathTreeViewNode(lNode.Nodes, piFolderInfo)
            If Not result Is Nothing Then
                Return result
            End If
        Next

        Return Nothing
    End Function


    ''' <summary>
    ''' Builds one selector item per folder path from the path's first element, its root. VB
    ''' Collections are 1-based, hence lFolderPath(1). mFolderIndex maps each root's FolderID to the
    ''' item's position, starting at 0; adding the same FolderID twice makes Collection.Add throw.
    ''' </summary>
    Private Sub InitViewSelector()

        mViewSelector.GroupViewItems.Clear()
        mFolderIndex = New Collection

        Dim gvItem As Syncfusion.Windows.Forms.Tools.GroupViewItem
        Dim lFolderPath As Collection

        Dim rootFolderIndex As Int32 = 0
        For Each lFolderPath In mController.FolderPaths
            Dim pathRoot As OSFolderInfo
            pathRoot = DirectCast(lFolderPath(1), OSFolderInfo)

            gvItem = New Syncfusion.Windows.Forms.Tools.GroupViewItem
            With gvItem
                .Text = pathRoot.NodeData.Text
                .ImageIndex = GetViewImageIndex(pathRoot.ViewID)
                .Tag = pathRoot.ViewID
            End With

            mViewSelector.GroupViewItems.Add(gvItem)

            mFolderIndex.Add(rootFolderIndex, pathRoot.FolderID)
            rootFolderIndex += 1

        Next

        'no item selected
        mLastSelectedViewIndex = -1

        'select current view
        UpdateViewSelector()
    End Sub

    ''' <summary>
    ''' Only menu items registered by AddPathToGotoMenu are acted on; the registry maps each item to
    ''' its folder.
    ''' </summary>
    Private Sub OnGotoFolderMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        If Not TypeOf sender Is MenuItem Then
            Exit Sub
        End If
        If Not mGotoFolderMenuItemTags.ContainsKey(sender) Then
            Exit Sub
        End If

        Dim fi As OSFolderInfo = DirectCast(mGotoFolderMenuItemTags(sender), OSFolderInfo)
        GotoFolder(fi)
    End Sub

    Private Sub InitContextMenu()
        mDialogCtrl.SetContextMenu(mContextMenu)
        UpdateGotoFolderContextMenu()
        cmSortByAttrib.Visible = Me.mController.ObjTypeInfo.HasAttribute
    End Sub

    ''' <summary>
    ''' Called from UpdateCommands as well, so the check marks follow the current folder.
    ''' </summary>
    Private Sub UpdateGotoFolderContextMenu()
        mGotoFolderMenuItemTags = New Hashtable

        cmGoto.MenuItems.Clear()

        For Each lFolderPath As Collection In mController.FolderPaths
            AddPathToGotoMenu(lFolderPath)
        Next
    End Sub

    ''' <summary>
    ''' A one-element path becomes one clickable item. A longer path becomes a parent item with no
    ''' click handler, holding a submenu that lists every element, the root included. Check marks
    ''' show the current folder.
    ''' </summary>
    Private Sub AddPathToGotoMenu(ByVal pPath As Collection)
        If pPath.Count = 0 Then
            Exit Sub
        End If

        If pPath.Count = 1 Then
            '<View Root>: no submenu, just insert a single menu item
            Dim fi As OSFolderInfo = DirectCast(pPath(1), OSFolderInfo)

            Dim cl As EventHandler = AddressOf OnGotoFolderMenuClick
            Dim lMenuItem As MenuItem = New MenuItem(fi.NodeData.Text, cl)
            lMenuItem.Checked = (fi Is mController.CurrentFolderInfo)

            cmGoto.MenuItems.Add(lMenuItem)
            mGotoFolderMenuItemTags.Add(lMenuItem, fi)
            Exit Sub
        End If

        '<View Root>: insert submenu
        Dim fiRoot As OSFolderInfo = DirectCast(pPath(1), OSFolderInfo)

        Dim lParent As MenuItem = New MenuItem(fiRoot.NodeData.Text)
        lParent.Checked = (fiRoot Is mController.CurrentFolderInfo)
        cmGoto.MenuItems.Add(lParent)

        Dim fiPathElem As OSFolderInfo
        For Each fiPathElem In pPath
            Dim cl As EventHandler = AddressOf OnGotoFolderMenuClick
            Dim lSubMenuItem As MenuItem = New MenuItem(fiPathElem.NodeData.Text, cl)
            lSubMenuItem.Checked = (fiPathElem Is mController.CurrentFolderInfo)
            lParent.MenuItems.Add(lSubMenuItem)
            mGotoFolderMenuItemTags.Add(lSubMenuItem, fiPathElem)
        Next
    End Sub

    ''' <summary>
    ''' GetViewIndex returns -1 when the view ID has no item.
    ''' </summary>
    Private Sub UpdateViewSelector()
        mViewSelector.SelectedItem = GetViewIndex(mController.CurrentView.ViewID)
    End Sub

    ''' <summary>
    ''' Recomputes every command state from the current view, selection and display. Example: delete
    ''' is enabled for an object when the view allows maintaining links, for a folder when
    ''' subfolders are allowed and it is not a role, or in the "SE" view when the object's type
    ''' allows deletion.
    ''' </summary>
    Private Sub UpdateCommands()
        cmAddToFavos.Enabled = mController.CurrentView.AllowsAddToFavos AndAlso SelectedNodeIsObject()
        btnAddToFavos.Enabled = cmAddToFavos.Enabled

        cmRenameFolder.Enabled = mController.CurrentView.AllowsSubFolders AndAlso SelectedNodeIsFolder() AndAlso Not SelectedNodeIsRole()
        mDialogCtrl.NodeEdit = cmRenameFolder.Enabled

        cmDelete.Enabled = (SelectedNodeIsObject() AndAlso mController.CurrentView.AllowsMaintainLinks) OrElse (SelectedNodeIsFolder() AndAlso mController.CurrentView.AllowsSubFolders AndAlso Not SelectedNodeIsRole()) OrElse (mController.CurrentView.ViewID = "SE" AndAlso SelectedNodeIsObject() AndAlso mController.ObjTypeInfo(mController.SelectedNode.ObjType).AllowDelete)
        btnDelete.Enabled = cmDelete.Enabled

        btnUp.Enabled = Not mController.CurrentFolderInfo.IsRoot
        cmFolderUp.Enabled = btnUp.Enabled

        ' For view "RO", a new folder needs a non-root current folder, regardless of
        ' AllowsSubFolders. For other views, AllowsSubFolders alone decides. Example: "RO" at its
        ' root gives False on the first clause, so the command is disabled.
        btnNewFolder.Enabled = ((mController.CurrentView.ViewID <> "RO") OrElse (Not mController.CurrentFolderInfo.IsRoot)) _
                        AndAlso ((mController.CurrentView.ViewID = "RO") OrElse (mController.CurrentView.AllowsSubFolders))
        cmNewFolder.Enabled = btnNewFolder.Enabled

        'Update goto folder context menu
        UpdateGotoFolderContextMenu()

        'Update display type
        btnDisplayText.Checked = False
        btnDisplayKey.Checked = False
        btnDisplayTextKey.Checked = False
        btnDisplayKeyText.Checked = False

        Select Case mController.CurrentDisplay
            Case OSDisplayType.TextOnly
                btnDisplayText.Checked = True
            Case OSDisplayType.KeyOnly
                btnDisplayKey.Checked = True
            Case OSDisplayType.TextAndKey
                btnDisplayTextKey.Checked = True
            Case OSDisplayType.KeyAndText
                btnDisplayKeyText.Checked = True
        End Select

        cmDisplayTextOnly.Checked = btnDisplayText.Checked
        cmDisplayKeyText.Checked = btnDisplayKeyText.Checked
        cmDisplayTextKey.Checked = btnDisplayTextKey.Checked
        cmDisplayKeyOnly.Checked = btnDisplayKey.Checked

        'Update show properties
        btnToggleShowProps.Checked = mController.ShowProperties
        cmShowProps.Checked = btnToggleShowProps.Checked

        'Update sort by
        cmSortByNameAsc.Checked = mController.CurrentView.SortBy = OSNodeDataComponent.ObjectSelf AndAlso mController.CurrentView.SortOrder = SortOrder.Ascending
        cmSortByNameDesc.Checked = mController.CurrentView.SortBy = OSNodeDataComponent.ObjectSelf AndAlso mController.CurrentView.SortOrder = SortOrder.Descending
        cmSortByAttribAsc.Checked = mController.CurrentView.SortBy = OSNodeDataComponent.Attribute AndAlso mController.CurrentView.SortOrder = SortOrder.Ascending
        cmSortByAttribDesc.Checked = mController.CurrentView.SortBy = OSNodeDataComponent.Attribute AndAlso mController.CurrentView.SortOrder = SortOrder.Descending
        cmSortByLastChgAsc.Checked = mController.CurrentView.SortBy = OSNodeDataComponent.LastChanged AndAlso mController.CurrentView.SortOrder = SortOrder.Ascending
        cmSortByLastChgDesc.Checked = mController.CurrentView.SortBy = OSNodeDataComponent.LastChanged AndAlso mController.CurrentView.SortOrder = SortOrder.Descending

        UpdateCommandRefresh()
    End Sub
    ''' <summary>
    ''' Refresh is off while an asynchronous read is pending and in the "SE" view;
    ''' IndicateAsyncRequest calls this again when that state changes.
    ''' </summary>
    Private Sub UpdateCommandRefresh()
        cmRefresh.Enabled = (Not mController.AsyncRequestIsPending) AndAlso mController.CurrentView.ViewID <> "SE"
        btnRefresh.Enabled = cmRefresh.Enabled
    End Sub

    ''' <summary>
    ''' Maps view IDs to selector images; unknown IDs get the generic folder image.
    ''' </summary>
    Private Function GetViewImageIndex(ByVal pViewID As String) As Int32
        Select Case pViewID
            Case "HI"
                Return BExSharedImageList.BExImage.OS_OBJVIEW_HISTORY
            Case "FA"
                Return BExSharedImageList.BExImage.OS_OBJVIEW_FAVOS
            Case "FO"
                Return BExSharedImageList.BExImage.OS_OBJVIEW_INFOAREA
            Case "RO"
                Return BExSharedImageList.BExImage.OS_OBJVIEW_ROLES
            Case "SE"
                Return BExSharedImageList.BExImage.OS_OBJVIEW_SEARCH
            Case Else
                Return BExSharedImageList.BExImage.OS_OBJVIEW_FOLDER
        End Select
    End Function

    ''' <summary>
    ''' The drop-down's Tag holds the current folder, and its text follows the current display mode.
    ''' </summary>
    Private Sub UpdatePathDropDown()
        Dim folderInfo As OSFolderInfo = mController.CurrentFolderInfo

        mPathDropDown.Tag = folderInfo
        mPathDropDown.Text = GetNodeDisplayText(folderInfo.NodeData, OSNodeDataComponent.ObjectSelf, mController.CurrentDisplay)
    End Sub

    Private Function CreateNewTreeNode(ByVal pFolderInfo As OSFolderInfo) As TreeNode
        Dim resultNode As New TreeNode()

        resultNode.Tag = pFolderInfo
        resultNode.Text = GetNodeDisplayText(pFolderInfo.NodeData, OSNodeDataComponent.ObjectSelf, mController.CurrentDisplay)
        resultNode.ImageIndex = BExSharedImageList.BExImage.OT_FOLDER
        resultNode.SelectedImageIndex = resultNode.ImageIndex

        Return resultNode
    End Function

    ''' <summary>
    ''' Rebuilds the tree from the controller's folder paths. Each path lists its folders from the
    ''' root down, so each folder is added under the previous one, forming a single branch per path.
    ''' BeginUpdate/EndUpdate suppress repainting while rebuilding.
    ''' </summary>
    Private Sub UpdatePathTreeView()
        Dim folderInfo As OSFolderInfo
        Dim childNode As TreeNode
        Dim parentNode As TreeNode
        Dim path As Collection

        Dim rootNode As TreeNode = Nothing

        mPathTreeView.BeginUpdate()

        mPathTreeView.SelectedNode = Nothing 'Bug 5011
        mPathTreeView.Nodes.Clear()

        'Generate the treeview
        For Each path In mController.FolderPaths

            'Pseudo recursion
            parentNode = Nothing
            Dim childIndex As Int32
            For childIndex = 1 To path.Count
                folderInfo = DirectCast(path(childIndex), OSFolderInfo)

                childNode = CreateNewTreeNode(folderInfo)

                If Not parentNode Is Nothing Then
                    parentNode.Nodes.Add(childNode)
                End If

                parentNode = childNode

                If childIndex = 1 Then
                    rootNode = childNode
                End If

            Next

            mPathTreeView.Nodes.Add(rootNode)
            ' Expanded root by root: Mono's TreeView.ExpandAll selects the last root once the tree
            ' needs a scroll bar, and AfterSelect then went to that view's root.
            rootNode.ExpandAll()
        Next

        mPathTreeView.EndUpdate()

        'Select current folder. The above code lacks that because it knows which folder is the current one
        'and because it has to reload the whole thing anyway
        Dim selected As TreeNode = FindPathTreeViewNode(mPathTreeView.Nodes, mController.CurrentFolderInfo)
        If Not selected Is Nothing Then
            mPathTreeView.SelectedNode = selected
        End If

    End Sub

    ''' <summary>
    ''' Sizes the field panels, 14 pixels narrower than the space left of OK, and shows the panel
    ''' for the mode. The type combo lists "(All)" followed by each selectable type when there are
    ''' any; otherwise it lists only the context's type. The combo is shown only when there is a
    ''' choice; otherwise the read-only edtType shows the same text.
    ''' </summary>
    Private Sub InitFields()

        pnlFieldsSave.Width = pnlBottom.Width - btnOK.Width - 14

        pnlFieldsOpen.Left = pnlFieldsSave.Left
        pnlFieldsOpen.Width = pnlFieldsSave.Width

        pnlFieldsSave.Visible = (mController.Context.Mode = OSMode.Save)
        pnlFieldsOpen.Visible = (mController.Context.Mode = OSMode.Open)

        edtType.Text = ""
        edtName.Text = ""

        edtDescription.Text = ""
        edtTechName.Text = ""

        lblTechName.Visible = mController.ObjTypeInfo.HasTechName
        edtTechName.Visible = mController.ObjTypeInfo.HasTechName

        edtTechName.RestrictionMode = BExControls.IBExBCRestriction.BExBCRestrictionMode.All Or BExControls.IBExBCRestriction.BExBCRestrictionMode.Lower

        cbxType.Items.Clear()
        If mController.Context.SelectableSubObjectTypes.Length > 0 Then
            'Input contains Sel Obj Types (search condition)
            AddSubTypeItem(BExObjectType.Undefined)
            For Each lObjType As BExObjectType In mController.Context.SelectableSubObjectTypes
                AddSubTypeItem(lObjType)
            Next
            cbxType.SelectedIndex = GetIndexFromSubType(mController.SelectedSubObjType)
        Else
            'Input owns no Sel Obj Types 
            AddSubTypeItem(Me.Controller.Context.ObjectType)
            cbxType.SelectedIndex = 0
        End If

        edtType.Text = cbxType.Text

        If cbxType.Items.Count > 1 Then
            cbxType.Visible = True
            edtType.Visible = False
        Else
            cbxType.Visible = False
            edtType.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' An object type with an empty text is listed by its Key instead.
    ''' </summary>
    Private Sub AddSubTypeItem(ByVal piObjType As BExObjectType)
        If piObjType = BExObjectType.Undefined Then
            cbxType.Items.Add(TextPool("074", "(All)"))
        Else
            Dim ot As OSObjTypeInfo = mController.ObjTypeInfo(piObjType)
            Dim subTypeText As String = ot.ObjTypeText
            If subTypeText = "" Then
                subTypeText = ot.Key
            End If
            cbxType.Items.Add(subTypeText)
        End If
    End Sub

    ''' <summary>
    ''' Combo index 0 is "(All)", so array position i-1 maps to combo index i. Example: types {A, B}
    ''' give [(All), A, B], and B maps to 2. An absent type gives -1, which leaves the combo without
    ''' a selection.
    ''' </summary>
    Private Function GetIndexFromSubType(ByVal piObjType As BExObjectType) As Int32
        If piObjType = BExObjectType.Undefined Then
            Return 0
        Else
            'asume that not All type was entered by user, so the first 
            'item has been already added at run time
            For i As Int32 = 1 To mController.Context.SelectableSubObjectTypes.Length
                If mController.Context.SelectableSubObjectTypes(i - 1) = piObjType Then
                    Return i
                End If
            Next
        End If
        Return -1
    End Function

    ''' <summary>
    ''' With at most one combo item there is no choice, so the context's own type is returned
    ''' whatever the index.
    ''' </summary>
    Private Function GetSubTypeFromIndex(ByVal piIndex As Int32) As BExObjectType
        If cbxType.Items.Count <= 1 Then
            Return mController.Context.ObjectType
        ElseIf piIndex = 0 Then
            Return BExObjectType.Undefined
        Else
            Return mController.Context.SelectableSubObjectTypes(piIndex - 1)
        End If
    End Function

    Private Sub UpdateButtons()
        UpdateOKButtonText()
        UpdateOKButtonEnabling()
    End Sub

    ''' <summary>
    ''' In Open mode, OK needs a selected node or typed text. In Save mode it needs a selection or
    ''' the required fields, and never works at the root of the "RO" view. A selected object also
    ''' needs its type to allow overwriting.
    ''' </summary>
    Private Sub UpdateOKButtonEnabling()
        If Me.Mode = OSMode.Open Then

            btnOK.Enabled = (mController.SelectedNode Is Nothing = False) Or ManualInputForSearch()
        Else
            If mController.CurrentView.ViewID = "RO" Then
                btnOK.Enabled = ((Not mController.CurrentFolderInfo.IsRoot) AndAlso (Not mController.SelectedNode Is Nothing OrElse RequiredInfoEntered()))
            Else
                btnOK.Enabled = (Not mController.SelectedNode Is Nothing OrElse RequiredInfoEntered())
            End If
            btnOK.Enabled = btnOK.Enabled AndAlso (Not SelectedNodeIsObject() OrElse mController.ObjTypeInfo(mController.SelectedNode.ObjType).AllowOverwrite)

        End If
    End Sub


    ''' <summary>
    ''' Text consisting only of spaces does not count as input.
    ''' </summary>
    Private Function ManualInputForSearch() As Boolean
        Return edtName.Text.Trim <> String.Empty
    End Function

    Private Function SelectedNodeIsObject() As Boolean
        If mController.SelectedNode Is Nothing OrElse mController.SelectedNode.IsFolder Then
            Return False
        End If

        Return True
    End Function

    Private Function SelectedNodeIsFolder() As Boolean
        If mController.SelectedNode Is Nothing OrElse Not mController.SelectedNode.IsFolder Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' A role is a folder selected while the current folder is the root of the "RO" view; such
    ''' folders cannot be renamed or deleted.
    ''' </summary>
    Private Function SelectedNodeIsRole() As Boolean
        If Not SelectedNodeIsFolder() Then Return False
        If mController.CurrentFolderInfo.ViewID <> "RO" Then Return False
        If Not mController.CurrentFolderInfo.IsRoot Then Return False

        Return True
    End Function

    Private Function RequiredInfoEntered() As Boolean
        If mController.ObjTypeInfo.HasTechName Then
            Return (edtTechName.Text <> String.Empty) And (edtDescription.Text <> String.Empty)
        Else
            Return (edtDescription.Text <> String.Empty)
        End If
    End Function

    ''' <summary>
    ''' A missing description or technical name returns False without a message, because OK should
    ''' not have been enabled then. For types with a technical name, the controller's check is
    ''' evaluated in order: exists, invalid name, not authorized, locked, other failure, so only the
    ''' first failing case is reported.
    ''' </summary>
    Private Function CheckSaveNew() As Boolean
        Dim lMsgs As BExMessages = Nothing
        Dim lObjKey As String
        Dim lObjType As BExObjectType = mController.Context.ObjectType
        Dim lObjText As String = edtDescription.Text
        Dim lObjTechName As String = edtTechName.Text

        Dim lDispText As String = DisplayText(Controller.CurrentDisplay, lObjText, lObjTechName)

        If lObjText = "" Then
            Return False
        End If
        If mController.ObjTypeInfo(lObjType).HasTechName Then
            If lObjTechName = "" Then
                Return False
            End If

            If mController.ObjTypeInfo(lObjType).TechNameIsKey Then
                lObjKey = lObjTechName
            Else
                lObjKey = ""
            End If
        End If

        'Check saving data by object type's code
        If mController.ObjTypeInfo(lObjType).HasTechName Then
            Dim checkResult As OSCheckResult = mController.CheckSave(lObjType, lObjKey, lObjTechName, lMsgs)
            If checkResult.ObjExists Then
                HandleObjectExistsError(lObjTechName, lMsgs)
                Return False
            End If

            If Not checkResult.TechNameOK Then
                HandleTechNameInputError(lObjTechName, lMsgs)
                Return False
            End If

            If Not checkResult.Authorized Then
                HandleAuthorizationError(lDispText, "", lMsgs)
                Return False
            End If

            If checkResult.ObjLockedByUser Then
                HandleLockError(lDispText, checkResult.LockUser, "", lMsgs)
                Return False
            End If

            If Not checkResult.OverallOK Then
                HandleMessages(lMsgs, TextPool("067", "Cannot Save Object"))
                Return False
            End If

            HandleMessages(lMsgs, "")

        End If

        'Check duplicate texts
        If (mController.CurrentView.ViewID = "FA" OrElse mController.CurrentView.ViewID = "RO") Then
            If mController.TextExistsInCurrentView(lObjText) AndAlso Not QueryAddDuplicateTextToFolder(lObjText) Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Validates an overwrite of the selected object. The node's values are copied first, and a
    ''' node with no usable technical name or key is an internal error.
    ''' </summary>
    Private Function CheckOverwrite() As Boolean
        Dim lCheckResult As OSCheckResult
        Dim lMessages As BExMessages = Nothing

        If Not SelectedNodeIsObject() Then
            Return False
        End If

        Dim lSelectedNode As OSNodeData = Controller.SelectedNode

        Dim lCurrentObjType As BExObjectType = lSelectedNode.ObjType
        Dim lObjDispText As String = lSelectedNode.Text
        Dim lObjKey As String = lSelectedNode.ObjKeyInt
        Dim lObjTechName As String = lSelectedNode.TechName
        Dim lObjDisplayText As String = GetNodeDisplayText(Controller.SelectedNode, OSNodeDataComponent.ObjectSelf, mController.CurrentDisplay)

        lSelectedNode = Nothing

        If Not Controller.ObjTypeInfo(lCurrentObjType).AllowOverwrite Then
            Return False
        End If


        If mController.ObjTypeInfo(lCurrentObjType).HasTechName AndAlso lObjTechName = "" Then
            Throw New OSInternalErrorException("TechName of object must not be space.")
        End If

        Dim lAlreadyQueriedOverwrite As Boolean = False

        If lObjTechName = "" AndAlso lObjKey = "" Then
            Throw New OSInternalErrorException("Either TechName or Key of object must be non-space.")
        End If

        lCheckResult = mController.CheckOverwrite(lCurrentObjType, lObjKey, lObjTechName, lMessages)

        If Not lCheckResult.ObjExists Then
            HandleObjectNotExistsError(lObjDisplayText, lMessages)
            Return False
        End If

        If Not lCheckResult.Authorized Then
            HandleAuthorizationError(lObjDisplayText, "", lMessages)
            Return False
        End If

        If lCheckResult.ObjLockedByUser Then
            HandleLockError(lObjDisplayText, lCheckResult.LockUser, "", lMessages)
            Return False
        End If

        ' An object that is used elsewhere is overwritten only if its type allows deleting used
        ' objects and the user accepts the where-used list; otherwise the list is shown as an
        ' error. The flag keeps the user from being asked a second time below.
        If lCheckResult.WhereUsedList.Count > 0 Then
            'ask for overwrite

            'clear messages
            HandleMessages(lMessages, "")

            If Controller.ObjTypeInfo(lCurrentObjType).AllowDeleteIfUsed Then
                If Not QueryOverwriteObject(Me, lObjDisplayText, lCheckResult.WhereUsedList) Then
                    Return False
                End If
                ' User wants to overwrite 
                lAlreadyQueriedOverwrite = True
            Else
                MsgErrorAndWhereUsedList(Me, lCheckResult.WhereUsedList, "", lObjDisplayText, True)
                'We do not allow for this object type to delete used objects - only Querys
                Return False
            End If
        Else
            If Not lCheckResult.OverallOK Then
                HandleMessages(lMessages, TextPool("128", "Cannot Overwrite Object"))
                Return False
            End If

            ' This call passes the form as owner, so it is wrapped here instead of going through
            ' HandleMessages.
            Try
                OSGlobal.HandleMessages(lMessages, "", "", Me)
            Catch ex As OSFatalServerMsgException
                mException = ex
                btnCancel_Click(Nothing, Nothing)
                Return False
            End Try
        End If

        ' Every successful path ends with exactly one confirmation from the user.
        If lAlreadyQueriedOverwrite = False Then
            If Not QueryOverwriteObject(Me, lObjDisplayText, Nothing) Then
                Return False
            End If
        End If


        Return True
    End Function

    ''' <summary>
    ''' Chooses what to delete and performs it. Folders are deleted after confirmation. Types that
    ''' allow deletion are deleted as objects in the "SE" view, while in other views the delete
    ''' dialog lets the user choose. Otherwise only the reference is removed. The Handle functions'
    ''' result, False after a fatal message, is returned.
    ''' </summary>
    Private Function CheckDelete() As Boolean
        Dim lDialogDelResult As OSDeleteDialogResult
        Dim lDelResult As OSDeleteResult
        Dim lMessages As BExMessages = Nothing

        Dim lNode As OSNodeData = Controller.SelectedNode

        Dim lKey As String = lNode.ObjKeyInt
        Dim lTechName As String = lNode.TechName
        Dim lDisplayText As String = GetNodeDisplayText(lNode, OSNodeDataComponent.ObjectSelf, mController.CurrentDisplay)

        If lNode.IsFolder Then
            'delete or rename folder
            If Not QueryDeleteFolder(lDisplayText) Then
                Return False
            End If
            lDialogDelResult = OSDeleteDialogResult.DeleteObject
        ElseIf mController.ObjTypeInfo.AllowDelete Then
            'delete reference or object
            If mController.CurrentView.ViewID = "SE" Then
                ' DeleteObject
                If Not OSGlobal.QueryDeleteObject(lDisplayText) Then
                    Return False
                End If
                lDialogDelResult = OSDeleteDialogResult.DeleteObject
            Else
                lDialogDelResult = DeleteDialog.Run(lDisplayText)
            End If
        Else
            'Delete Reference (Favo, Role)
            If Not QueryDeleteFolderEntry(lDisplayText) Then
                Return False
            End If
            lDialogDelResult = OSDeleteDialogResult.DeleteReference
        End If

        Select Case lDialogDelResult
            Case OSDeleteDialogResult.DeleteReference
                lDelResult = mController.DeleteReference(lNode, lMessages)
                Return HandleDeleteReferenceResult(lDelResult, lMessages)
            Case OSDeleteDialogResult.DeleteObject
                If lNode.IsFolder Then
                    lDelResult = mController.DeleteFolder(lNode, lMessages)
                    Return HandleDeleteFolderResult(lDelResult, lDisplayText, lMessages)
                Else
                    lDelResult = mController.DeleteObject(lNode, False, False, lMessages)
                    Return HandleDeleteObjectResult(lDelResult, lDisplayText, lMessages)
                End If
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Searches for the typed name within the selected type, or within all selectable types under
    ''' "(All)". The hit is opened directly only when there is exactly one and its text or key
    ''' equals the input, ignoring case. Otherwise the name field is cleared and the search view
    ''' shows the hits.
    ''' </summary>
    Private Function FindUniqueObjectByUserInput() As OSNodeData

        Dim uniqueObjFound As Boolean = False

        Dim summaryMsgText As String
        Dim lMessages As BExMessages
        Dim search As OSSearchParams
        If Me.mController.SelectedSubObjType = BExObjectType.Undefined Then
            search = New OSSearchParams(Me.mController.Context.SelectableSubObjectTypes, Me.edtName.Text.Trim, True, True)
        Else
            search = New OSSearchParams(New BExObjectType() {Me.mController.SelectedSubObjType}, Me.edtName.Text.Trim, True, True)
        End If

        Dim searchResult As OSNodesTable = Nothing

        Me.mController.SelectedNode = Nothing

        lMessages = Nothing
        searchResult = mController.SearchNodes(search, lMessages)

        If searchResult Is Nothing Then
            summaryMsgText = TextPool("098", "An Error Occurred While Searching.")
        Else
            summaryMsgText = ""
        End If

        HandleMessages(lMessages, summaryMsgText)

        If searchResult Is Nothing Then
            Return Nothing
        End If

        If searchResult.Count = 1 Then

            ' The search result table is 1-based.
            Dim node As OSNodeData = searchResult(1)

            'search nodes smaler than technical key and object type?
            If node.Text.ToLower = search.SearchString.ToLower OrElse node.ObjKeyInt.ToLower = search.SearchString.ToLower Then
                uniqueObjFound = True
            End If
        End If

        If uniqueObjFound Then
            Return searchResult(1)
        Else
            'Set Name box empty
            Me.edtName.Text = ""
            'Go to search result
            GotoFolder(mController.SearchFolderInfo, True)
            'To avoid OSFatalServerMsgException endless recursion here basic testing
            'of Init should have been done before or on Init redesign: CP1, Task 6.1
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' New-folder, rename and add-to-favorites commands depend on a favorites view existing; new
    ''' folder also requires Save mode.
    ''' </summary>
    Private Sub InitCommands()
        btnNewFolder.Visible = (mController.Context.Mode = OSMode.Save AndAlso mController.HasFavoritesView)
        cmNewFolder.Visible = btnNewFolder.Visible
        btnViews.Visible = False
        cmRenameFolder.Visible = mController.HasFavoritesView
        btnToggleShowProps.Visible = mController.ObjTypeInfo.HasProperties
        cmShowProps.Visible = btnToggleShowProps.Visible
        btnDisplay.Visible = If(mController.ObjTypeInfo.HasTechName, True, False)
        cmDisplay.Visible = btnDisplay.Visible
        btnAddToFavos.Visible = mController.HasFavoritesView
        cmAddToFavos.Visible = btnAddToFavos.Visible

    End Sub

    Private Sub InitDataView()
        mDialogCtrl.Reset()
        mDialogCtrl.ShowAttribute(mController.ObjTypeInfo.HasAttribute)
        mDialogCtrl.EnableSearchView(False)
    End Sub

    ''' <summary>
    ''' Context menu entries copy the toolbar texts so both show the same wording.
    ''' </summary>
    Private Sub InitTexts()
        lblLookIn.Text = TextPool("001", "Search In")
        lblDescription.Text = TextPool("002", "Description")
        lblTechName.Text = TextPool("003", "Technical Name")
        lblName.Text = TextPool("068", "Name")
        lblType.Text = TextPool("069", "Type")
        btnOK.Text = TextPool("004", "OK")
        btnCancel.Text = TextPool("005", "Cancel")
        btnUp.Text = TextPool("006", "Up one level")
        btnUp.Tooltip = btnUp.Text
        btnDelete.Text = TextPool("007", "Delete")
        btnDelete.Tooltip = btnDelete.Text
        btnNewFolder.Text = TextPool("008", "Create new folder")
        btnNewFolder.Tooltip = btnNewFolder.Text
        btnDisplay.Text = TextPool("009", "Display Descriptions / Technical Names")
        btnDisplay.Tooltip = btnDisplay.Text
        btnDisplayKey.Text = TextPool("010", "Technical Names only")
        btnDisplayKey.Tooltip = btnDisplayKey.Text
        btnDisplayText.Text = TextPool("011", "Descriptions only")
        btnDisplayText.Tooltip = btnDisplayText.Text
        btnDisplayTextKey.Text = TextPool("012", "Descriptions and Technical Names")
        btnDisplayTextKey.Tooltip = btnDisplayTextKey.Text
        btnDisplayKeyText.Text = TextPool("013", "Technical Names and Descriptions")
        btnDisplayKeyText.Tooltip = btnDisplayKeyText.Text
        btnAddToFavos.Text = TextPool("070", "Add to favorites")
        btnAddToFavos.Tooltip = btnAddToFavos.Text
        btnToggleShowProps.Text = TextPool("079", "Display Properties")
        btnToggleShowProps.Tooltip = btnToggleShowProps.Text
        btnRefresh.Text = TextPool("080", "Refresh")
        btnRefresh.Tooltip = btnRefresh.Text

        cmAddToFavos.Text = btnAddToFavos.Text
        cmDelete.Text = btnDelete.Text
        cmNewFolder.Text = btnNewFolder.Text
        cmRenameFolder.Text = TextPool("028", "Rename Folder")
        cmFolderUp.Text = btnUp.Text
        cmGoto.Text = TextPool("066", "Go to")

        cmDisplay.Text = btnDisplay.Text
        cmDisplayTextOnly.Text = btnDisplayText.Text
        cmDisplayKeyOnly.Text = btnDisplayKey.Text
        cmDisplayTextKey.Text = btnDisplayTextKey.Text
        cmDisplayKeyText.Text = btnDisplayKeyText.Text
        cmShowProps.Text = btnToggleShowProps.Text
        cmRefresh.Text = btnRefresh.Text

        cmSortBy.Text = TextPool("092", "Sort By Column")
        cmSortByName.Text = TextPool("068", "Name")
        cmSortByNameAsc.Text = TextPool("093", "Ascending")
        cmSortByNameDesc.Text = TextPool("094", "Descending")
        cmSortByAttrib.Text = TextPool("020", "Info Provider")
        cmSortByAttribAsc.Text = TextPool("093", "Ascending")
        cmSortByAttribDesc.Text = TextPool("094", "Descending")
        cmSortByLastChg.Text = TextPool("021", "Last Changed")
        cmSortByLastChgAsc.Text = TextPool("093", "Ascending")
        cmSortByLastChgDesc.Text = TextPool("094", "Descending")
    End Sub

    Private Function GetDefaultTitle(ByVal pContext As OSContext) As String
        Select Case pContext.Mode
            Case OSMode.Open
                Return TextPool("014", "Open")
            Case OSMode.Save
                Return TextPool("015", "Save")
            Case Else
                Return "???"
        End Select
    End Function

    ''' <summary>
    ''' With a folder selected OK opens it, so the label says "Open" even in Save mode.
    ''' </summary>
    Private Sub UpdateOKButtonText()
        If Me.mController.Context.Mode = OSMode.Open Then
            btnOK.Text = TextPool("014", "Open")
        Else
            btnOK.Text = TextPool("015", "Save")
        End If

        If SelectedNodeIsFolder() Then
            btnOK.Text = TextPool("014", "Open")
        End If
    End Sub
#End Region

    Private Sub UpdateTypeDropDown()
        cbxType.SelectedIndex = GetIndexFromSubType(mController.SelectedSubObjType)
    End Sub


    Private Sub DisableTechNameInputError()
        mErrorProvider.SetError(edtTechName, "")
        edtTechName.AccessibleName = String.Empty
    End Sub

#Region "OSGetPropertiesForm"
    ''' <summary>
    ''' The Static local creates the delete dialog on first use and reuses it for later deletions on
    ''' this form.
    ''' </summary>
    Private ReadOnly Property DeleteDialog() As OSFormDelete
        Get
            Static sDeleteDialog As OSFormDelete
            If sDeleteDialog Is Nothing Then
                sDeleteDialog = New OSFormDelete
            End If
            Return sDeleteDialog
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Cached nodes are shown at once. On a cache miss the list shows its busy state and a read is
    ''' started; UpdateCurrentFolderNodesAsync, run from the CurrentFolderNodesUpdated handler,
    ''' later fills the list from the cache.
    ''' </summary>
    Private Sub RequestFolderNodes(Optional ByVal piFolderInfo As OSFolderInfo = Nothing)
        Dim lCachedData As OSNodesTable

        lCachedData = mController.ReadFolderNodesFromCache(piFolderInfo)

        If lCachedData Is Nothing Then
            mDialogCtrl.DisplayBusyState()
            mController.StartReadFolderNodes(Nothing)
        Else
            UpdateCurrentFolderNodes(lCachedData)
        End If
    End Sub

    ''' <summary>
    ''' The "SE" view is rebuilt from the last search instead of being read. Its type filter becomes
    ''' that search's single type, or "(All)" for several. Enter starts a new search unless focus is
    ''' on the results. Other views load their nodes, and Enter triggers OK.
    ''' </summary>
    Private Sub GotoFolder(ByVal piFolderInfo As OSFolderInfo, Optional ByVal piFocusSearchResult As Boolean = False, Optional ByVal piUpdateSearchParams As Boolean = True)

        'Call Controller's GotoFolder.
        mController.CurrentFolderInfo = piFolderInfo

        'Enable/disable search criteria to the new folder
        If piFolderInfo.ViewID = "SE" Then
            'Search view
            Me.mDialogCtrl.EnableSearchView(True)
            Dim search As OSSearchParams = Me.mController.GetLastSearchParams
            Dim searchResult As OSNodesTable = Me.mController.GetLastSearchResult

            If Not search Is Nothing Then
                If search.SearchObjTypes.Length <> 1 Then
                    Me.mController.SelectedSubObjType = BExObjectType.Undefined
                Else
                    Me.mController.SelectedSubObjType = search.SearchObjTypes(0)
                End If
            End If

            If piUpdateSearchParams Then
                Me.mDialogCtrl.DisplaySearchParams(search)
            End If


            'MakeSearch view according to data
            Me.mDialogCtrl.DisplaySearchResult(searchResult)

            'selct searchfolder item
            Me.mDialogCtrl.SelectFirstItem()

            'Set start button as default
            If piFocusSearchResult Then
                Me.AcceptButton = Me.btnOK
                mDialogCtrl.FocusNodes()
            Else
                Me.AcceptButton = Me.mDialogCtrl.btnStartSearch
                mDialogCtrl.FocusSearchInputField()
            End If


        Else
            'No search view
            Me.mDialogCtrl.EnableSearchView(False)
            Me.RequestFolderNodes(piFolderInfo)
            Me.AcceptButton = btnOK
        End If

        Me.ActiveControl = mDialogCtrl

    End Sub

    ''' <summary>
    ''' Builds a screen-reader description and gives it to the list, view selector and drop-down. At
    ''' a view's root it is the view caption; otherwise it is the caption, the "Folder:" text and
    ''' the folder name. The navigation hint is appended without a separator.
    ''' </summary>
    Private Sub UpdateAccessibleFolderDescription()
        Dim fi As OSFolderInfo = mController.CurrentFolderInfo

        If fi Is Nothing Then
            Return
        End If

        Dim lPrefix As String = mController.Views(fi.ViewID).Caption

        Dim lAccessibleDescription As String

        If mController.ViewPathRoot(fi.ViewID) Is fi Then
            lAccessibleDescription = lPrefix
        Else
            lAccessibleDescription = lPrefix & " " & TextPool("110", "Folder:") & " " & fi.NodeData.Text
        End If

        lAccessibleDescription = lAccessibleDescription & TextPool("111", "Use context menu to navigate")

        mDialogCtrl.mListView.AccessibleName = lAccessibleDescription
        mViewSelector.AccessibleName = lAccessibleDescription
        mPathDropDown.AccessibleName = lAccessibleDescription

    End Sub

#Region "Async Notifications"
    ''' <summary>
    ''' Runs on the UI thread through Invoke; refresh enabling is updated too, since it depends on a
    ''' pending read.
    ''' </summary>
    Private Sub IndicateAsyncRequest(ByVal piPending As Boolean)
        If piPending Then
            Me.Cursor = Cursors.AppStarting
        Else
            Me.Cursor = Cursors.Default
        End If
        UpdateCommandRefresh()
    End Sub

    Private Sub UpdateCurrentFolderNodesAsync()
        Dim lCachedData As OSNodesTable
        lCachedData = mController.ReadFolderNodesFromCache(Nothing)
        UpdateCurrentFolderNodes(lCachedData)
    End Sub

    ''' <summary>
    ''' Sorting is reapplied after the nodes are shown. Open mode selects the first item so OK is
    ''' ready. Save mode leaves nothing selected, because a selected object would copy its names
    ''' into the Save fields through SelectedNodeChanged.
    ''' </summary>
    Private Sub UpdateCurrentFolderNodes(ByVal piNodes As OSNodesTable)
        mDialogCtrl.DisplayNodes(piNodes)
        mDialogCtrl.UpdateSorting(mController.CurrentView.SortBy, mController.CurrentView.SortOrder)
        If Mode = OSMode.Open Then
            mDialogCtrl.SelectFirstItem()
        Else
            mDialogCtrl.UnselectAllItems()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Linear search over the selector items by the view ID in their Tag; -1 when none matches.
    ''' </summary>
    Private Function GetViewIndex(ByVal piViewID As String) As Int32
        For i As Int32 = 0 To mViewSelector.GroupViewItems.Count - 1
            Dim lItem As Syncfusion.Windows.Forms.Tools.GroupViewItem = mViewSelector.GroupViewItems(i)
            If CStr(lItem.Tag) = piViewID Then
                Return i
            End If
        Next
        Return -1
    End Function

    Public ReadOnly Property Exception() As Exception
        Get
            Return mException
        End Get
    End Property

    ''' <summary>
    ''' Read by the caller after RunDialog; Nothing means no object was opened.
    ''' </summary>
    Public ReadOnly Property OpenResult() As OSOpenResult
        Get
            Return mOpenResult
        End Get
    End Property

    Public ReadOnly Property SaveResult() As OSSaveAsNewResult
        Get
            Return mSaveResult
        End Get
    End Property

    ''' <summary>
    ''' The cursor is also set on mDialogCtrl while it is visible, so wait and busy cursors show
    ''' over the list too.
    ''' </summary>
    Public Overrides Property Cursor() As System.Windows.Forms.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As System.Windows.Forms.Cursor)
            MyBase.Cursor = Value
            If Not mDialogCtrl Is Nothing AndAlso mDialogCtrl.Visible Then
                mDialogCtrl.Cursor = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Results are cleared and the controller and fields are prepared before the modal loop.
    ''' ShowDialog blocks until the form closes. Any exception the handlers stored in the meantime
    ''' is traced and rethrown to the caller.
    ''' </summary>
    Public Sub RunDialog(ByVal pContext As OSContext, ByVal pParentForm As Form, ByVal pTechName As String, ByVal pText As String, ByVal pDlgTitle As String)

        mOpenResult = Nothing
        mSaveResult = Nothing

        Me.InitController(pContext)
        Me.InitWithoutData(mController, pParentForm, pTechName, pText, pDlgTitle)

        mException = Nothing

        Me.ShowDialog()

        If Not mException Is Nothing Then
            Trace.WriteLine("OSDialogForm caught Exception: " & mException.Message)
            Trace.Flush()
            Throw mException
        End If
    End Sub

End Class
