Option Strict On
Option Explicit On 

Imports System.Threading
Imports dramevel.bi.et.common.BExCommon
Imports dramevel.bi.et.common.BExObjects
Imports dramevel.bi.et.common.BExMsg
Imports dramevel.bi.et.common.BExGuiHost
Imports dramevel.bi.et.common.BExRegistryServices

''' <summary>
''' Keeps one path per view, running from a dummy root to the current folder, and indexes every
''' folder of all paths in mFolders by FolderID.
''' </summary>
Friend NotInheritable Class OSDlgController

	Private Const cRegAppKey As String = "OS70"
	Private Const cRegKeyInitialDisplay As String = "INITIALDISPLAY"

	Private mContext As OSContext

    Private mViews As OSViewInfoList		' carries also CanBeSelected flag for each view (multi level selection mode)
    Private mFolders As Collection          ' key: folderID; item: OSFolderInfo
    Private mFolderPaths As Collection      ' key: ViewID; item: collection of folderInfos

    Private mDataProv As IOSDataProvider
    Private mCache As OSNodeCache

    ' -------------------- State Management Data -------------------

    ' independent of the current view
    Private mFolderCounter As Long          ' used to build unique folder keys
    Private mSelectedNode As OSNodeData     ' node selected in list view

    Private mSelectedSubObjType As BExObjectType    ' a bit odd in this module, but best place
    Private mShowProperties As Boolean              ' this should exist just once and independent from the current view

    Private mCommonSearchAttributes As OSAttributeList

    ' cache menu selections per view and display all views
    Private mCurrentFolderInfo As OSFolderInfo
    Private mCurrentDisplay As OSDisplayType
    Private mExceptions As Exception
    Private mMessageHandler As OSMessageHandler

#Region "Events store information to raise UI events"

    ' ------------------- UI-Event-Parameters ----------------------

	' note that there is much more event-relevant state information from mClientModules
	'  in the library interface (e.g. order of views, active presentation) 

	Public Event FolderPathsUpdated(ByVal sender As Object)  ' currentFolderInfo per view, FolderPaths per view, expansion state
	Public Event CurrentFolderNodesUpdated(ByVal sender As Object)
	Public Event PropertiesLoaded(ByVal sender As Object, ByVal e As OSCtrlEventArgsParamsLoaded)
    Public Event ShowPropertiesChanged(ByVal sender As Object)
    Public Event AsyncReadStarted(ByVal sender As Object)
    Public Event AsyncReadFinished(ByVal sender As Object)
    Public Event SyncReadStarted(ByVal sender As Object)
    Public Event SelectedSubObjTypeChanged(ByVal sender As Object)
    Public Event SyncReadFinished(ByVal sender As Object)
    Public Event SelectedNodeChanged(ByVal sender As Object)	' for the node selected in the list view
    Public Event DisplayChanged(ByVal sender As Object)         ' applies to all views
    Public Event CurrentViewSortingChanged(ByVal sender As Object)
    Public Event CurrentFolderChanged(ByVal sender As Object)	' for the node selected in the folder view

#End Region

#Region "Standard Interface (including Constructor)"

	''' <summary>
	''' The order matters here: object type infos, then views, folder paths and the initial folder,
	''' then the display from the registry, whose key needs ObjTypeInfo.
	''' </summary>
	Public Sub New(ByVal pContext As OSContext, _
				   ByVal piCallbackMessageHandler As OSAsyncMessageHandler, _
				   ByVal piCallbackExceptionHandler As OSAsyncExceptionHandler)
		' presupposes that the exception handler is set up prior to calling Controller.New
		mContext = pContext
        mDataProv = pContext.DataProv
        ' note: this message handler allows to collect many messages, an can turn exceptions into messages 
        mMessageHandler = New OSMessageHandler(piCallbackMessageHandler, piCallbackExceptionHandler)
        ' ------------------- Container instances ---------------------

        mCache = New OSNodeCache
        mFolders = New Collection
        mFolderPaths = New Collection
        mFolderCounter = 0

        ' initialize from service and client module parameters -------

        ' make sure the general ObjTypeInfos are in the data provider cache
        ' so at run time no delay occurs because of server accesses
        InitObjTypeInfos(mContext.ObjectType, mContext.SelectableSubObjectTypes)
        ' code below assumes OSObjTypeInfos are initialized and available via a sync call
        mViews = ObjTypeInfo(mContext.ObjectType).Views(mContext.Mode) ' ObjTypeInfo initializes and delivers views per mode
        ' Paths and roots must exist before InitialFolder runs, because it searches mFolders.
        InitFoldersFromViews()
        ' Assigned to the field, not the property, which bypasses the setter with its path check
        ' and events.
        mCurrentFolderInfo = InitialFolder
        mCurrentDisplay = GetDisplayFromRegistry(mContext.ObjectType)   ' same for all views

        ' initialize view independent user status

		mSelectedNode = Nothing
        ' With more than one selectable sub type the start value is 0, which
        ' SelectedSubObjTypeIsAll and CurrentSearchAttributes treat as all types.
        If mContext.SelectableSubObjectTypes.Length > 1 Then
            mSelectedSubObjType = BExObjectType.Undefined
        Else 
            mSelectedSubObjType = mContext.ObjectType
        End If
		mShowProperties = False

        ' initialize other operational data --------------------------

        mPendingAsyncRequests = New Collection
    End Sub

	Private Sub InitObjTypeInfos(ByVal piServiceObjType As BExObjectType, ByVal piSubObjTypes() As BExObjectType)

		' Init ObjTypeInfos of main obj type 
		Dim ObjTypeInfo As OSObjTypeInfo = mDataProv.GetObjTypeInfo(piServiceObjType)

		If piSubObjTypes Is Nothing Then Exit Sub

		' Init ObjTypeInfos of all possible sub obj types
		Dim ot As BExObjectType
		For Each ot In piSubObjTypes
			' The returned info is discarded; the call is made only to fill the data provider
			' cache.
			ObjTypeInfo = mDataProv.GetObjTypeInfo(ot)
		Next ot

	End Sub

    Public Property CurrentFolderInfo() As OSFolderInfo
        Get
            Return mCurrentFolderInfo
        End Get
        Set(ByVal value As OSFolderInfo)
            If value Is CurrentFolderInfo Then Exit Property

            ' The field is set first so that CurrentView below resolves to the view of the new
            ' folder, whose path is then searched and trimmed.
            mCurrentFolderInfo = value

            ' repair paths if required
            Dim folderPath As Collection
            Dim pos As Integer = -1
            folderPath = ViewPath(CurrentView.ViewID)
            pos = FindFolderPositionInPath(folderPath, CurrentFolderInfo)
            ' The comparison is by reference: the folder must be the very instance held in its
            ' view path, as added by ExpandFolderNode or InitFoldersFromViews. An equal copy is
            ' rejected.
            If pos = -1 Then _
                        Throw New OSInternalErrorException("Target Folder not in Path")
            ' Everything after the new folder is dropped from the path and from mFolders, so after
            ' every change the current folder is the leaf of its view path.
            DeletePathAfterPosition(folderPath, pos)

            ' Going through the property raises SelectedNodeChanged, when a node was selected,
            ' before CurrentFolderChanged.
            SelectedNode = Nothing      ' reset the selection.
            RaiseEvent CurrentFolderChanged(Me)
        End Set
    End Property

    Public Property CurrentDisplay() As OSDisplayType
        Get
            Return mCurrentDisplay
        End Get
        Set(ByVal piDisplay As OSDisplayType)
            If piDisplay = CurrentDisplay Then Exit Property
            ' The field must be set before SaveDisplayToRegistry runs, because that routine writes
            ' CurrentDisplay and the context object type, not the arguments it is given.
            mCurrentDisplay = piDisplay
            SaveDisplayToRegistry(piDisplay, Context.ObjectType)
            RaiseEvent DisplayChanged(Me)
        End Set
    End Property

	' info per view
    ReadOnly Property Views() As OSViewInfoList
        ' for initializing the view list in the UI, or for class internal purposes
        Get
            Return mViews
        End Get
    End Property

    ReadOnly Property Views(ByVal pViewID As String) As OSViewInfo
        Get
            Return mViews(pViewID)
        End Get
    End Property

    ' folderInfo and Path per view
    ReadOnly Property FolderPaths() As Collection
        Get
            Return mFolderPaths
        End Get
    End Property

	ReadOnly Property ViewPath(ByVal piViewID As String) As Collection
		' for initializing path area of the UI, or for class internal purposes
		Get
            Return CType(mFolderPaths.Item(piViewID), Collection)
		End Get
	End Property

	Public ReadOnly Property SearchFolderInfo() As OSFolderInfo
        ' Purpose: base folder for a potential search action
		Get
			' This needs a path for "SE"; ViewPath throws when no such view was set up.
			Return ViewPathRoot("SE")	' as defined in Views(FolderInfo Collection)
		End Get
	End Property

	ReadOnly Property ViewPathLeaf(ByVal piViewID As String) As OSFolderInfo
		' Purpose: the leaf of the path (always there, since the root is there),
		'   for refreshing the list of objs in the active folder of the active view.
		Get
            Dim folderPath As Collection
            folderPath = ViewPath(piViewID)
            ' Returns Nothing for an empty path. An unknown view ID already throws in ViewPath.
            If folderPath Is Nothing OrElse folderPath.Count = 0 Then
                Return Nothing
            End If
            Return CType(folderPath.Item(folderPath.Count), OSFolderInfo)
        End Get
    End Property

    ReadOnly Property ViewPathRoot(ByVal piViewID As String) As OSFolderInfo
        ' Purpose: the root of the path of a view
        Get
            Dim folderPath As Collection
            folderPath = ViewPath(piViewID)
            If folderPath Is Nothing OrElse folderPath.Count = 0 Then
                Return Nothing
            End If
            Return CType(folderPath.Item(1), OSFolderInfo)
        End Get
    End Property

    ReadOnly Property FolderInfos(ByVal pFolderID As String) As OSFolderInfo
        ' Purpose: Deliver folderInfo for a given folderID
        Get
            On Error Resume Next
            ' On Error Resume Next makes an unknown ID return Nothing instead of throwing.
            Return CType(mFolders.Item(pFolderID), OSFolderInfo)
            On Error GoTo 0
        End Get
    End Property

    ReadOnly Property ParentFolderInfo(ByVal piFolderInfo As OSFolderInfo) As OSFolderInfo
        ' Purpose: expand handling (disable the expander because folder is not pers)
        Get
            Dim found As Boolean
            Dim folderInfo As OSFolderInfo
            Dim path As Collection = ViewPath(piFolderInfo.ViewID)
            If path Is Nothing Then Return Nothing
            Dim preceding As OSFolderInfo = Nothing
            For Each folderInfo In path
                If folderInfo Is piFolderInfo Then
                    found = True
                    Exit For
                Else
                    preceding = folderInfo
                End If
            Next folderInfo
            ' Returns Nothing for a root, which has no predecessor, and for a folder not in its
            ' view path.
            If found Then Return preceding
            Return Nothing
        End Get
    End Property

	Public Sub ExpandFolderNode(ByVal piFolderNode As OSNodeData)
		' 1. Append a new folder to inactive view path, plus collection
		' 2. Set new folder as new active folder.
		Dim folderPath As Collection
		Dim newFolderInfo As OSFolderInfo

		' 1. add a folder to the path of the current view
        Dim viewID As String = CurrentView.ViewID
        folderPath = ViewPath(viewID)
        ' CreatePathFolder wraps piFolderNode without copying it, so the path folder shares this
        ' node instance.
        newFolderInfo = CreatePathFolder(viewID, piFolderNode)
		' The folder goes to the end of the path. Since the current folder is always the leaf, the
		' setter below finds it at the last position and trims nothing.
		folderPath.Add(newFolderInfo)
        ' Both containers must hold the folder, because DeletePathAfterPosition removes each
        ' trimmed path folder from mFolders by FolderID, and Collection.Remove throws for a
        ' missing key.
        mFolders.Add(newFolderInfo, newFolderInfo.FolderID)

		' 2. set new folder in view as active folder
		CurrentFolderInfo = newFolderInfo
	End Sub
#End Region

#Region "Read Access to Properties (advanced interface incl. Constructor)"

    ReadOnly Property CurrentView() As OSViewInfo
        Get
            Return Views(CurrentFolderInfo.ViewID)
        End Get
    End Property

    ReadOnly Property ObjTypeInfo() As OSObjTypeInfo
        ' via dataprovider cache
        Get
            Return mDataProv.GetObjTypeInfo(mContext.ObjectType)
        End Get
    End Property

    ReadOnly Property ObjTypeInfo(ByVal piObjType As BExObjectType) As OSObjTypeInfo
        ' via dataprovider cache
        Get
            Return mDataProv.GetObjTypeInfo(piObjType)
        End Get
    End Property

    ReadOnly Property HasFavoritesView() As Boolean
        Get
            For Each view As OSViewInfo In mViews
                If view.ViewID = "FA" Then
                    Return True
                End If
            Next view
            Return False
        End Get
    End Property

    ReadOnly Property Context() As OSContext
		' read only access to members like ObjType, CanCreateStructureObjs, ...
		Get
            Return mContext
		End Get
	End Property

#End Region

#Region "Advanced Controller Interface"

    Public Sub ClearFavoritesCache()
        ' clears the favorites view cache and resets the favorites view display
        mCache.ClearViewData("FA")
        Dim FavoritesPath As Collection = ViewPath("FA")
        ' Position 1 is the dummy root, which is kept; all expanded favorites folders after it are
        ' removed.
        DeletePathAfterPosition(FavoritesPath, 1)
        If CurrentView.ViewID = "FA" Then
            ' The setter exits early when the root is already current, so the selection is cleared
            ' explicitly below instead of relying on the setter.
            CurrentFolderInfo = ViewPathRoot("FA")
            SelectedNode = Nothing
        Else
            ' No folder change happens when another view is active, so this event alone announces
            ' the shortened path.
            RaiseEvent FolderPathsUpdated(Me)
        End If
    End Sub

    Public Sub ClearHistoryCache()
        ' clears the history cache
        mCache.ClearViewData("HI")
    End Sub

    Public Sub ClearCurrentViewCache()
        ' clears the cache of the current view
        mCache.ClearViewData(CurrentView.ViewID)
    End Sub

    Public Sub ReadCurrentProperties()
        ' Properties are read only while the properties area is shown.
        If mShowProperties _
                Then GetAndDisplayProperties(SelectedNode)
    End Sub

    Public Function ReadFolderNodesFromCache(Optional ByVal piFolderInfo As OSFolderInfo = Nothing) As OSNodesTable
        ' Returns the nodes table of piFolderInfo, if it is present in the cache.
        ' Otherwise returns Nothing.
        Dim GetNodesParams As OSGetNodesIParams
        Dim NodesEparams As OSGetNodesEParams

        ' Defaults to the current folder. Only the cache is read, with no server call.
        If piFolderInfo Is Nothing Then piFolderInfo = CurrentFolderInfo

        GetNodesParams = GetFolderReadParams(piFolderInfo)
        NodesEparams = mCache.GetEntry(GetNodesParams)
        If NodesEparams Is Nothing Then Return Nothing
        Return NodesEparams.NodesTable
    End Function

	Public Sub StartReadFolderNodes(Optional ByVal piFolderInfo As OSFolderInfo = Nothing)
        ' Controller extracts GetNodes Params from piFolder and Context.

        ' registers a request and checks whether the async call chain must be started.
        ' If this is true it starts the new async call chain and returns.
        ' If this is false (as the request is already in the queue) it just returns.

        Dim firstRequest As Boolean
        Dim newRequest As Boolean

        If piFolderInfo Is Nothing Then piFolderInfo = CurrentFolderInfo

        RegisterRequestFolderNodes(piFolderInfo, newRequest, firstRequest)
        ' A read already queued for this same folder instance is not started twice; the pending
        ' request delivers the result.
        If Not newRequest Then Exit Sub
        ' AsyncReadStarted fires only when the queue goes from empty to non-empty. It pairs with
        ' AsyncReadFinished, which fires when the queue is empty again.
        If firstRequest Then RaiseEvent AsyncReadStarted(Me)
        ' ReadFolderNodes runs on a thread-pool thread through delegate BeginInvoke.
        ' EndReadFolderNodes, and the events it raises, then run on that pool thread.
        Dim request As New OSRequestFolderNodes(AddressOf ReadFolderNodes, piFolderInfo, AddressOf EndReadFolderNodes)
        request.ExecuteAsync()
    End Sub

	Public Sub EndReadFolderNodes(ByVal piFolderInfo As OSFolderInfo)
        Dim isLastRequest As Boolean
		' The user may have moved to another folder while the read ran. The result is cached
		' either way, but it is announced only for the folder that is still current.
		If piFolderInfo Is CurrentFolderInfo Then
            RaiseEvent CurrentFolderNodesUpdated(Me)
		End If
        ' Unregistering comes after the event, so AsyncRequestIsPending still reports this folder
        ' while handlers of CurrentFolderNodesUpdated run.
        UnregisterRequestFolderNodes(piFolderInfo, isLastRequest)
        If isLastRequest Then RaiseEvent AsyncReadFinished(Me)
    End Sub

    ' async part 2
    ' call the server
    ' keep it purely functional

    Private Function ReadFolderNodes(ByVal piFolderInfo As OSFolderInfo) As OSNodesTable
		Dim NodesEParams As OSGetNodesEParams
		Dim ActiveFolder As OSNodeData = piFolderInfo.NodeData

        ' ************************************
        ' call data provider: get data ******
		Dim NodesIParams As OSGetNodesIParams = GetFolderReadParams(piFolderInfo)

		NodesEParams = Nothing

        Dim ViewNodeData As OSNodeData = Nothing

        Dim messages As BExMessages = Nothing
        Try
            mDataProv.GetNodes(NodesIParams, NodesEParams, ViewNodeData, messages)
        Catch ex As Exception
            ' there may be messages attached to the exception, hence put them into the message handler.
            mMessageHandler.AddMessages(messages)
            mMessageHandler.HandleException(ex)
            Return Nothing
        End Try
        mMessageHandler.AddMessages(messages)

        ' ***********************************
        ' post process data: *******************
        ' **** handle view specific stuff
        SyncLock Me
            If Not ViewNodeData Is Nothing Then _
                           UpdateViewNodeData(NodesIParams.ViewID, ViewNodeData)

            ' if any object type folder is selectable, then allow all objects in that folder to be selected.
            '  this is achieved by inserting objects of this type in that folder, whose ID has a leading underline.
            '  add the folder as leaf to the nodes table, if the current folder is a leaf.
            If NodeIsSelectableFolderObjectType(ActiveFolder) Then
                ' Prevents inserting the leaf a second time when the table already starts with it.
                If Not ContainsSelectableFolderAsLeaf(NodesEParams.NodesTable, ActiveFolder) Then
                    AddSelectableFolderAsLeaf(ActiveFolder, NodesEParams.NodesTable)
                End If
            End If

            ' save the result to the cache
            NodesEParams = mCache.AddAllNodes(NodesIParams, NodesEParams.NodesTable)
        End SyncLock

        Return NodesEParams.NodesTable
    End Function

    Public Function SearchNodes(ByVal piSearchParams As OSSearchParams, _
                                ByRef peMsgList As BExMessages) As OSNodesTable
        ' enhance the message list, in case there are messages for the replay.
        Dim SearchResult As OSNodesTable = Nothing

        If piSearchParams Is Nothing Then
            Throw New OSInternalErrorException("FindObjects: Search parameters expected")

        Else
			RaiseEvent SyncReadStarted(Me)
		    SearchResult = mDataProv.SearchNodes(piSearchParams, peMsgList)	' start a search action

            ' A Nothing result leaves the previous search parameters and result in the cache.
            If Not SearchResult Is Nothing Then
                ' save attributes and result in the node cache
                ' Purpose: filling advanced search fields again in case of no search selection,
                '          prevent double searches when clicking the folder again.
                mCache.LastSearchParams = piSearchParams
                mCache.LastSearchResult = SearchResult
            End If

            RaiseEvent SyncReadFinished(Me)
        End If
        Return SearchResult
    End Function

    Public Function CheckSave(ByVal piObjType As BExObjectType, _
                              ByVal piObjKey As String, _
                              ByVal piObjTechName As String, _
                              ByRef peMessageList As BExMessages) As OSCheckResult
        Dim CheckResult As OSCheckResult

        ' An empty key for a type without technical names needs no server call; a fixed all-clear
        ' result is returned instead.
        If (piObjKey = "") AndAlso ObjTypeInfo(piObjType).HasTechName = False Then
            ' Nothing entered, nothing selected: Everything is OK for non-technical objects.
            ' These objects are not categorized ...
			' note that the key can be nonempty when an existing object gets "saved as" with a technical name,
            '           but then the user starts typing a key and clears it again afterwards.
            '           In this case no message is put out that the name is incorrect.
            With CheckResult
                .OverallOK = True
                .TechNameOK = True
                .Authorized = True
                .ObjExists = False
                .ObjLockedByUser = False
                .LockUser = ""
                .WhereUsedList = New OSWhereUsedList
            End With
        Else
            RaiseEvent SyncReadStarted(Me)
            CheckResult = mDataProv.CheckSaveObject(piObjType, piObjKey, piObjTechName, peMessageList)
            RaiseEvent SyncReadFinished(Me)
        End If
        Return CheckResult
    End Function

    Public Function CheckDeleteObject(ByVal piObjType As BExObjectType, _
                                      ByVal piObjKey As String, _
                                      ByVal piObjTechName As String, _
                                      ByRef peMessageList As BExMessages) As OSCheckResult
        RaiseEvent SyncReadStarted(Me)
        CheckDeleteObject = mDataProv.CheckDeleteObject(piObjType, piObjKey, piObjTechName, peMessageList)
        RaiseEvent SyncReadFinished(Me)
    End Function

    Public Function CheckOverwrite(ByVal piObjType As BExObjectType, _
                                   ByVal piObjKey As String, _
                                   ByVal piObjTechName As String, _
                                   ByRef peMessages As BExMessages) As OSCheckResult
        Dim saveCheckResult As OSCheckResult
        Dim deleteCheckResult As OSCheckResult

        RaiseEvent SyncReadStarted(Me)

        ' Save: check not only overwrite but also save 
        saveCheckResult = mDataProv.CheckSaveObject(piObjType, piObjKey, piObjTechName, peMessages)
        ' Any failing save check ends the check here and its result is returned. The delete check,
        ' which tells whether the existing object may be replaced, runs only when saving is
        ' allowed.
        If (Not saveCheckResult.Authorized) OrElse (saveCheckResult.ObjLockedByUser) OrElse (Not saveCheckResult.OverallOK) Then
            ' if any of the relevant "save" checks
            ' returns an error code than there is no need to check if the (existing) report can be overwritten (result of delete check).
            RaiseEvent SyncReadFinished(Me)
            Return saveCheckResult
        End If

        ' Delete: Check is performed to see if it is alright to replace/overwrite an existing object.
        ' There is no need to check existence again in a separate webservice (already done in CheckSaveObject)
        deleteCheckResult = mDataProv.CheckDeleteObject(piObjType, piObjKey, piObjTechName, peMessages)

        RaiseEvent SyncReadFinished(Me)
        Return deleteCheckResult
    End Function

    Public Function TextExistsInCurrentView(ByVal piObjText As String) As Boolean
        ' For check save
        Dim nodesTable As OSNodesTable

        ' This calls ReadFolderNodes directly, bypassing the async queue. The server is read on
        ' the calling thread, and the cache entry of the current folder is refreshed.
        nodesTable = ReadFolderNodes(CurrentFolderInfo)
        If nodesTable Is Nothing Then Return False
        Dim node As OSNodeData
        For Each node In nodesTable
            ' The match is exact and case-sensitive, since Option Compare defaults to Binary.
            If node.Text = piObjText Then Return True
        Next node
        Return False
    End Function

    Public Function GetLastSearchParams() As OSSearchParams
        Return mCache.LastSearchParams
    End Function

    Public Function GetLastSearchResult() As OSNodesTable
        Return mCache.LastSearchResult
    End Function

    ''' <summary>
    ''' Updates the history entry on the server; the cached HI view is not cleared here.
    ''' </summary>
    Public Function PostProcessOpen(ByVal pNodeData As OSNodeData, ByRef peMessages As BExMessages) As Boolean
        ' returns True if opening was succesful
        If pNodeData Is Nothing Then Throw New OSInternalErrorException("PostProcessOpen: Selected Node is nothing")
        ' create or update HI entry for selected object
        PostProcessOpen = mDataProv.UpdateHistoryEntry( _
                    pNodeData.ObjType, pNodeData.ObjKeyInt, peMessages)
    End Function

    Public Function DeleteFolder(ByVal piSelectedNode As OSNodeData, _
                                 ByRef peMsgList As BExMessages) As OSDeleteResult
        ' return True if deletion was succesful.
        ' return false, if user wants to cancel the operation

        If piSelectedNode Is Nothing OrElse piSelectedNode.IsFolder = False Then _
                        Throw New OSInternalErrorException("Delete Folder: Folder expected")
        RaiseEvent SyncReadStarted(Me)
		DeleteFolder = mDataProv.DeleteFolder( _
                    CurrentFolderInfo.ViewID, piSelectedNode.RoleKey, peMsgList)
        RaiseEvent SyncReadFinished(Me)

        ' stuff in the cache must be removed
        If DeleteFolder.Deleted Then _
                DeleteFromCache(CurrentFolderInfo, piSelectedNode)
    End Function

    Public Function DeleteReference(ByVal piSelectedNode As OSNodeData, _
                                    ByRef peMsgList As BExMessages) As OSDeleteResult
        ' return True if deletion was succesful.
        ' return false, if user wants to cancel the operation
        Dim ViewID As String = CurrentFolderInfo.ViewID
        If piSelectedNode Is Nothing OrElse piSelectedNode.IsFolder Then _
                        Throw New OSInternalErrorException("Delete Folder Entry: Object expected")
        RaiseEvent SyncReadStarted(Me)
        ' History entries are deleted directly and their result is built here. Other views go
        ' through DeleteFolderEntry with the role key.
        If ViewID = "HI" Then
            ' Always allow deletion of history entries

			' pure history entry deletion, for nodes in other views there is a history deletion
            '  action in PostProcessDelete.
            DeleteReference = New OSDeleteResult
            DeleteReference.Deleted = mDataProv.DeleteHistoryEntry( _
                        piSelectedNode.ObjType, piSelectedNode.ObjKeyInt, peMsgList)

            ' set checkresult values for HI entries to "all clear" values
            With DeleteReference
                .CheckResult.ObjExists = True
                .CheckResult.TechNameOK = True
                .CheckResult.ObjLockedByUser = False
                .CheckResult.Authorized = True
                ' OverallOK follows the server result. The other flags are fixed, because removing
                ' a history entry involves no object checks.
                .CheckResult.OverallOK = .Deleted
            End With
        Else
            DeleteReference = mDataProv.DeleteFolderEntry( _
                    ViewID, piSelectedNode.ObjKeyInt, piSelectedNode.RoleKey, peMsgList)
        End If
        RaiseEvent SyncReadFinished(Me)

        ' stuff in the cache must be removed
        If DeleteReference.Deleted Then _
                DeleteFromCache(CurrentFolderInfo, piSelectedNode)
    End Function

    Public Function DeleteObject(ByVal piSelectedNode As OSNodeData, _
                                 ByVal piCanDeleteIfLockedByThisUser As Boolean, _
                                 ByVal piCanDeleteIfUsed As Boolean, _
                                 ByRef peMsgList As BExMessages) As OSDeleteResult
        Dim result As OSDeleteResult
        ' Note: As we need both password-protected delete and standard delete in
        '  CheckRoutine we cannot use the "DeleteObject"-value from ObjTypes: It forces
        '  Use of WebService with or without password.

        ' generic approach: try to do ...
        '                 : result is a "locked messages table" and a new password.
        '                 : return so that UI can display passw dialog.
        ' When calling from Use Cases, pass an empty (but initialized) password string.
        ' When pw is entered, create a "new password temp table" and call the routine again.
        ' Then call finally for real.

        If piSelectedNode Is Nothing OrElse piSelectedNode.IsFolder Then _
                        Throw New OSInternalErrorException("Delete Object: Object expected")

        RaiseEvent SyncReadStarted(Me)
        result = mDataProv.DeleteObject(piSelectedNode.ObjType, _
                                        piSelectedNode.ObjKeyInt, _
                                        piSelectedNode.TechName, _
                                        piCanDeleteIfLockedByThisUser, _
                                        piCanDeleteIfUsed, _
                                        peMsgList)
        RaiseEvent SyncReadFinished(Me) ' Do not delete from cache before deletion is done. The object could be locked for deletion
        ' so not necessary that the deletion is done.
        If result.Deleted Then
            DeleteFromCache(CurrentFolderInfo, piSelectedNode)
        End If

        Return result
    End Function

    Public Function CreateSubFolder(ByVal piName As String, ByRef peMsgList As BExMessages) As OSNodeData
        Dim viewID As String = CurrentFolderInfo.ViewID
        Dim parentNode As OSNodeData = CurrentFolderInfo.NodeData
        RaiseEvent SyncReadStarted(Me)
        CreateSubFolder = mDataProv.CreateFolder(viewID, parentNode.RoleKey, piName, peMsgList)
        RaiseEvent SyncReadFinished(Me)

        ' The new folder joins the parent's cached list only if that list was already read.
        ' ParentID links it to the current folder.
        If CreateSubFolder IsNot Nothing Then
            CreateSubFolder.ParentID = parentNode.NodeID
            AddToCache(parentNode, CreateSubFolder)
        End If
    End Function

    Public Function RenameFolder(ByVal piNode As OSNodeData, _
                                 ByVal piNewName As String, _
                                 ByRef peMsgList As BExMessages) As Boolean
        Dim viewID As String = CurrentFolderInfo.ViewID
        RaiseEvent SyncReadStarted(Me)
        ' On success the new name is written into piNode itself, so a cached table holding this
        ' instance shows it without a reread.
        RenameFolder = mDataProv.RenameFolder(viewID, piNode.RoleKey, piNewName, peMsgList)
        RaiseEvent SyncReadFinished(Me)

        If RenameFolder Then _
                piNode.Text = piNewName
        ' Do not invalidate the cache, since all the attributes of the folder remains the same except name.
    End Function

    Public Property SelectedNode() As OSNodeData
        ' the selected node in the current view
        Get
            Return mSelectedNode
        End Get
        Set(ByVal value As OSNodeData)
            ' The comparison is by reference; setting the same instance raises no event.
            If value Is SelectedNode Then Exit Property
            mSelectedNode = value
            RaiseEvent SelectedNodeChanged(Me)
        End Set
    End Property

    Public Property SelectedSubObjType() As BExObjectType

        Get
            Return mSelectedSubObjType
        End Get

        Set(ByVal piObjType As BExObjectType)
            If piObjType = SelectedSubObjType Then Exit Property
            mSelectedSubObjType = piObjType
            RaiseEvent SelectedSubObjTypeChanged(Me)
        End Set
    End Property
    Public ReadOnly Property SelectedSubObjTypeIsAll() As Boolean
        Get
            Return SelectedSubObjType = BExObjectType.Undefined
        End Get
    End Property
    Public ReadOnly Property CurrentSearchAttributes() As OSAttributeList
        Get
            Dim ot As BExObjectType = SelectedSubObjType
            If ot = BExObjectType.Undefined Then
                Return CommonSearchAttributes
            Else
                Return ObjTypeInfo(ot).SearchAttributes
            End If
        End Get
    End Property
    Public Property ShowProperties() As Boolean
        Get
            Return mShowProperties
        End Get
        Set(ByVal value As Boolean)
            If mShowProperties = value Then Exit Property
            mShowProperties = value
            RaiseEvent ShowPropertiesChanged(Me)
            ' The event is raised first, so the UI can open the properties area before
            ' PropertiesLoaded arrives.
            If mShowProperties Then ReadCurrentProperties()
        End Set
    End Property

    Public Sub ChangeCurrentViewSorting(ByVal piSortBy As OSNodeDataComponent, ByVal piSortOrder As SortOrder)
        ' Purpose: store a sorting per view

        If CurrentView.SortBy = piSortBy AndAlso CurrentView.SortOrder = piSortOrder Then
            Exit Sub
        End If

        CurrentView.SortBy = piSortBy
        CurrentView.SortOrder = piSortOrder
        RaiseEvent CurrentViewSortingChanged(Me)
    End Sub

#End Region

#Region "Controller internal functionality"

    Private Sub New()
        ' do not activate the default constructor
    End Sub

    ''' <summary>
    ''' These params serve as the cache key for GetEntry and AddAllNodes.
    ''' </summary>
    Private Function GetFolderReadParams(ByVal piFolder As OSFolderInfo) As OSGetNodesIParams
        ' Purpose: Return the GetNodes Params for a given folder and the current view.
        Dim NodesIParams As New OSGetNodesIParams(mContext, piFolder.ViewID, piFolder.NodeData.NodeID)
        ' to set sub object types even if the type is All.
        'Note:: Now tree GetNodes() interface is used and in that interface, all sub object types are always 
        ' used for processing. So no need to check the common search attributes while reading the nodes.
        NodesIParams.SelectableSubObjectTypes = mContext.SelectableSubObjectTypes
        GetFolderReadParams = NodesIParams
    End Function

	Private ReadOnly Property CommonSearchAttributes() As OSAttributeList
		Get
			' Built once, on first use, and kept for the controller's lifetime.
			If mCommonSearchAttributes Is Nothing Then _
							mCommonSearchAttributes = CreateCommonSearchAttributes()
			Return mCommonSearchAttributes
		End Get
	End Property

	''' <summary>
	''' Keeps each search attribute of the first selectable type that has a match, by Battr(Aattr),
	''' in every other selectable type. Example: attributes {x, y} and {y, z} give {y}. A single
	''' type gives all of its attributes, and no types give an empty list.
	''' </summary>
	Private Function CreateCommonSearchAttributes() As OSAttributeList
		Dim ot As Integer

		Dim attrAcommon As Boolean		   ' attribute A is common to all sos
		Dim attrBcommon As Boolean		   ' same for B -> three nested "for" loops below

		CreateCommonSearchAttributes = New OSAttributeList
		If mContext.SelectableSubObjectTypes.Length > 0 Then
			' check only for the common entries of service obj type "All" so far.
            Dim obA As OSObjTypeInfo = ObjTypeInfo(mContext.SelectableSubObjectTypes(0))
			Dim Battr As OSAttribute
			For Each Battr In obA.SearchAttributes()
				attrBcommon = True
                For ot = 1 To mContext.SelectableSubObjectTypes.Length - 1
                    Dim obC As OSObjTypeInfo = ObjTypeInfo(mContext.SelectableSubObjectTypes(ot))
                    attrAcommon = False
                    Dim Aattr As OSAttribute
                    For Each Aattr In obC.SearchAttributes()
                        If Battr(Aattr) Then
                            attrAcommon = True
                            Exit For
                        End If
                    Next Aattr
                    If attrAcommon = False Then
                        attrBcommon = False
                        Exit For
                    End If
                Next ot
                If attrBcommon Then
                    CreateCommonSearchAttributes.Add(Battr)
                End If
            Next Battr
        End If
    End Function

    Private Function FindFolderPositionInPath(ByVal piPath As Collection, ByVal piFolderInfo As OSFolderInfo) As Integer
        ' Purpose: Repair ViewPaths when switching to an active folder via an ID.
        Dim cnt As Integer
        For cnt = 1 To piPath.Count
            If CType(piPath.Item(cnt), OSFolderInfo) Is piFolderInfo Then Return cnt
        Next cnt
        Return -1
    End Function

    Private Sub DeletePathAfterPosition(ByVal pPath As Collection, ByVal pPos As Integer)
        ' also remove the folders from the folder list, i.e. delete the key.
        Dim cnt As Integer
        Dim folderInfo As OSFolderInfo
        ' Removes from the end, Count - pPos times. For example, 5 folders and pPos 2 remove items
        ' 5, 4 and 3. pPos 1 keeps only the root, and pPos at or past Count removes nothing.
        For cnt = 1 To pPath.Count - pPos
            folderInfo = CType(pPath.Item(pPath.Count), OSFolderInfo)
            ' A removed folder also leaves mFolders, so FolderInfos no longer finds its ID.
            mFolders.Remove(folderInfo.FolderID)
            pPath.Remove(pPath.Count)
        Next cnt
    End Sub

    Private Sub GetAndDisplayProperties(ByVal piNodeData As OSNodeData)

		Dim Eparams As OSGetNodesEParams
		Dim GetNodesParams As OSGetNodesIParams
		Dim CustomProps As OSParameterList

        Dim peMsgList As BExMessages = Nothing

		' for display purposes
		Dim generalProps As New OSParameterList
        CustomProps = Nothing   ' indicates if reading of custom props is performed

		If Not piNodeData Is Nothing AndAlso Not piNodeData.IsFolder _
						Then
            With ObjTypeInfo(piNodeData.ObjType)
                ' (no need for a search in Menu tree here)
				Dim k As String

                ' Type, Description, ... display in tabpage 1
                ' = key, text or techname: same as for edit
                k = OSGlobal.TextPool("069", "Type")
                generalProps.Add(New OSParameter("#OBJ_TYPE", k, OSSearchAttrType.StringVal, .ObjTypeText))
                k = OSGlobal.TextPool("002", "Description")
                generalProps.Add(New OSParameter("#OBJ_TEXT", k, OSSearchAttrType.StringVal, piNodeData.Text))
                If .HasTechName Then
                    k = OSGlobal.TextPool("003", "Technical Name")
                    generalProps.Add(New OSParameter("#OBJ_TECHNAME", k, _
                                OSSearchAttrType.StringVal, piNodeData.TechName))
                Else
                    k = OSGlobal.TextPool("088", "Key")
                    generalProps.Add(New OSParameter("#OBJ_KEY", k, OSSearchAttrType.StringVal, piNodeData.ObjKeyInt))
                End If

                ' Custom properties: PR folder with arbitrary number of properties (only two so far)
				' Properties PR folder (with some parameters set, folderID = "PR")
                If .HasProperties Then
                    ' Properties are cached under the pseudo view "PR", keyed by the node,
                    ' separately from folder reads.
                    GetNodesParams = New OSGetNodesIParams(mContext, "PR", piNodeData)
					Eparams = mCache.GetEntry(GetNodesParams)
					If Eparams Is Nothing Then
                        Eparams = New OSGetNodesEParams
                        ' Caution: has to be done "in place" here, otherwise we get a (possibly cacheable) WS call reading all folders.
                        Eparams.Properties = mDataProv.GetProperties(GetNodesParams.ObjectType, GetNodesParams.ObjectKey, peMsgList)
						' add properties to cache
                        Eparams = FillCacheWithProperties(GetNodesParams, Eparams.Properties)
                    End If
                    ' display the information or an empty list in the properties area.
                    CustomProps = Eparams.Properties
                End If
            End With
        End If
        ' AvailableProps table empty if no properties exist or custom properties not applicable 
        If CustomProps Is Nothing Then CustomProps = New OSParameterList

        ' A Nothing node sends an empty key to clear the area. A folder node sends its key, with
        ' no general or custom properties.
        If piNodeData Is Nothing Then
            ' clear data
            NotifyUIPropertiesLoaded("", False, generalProps, CustomProps, peMsgList)
        Else
            NotifyUIPropertiesLoaded(piNodeData.ObjKeyInt, piNodeData.IsFolder, generalProps, CustomProps, peMsgList)
        End If
    End Sub

    Private Sub AddSelectableFolderAsLeaf(ByVal piNodeData As OSNodeData, ByVal piNodesTable As OSNodesTable)
        ' Purpose: for object type folders in single level selection mode:
        '          add the containing folder as selectable leaf to the node table.
        '          piNodeData cannot be a leaf !
        Dim newNode As OSNodeData = piNodeData.Clone()
        newNode.IsFolder = False
        ' For example, NodeID "4711" becomes "_4711", which differs from the folder's own ID.
        newNode.NodeID = SelectableFolderAsLeafID(piNodeData)
        newNode.ParentID = piNodeData.NodeID
        ' The leaf is placed first in the table; ContainsSelectableFolderAsLeaf looks only at the
        ' first entry.
        piNodesTable.Insert(0, newNode)
    End Sub

    Private Function SelectableFolderAsLeafID(ByVal piNodeData As OSNodeData) As String
        Return "_" + piNodeData.NodeID
    End Function

    Private Function ContainsSelectableFolderAsLeaf(ByVal piNodesTable As OSNodesTable, ByVal piNodeData As OSNodeData) As Boolean
        ' An empty table cannot hold the leaf.
        If piNodesTable.Count = 0 Then Return False
        ' Treatment first node: if there is an _ and then a NodeID the folder as a selectable leaf node exists.
        Dim node As OSNodeData = piNodesTable.Item(1)	' first folder entry (Item is 1-based)
        With node	' avoid multiple indexing ops
            ' A folder entry in first position cannot be the inserted leaf.
            If .IsFolder Then Return False
            If (.ObjType = piNodeData.ObjType) AndAlso _
                    (.NodeID = SelectableFolderAsLeafID(piNodeData)) Then Return True
        End With
        Return False
    End Function

    Private Function NodeIsSelectableFolderObjectType(ByVal pNodeData As OSNodeData) As Boolean
        ' returns True if pNodeData represents a folder in a single level object type
        ' in single level mode, a folder can be selected the same way as an objects
        If pNodeData.IsFolder Then
            Dim ot As BExObjectType
            For Each ot In mContext.SelectableSubObjectTypes
                If pNodeData.ObjType = ot Then _
                        Return True
            Next
        End If
        Return False
    End Function

    Private Sub UpdateViewNodeData(ByVal pViewID As String, ByVal pViewNodeData As OSNodeData)
        ' The entry is replaced rather than updated: any existing key is removed before Add.
        If mCache.ViewNodeData.Contains(pViewID) Then _
            mCache.ViewNodeData.Remove(pViewID)
        mCache.ViewNodeData.Add(pViewID, pViewNodeData)

        ' update the corresponding folder info in the viewpath.
        Dim lCaption As String
        Dim path As Collection
        Dim firstFolderInfo As OSFolderInfo
        path = CType(mFolderPaths.Item(pViewID), Collection)
        ' Item 1 is the dummy root made by CreateDummyPathRoot. Its NodeData is replaced by the
        ' server's view node, but the caption text is kept.
        firstFolderInfo = CType(path.Item(1), OSFolderInfo)
        lCaption = firstFolderInfo.NodeData.Text
        firstFolderInfo.NodeData = pViewNodeData
        ' The caption is written into pViewNodeData itself, which is the same object just stored
        ' in mCache.ViewNodeData.
        firstFolderInfo.NodeData.Text = lCaption
    End Sub

    Private Function FillCacheWithProperties(ByVal pIParams As OSGetNodesIParams, ByVal pProperties As OSParameterList) As OSGetNodesEParams
        FillCacheWithProperties = New OSGetNodesEParams
        FillCacheWithProperties.Properties = pProperties
        mCache.Add(pIParams, FillCacheWithProperties)
    End Function

    Private Sub AddToCache(ByVal pParentFolder As OSNodeData, ByVal pNewNode As OSNodeData)
        ' Purpose: Add a neewly created folder to the list in the cache.
        Dim GetNodesParams As New OSGetNodesIParams(mContext, CurrentView.ViewID, pParentFolder.NodeID)
        ' there may not be a cache entry, since the currentFolder may not have been read.
        ' if the entry was read, the new node gets inserted.
        mCache.AddNodeToExistingEntry(GetNodesParams, pNewNode)
    End Sub

    Private Sub DeleteFromCache(ByVal pParentFolder As OSFolderInfo, ByVal pNodeData As OSNodeData)
        ' Purpose: Remove a folder from the list in the cache.
        Dim GetNodesParams As New OSGetNodesIParams(mContext, pParentFolder.ViewID, pParentFolder.NodeData.NodeID)
        Dim NodesEParams As OSGetNodesEParams
        mCache.RemoveNodeFromExistingEntry(GetNodesParams, pNodeData)

        ' remove node from any active state holder too.
        ' changes also propagates to pNodeData, since it is a reference to the same instance.
        NodesEParams = mCache.GetEntry(GetNodesParams)
        If NodesEParams Is Nothing Then Exit Sub
        NodesEParams.NodesTable.Remove(pNodeData)
    End Sub

#End Region

#Region "Async Handling (PART 3): Generate the UI Event"
    ' *************************************
    ' *************************************

    Private Sub NotifyUIPropertiesLoaded(ByVal piObjKey As String, _
                                         ByVal piIsFolder As Boolean, _
                                         ByVal piGeneralProps As OSParameterList, _
                                         ByVal piCustomProps As OSParameterList, _
                                         ByRef peMsgList As BExMessages)

        ' Purpose: Raise an event for filling of the properties area in the UI.

        Dim e As OSCtrlEventArgsParamsLoaded
        e = New OSCtrlEventArgsParamsLoaded()
        e.ObjKey = piObjKey
        e.GeneralProperties = piGeneralProps
        e.CustomProperties = piCustomProps
        e.Messages = peMsgList
        e.HasError = False
        RaiseEvent PropertiesLoaded(Me, e)

    End Sub

#End Region

#Region "Static Path functions (Init-Area)"

    Private Function GetDummyFolderID(ByVal pViewID As String) As String
        ' For example, "FA" gives "#DUMMYROOT_FA". There is one fixed root key per view.
        Return "#DUMMYROOT_" & pViewID
    End Function

    Private Function CreateDummyPathRoot(ByVal pView As OSViewInfo) As OSFolderInfo
        CreateDummyPathRoot = New OSFolderInfo
        CreateDummyPathRoot.FolderID = GetDummyFolderID(pView.ViewID)
        CreateDummyPathRoot.ViewID = pView.ViewID
        CreateDummyPathRoot.IsRoot = True
        CreateDummyPathRoot.NodeData = New OSNodeData
        With CreateDummyPathRoot.NodeData
            .NodeID = String.Empty
            .Text = pView.Caption
            .IsFolder = True
        End With
    End Function

    Private Function CreatePathFolder(ByVal pViewID As String, ByVal pNodeData As OSNodeData) As OSFolderInfo
        Dim NewFolderInfo As New OSFolderInfo
        With NewFolderInfo
            ' The counter is never reset, so IDs stay unique for the controller's lifetime. For
            ' example, the third expansion in view "FA" yields "FA3".
            mFolderCounter += 1
            .FolderID = pViewID & mFolderCounter
            .ViewID = pViewID
            .IsRoot = False
            .NodeData = pNodeData
        End With
        Return NewFolderInfo
    End Function

    Private Sub InitFoldersFromViews()
        ' Purpose: initialization of ViewPaths for all views
        Dim FolderPath As Collection
        Dim PathRoot As OSFolderInfo
        For Each OsView As OSViewInfo In Views
            ' NOTE: The ROLE VIEW shall be visible only if the user have assigned PFCG roles
            If OsView.ViewID = "RO" AndAlso UserHasAssignedPFCGRoles() = False Then
                Continue For
            End If
            FolderPath = New Collection
            PathRoot = CreateDummyPathRoot(OsView)
            ' Set only if no root was stored yet, so a root from an earlier initialization is
            ' kept.
            If OSGlobal.FirstPathRoot Is Nothing Then
                OSGlobal.FirstPathRoot = PathRoot
            End If
            FolderPath.Add(PathRoot, PathRoot.FolderID)
            mFolderPaths.Add(FolderPath, OsView.ViewID)
            ' The root sits in both the path and mFolders, under the same FolderID.
            mFolders.Add(PathRoot, PathRoot.FolderID)
        Next OsView
    End Sub

    Private ReadOnly Property InitialFolder() As OSFolderInfo
        ' Starts at the earliest possible folder
        Get
            Dim folderInfo As OSFolderInfo
            ' At construction mFolders holds only roots, in view order. HI is preferred, then FA,
            ' then SE, and otherwise the first root.
            For Each folderInfo In mFolders
                If folderInfo.ViewID = "HI" Then Return folderInfo
            Next folderInfo
            For Each folderInfo In mFolders
                If folderInfo.ViewID = "FA" Then Return folderInfo
            Next folderInfo
            For Each folderInfo In mFolders
                If folderInfo.ViewID = "SE" Then Return folderInfo
            Next folderInfo

            ' Collection indices start at 1.
            Return CType(mFolders(1), OSFolderInfo) ' first path root.
        End Get
    End Property

    Private Function UserHasAssignedPFCGRoles() As Boolean
        Return (mDataProv.GetAssignedPFCGRoles().Count > 0)
    End Function

#End Region

#Region "Static functions dealing with the registry"

    ' special treatment of display type because of analysis display and UI 

    Private Sub SaveDisplayToRegistry(ByVal piDisplay As OSDisplayType, ByVal piObjType As BExObjectType)
        ' Purpose: store the display type per object type in the registry
        RegistrySet(cRegAppKey, GetRegKeyInitialDisplay(mContext.ObjectType), GetRegStringValueInitialDisplay(CurrentDisplay))
    End Sub

    Private Function GetDisplayFromRegistry(ByVal piObjType As BExObjectType) As OSDisplayType
        ' Purpose: Initialize the display type per object type from registry
        Dim cStrValue As String = RegistryGet(cRegAppKey, GetRegKeyInitialDisplay(mContext.ObjectType), "")
        ' An empty or unknown registry value falls back to TextOnly.
        Return GetInitialDisplay(cStrValue)
    End Function

    Private Function GetRegKeyInitialDisplay(ByVal piObjType As BExObjectType) As String
        ' There is one registry key per object type: "INITIALDISPLAY_" followed by the type's
        ' server string, under app key "OS70".
        Return cRegKeyInitialDisplay & "_" & ObjTypeInfo(piObjType).ObjTypeServerString
    End Function

    Private Function GetRegStringValueInitialDisplay(ByVal piDisplay As OSDisplayType) As String
        Select Case piDisplay
            Case OSDisplayType.TextOnly : Return "TEXT"
            Case OSDisplayType.KeyOnly : Return "KEY"
            Case OSDisplayType.TextAndKey : Return "TEXT_KEY"
            Case OSDisplayType.KeyAndText : Return "KEY_TEXT"
            ' "???" reads back as TextOnly through GetInitialDisplay.
            Case Else : Return "???"
        End Select
    End Function

    Private Function GetInitialDisplay(ByVal piRegStringVal As String) As OSDisplayType
        Select Case piRegStringVal
            Case "TEXT" : Return OSDisplayType.TextOnly
            Case "KEY" : Return OSDisplayType.KeyOnly
            Case "TEXT_KEY" : Return OSDisplayType.TextAndKey
            Case "KEY_TEXT" : Return OSDisplayType.KeyAndText
            Case Else : Return OSDisplayType.TextOnly
        End Select
    End Function

#End Region

#Region "Inner Classes and Delegates for Exception- and Async Message/Exception Callback Handling"

    Private Class OSMessageHandler
        Private mCallbackMessageHandler As OSAsyncMessageHandler
        Private mCallbackExceptionHandler As OSAsyncExceptionHandler
        Private mMessages As dramevel.bi.et.common.BExMsg.BExMessages

        Public Sub New(ByVal piCallbackMessageHandler As OSAsyncMessageHandler, ByVal piCallbackExceptionHandler As OSAsyncExceptionHandler)
            mCallbackMessageHandler = piCallbackMessageHandler
            mCallbackExceptionHandler = piCallbackExceptionHandler
            mMessages = New dramevel.bi.et.common.BExMsg.BExMessages
        End Sub

        Public Sub AddMessages(ByVal piMessages As dramevel.bi.et.common.BExMsg.BExMessages, Optional ByVal piDoHandle As Boolean = True)
            SyncLock Me
                ' Nothing and empty lists are ignored. Exit Sub inside SyncLock still releases the
                ' lock. With piDoHandle False, messages are only collected until HandleMessages
                ' runs.
                If piMessages Is Nothing OrElse piMessages.Count = 0 Then Exit Sub
                mMessages.Append(piMessages)
                If piDoHandle Then HandleMessages()
            End SyncLock
        End Sub

        Public Sub HandleException(ByVal piException As Exception)
            ' do not cache messages attached to the exception, since the application should not continue ...
            If mCallbackExceptionHandler IsNot Nothing Then
                ' Without an exception callback, the exception is not passed on.
                If piException Is Nothing Then Exit Sub
                mCallbackExceptionHandler(piException)
            End If
        End Sub

        Public Sub HandleMessages()
            SyncLock Me
                If mCallbackMessageHandler Is Nothing OrElse _
                        mMessages.Count = 0 Then Exit Sub
                ' The callback receives the same list instance that is cleared right after, so it
                ' must copy anything it keeps. Each message is reported only once.
                mCallbackMessageHandler(mMessages)
                mMessages.Clear()
            End SyncLock
        End Sub

    End Class

    Private Class OSRequestFolderNodes

        Private mCall As OSCallReadFolderNodes
        Private mFolderInfo As OSFolderInfo
        Private mCallback As OSCallbackReadFolderNodes

        Public Sub New(ByVal piCall As OSCallReadFolderNodes, ByVal piFolderInfo As OSFolderInfo, ByVal piCallback As OSCallbackReadFolderNodes)
            mCall = piCall
            mCallback = piCallback
            mFolderInfo = piFolderInfo
        End Sub

        Public Sub ExecuteAsync()
            ' No state object is passed; Callback takes the folder from mFolderInfo.
            mCall.BeginInvoke(mFolderInfo, AddressOf Callback, Nothing)
        End Sub

        Public Sub Callback(ByVal ar As IAsyncResult)
            ' EndInvoke completes the delegate call and rethrows, on this thread, any exception
            ' from ReadFolderNodes. Such an exception is traced, and mCallback runs in any case.
            Try
                mCall.EndInvoke(ar)
            Catch ex As Exception
                System.Diagnostics.Trace.TraceError(ex.ToString())
            End Try
            ' Core module frees the handle automatically (EndInvoke called)
            'handlers of events of the Controller run in the UIs thread context
            'run back in the Controller thread context for finalization of the async call chain
            mCallback(mFolderInfo)
        End Sub

    End Class

    Private Delegate Sub AsyncDataRead()

    Private Delegate Function OSCallReadFolderNodes(ByVal piFolderInfo As OSFolderInfo) As OSNodesTable 'throws OSSystemException
    ' Delegate which is called after finishing the asynchronous routine
    Private Delegate Sub OSCallbackReadFolderNodes(ByVal piFolderInfo As OSFolderInfo)

#End Region

#Region "Code for Async Behaviour"

    Private mPendingAsyncRequests As Collection   ' Items : folderinfo waiting for asyncnodes reading

    Private Sub RegisterRequestFolderNodes(ByVal piFolderInfo As OSFolderInfo, ByRef peIsNewRequest As Boolean, ByRef peIsFirstRequest As Boolean)
        ' peIsNewRequest returns True if no request for piFolderInfo is waiting in the queue.
        ' peIsFirstRequest returns True if the request queue is empty.
        ' ************************************
        ' put reading parameters into the queue.
        SyncLock Me
            ' Computed before adding, so it is True only for the request that finds an empty
            ' queue.
            peIsFirstRequest = (mPendingAsyncRequests.Count = 0)
            peIsNewRequest = True
            For Each test As OSFolderInfo In mPendingAsyncRequests
                If test Is piFolderInfo Then
                    peIsNewRequest = False
                    ' Exit Sub leaves the SyncLock block and releases the lock.
                    Exit Sub
                End If
            Next test
            mPendingAsyncRequests.Add(piFolderInfo)
        End SyncLock
    End Sub

    Private Sub UnregisterRequestFolderNodes(ByVal piFolderInfo As OSFolderInfo, ByRef peIsLastRequest As Boolean)
        ' remove the request of piFolderInfo (if it exists) from the queue;
        '  peIsLastRequest is true if the queue becomes empty.
        Dim test As OSFolderInfo
        SyncLock Me
            Dim ixFolder As Integer = -1
            ' Only the first match is removed; registration never adds the same folder twice.
            For cnt As Integer = 1 To mPendingAsyncRequests.Count
                test = CType(mPendingAsyncRequests.Item(cnt), OSFolderInfo)
                If test Is piFolderInfo Then
                    ixFolder = cnt
                    Exit For
                End If
            Next cnt
            If ixFolder <> -1 Then mPendingAsyncRequests.Remove(ixFolder)
            ' Also True when the folder was not registered and the queue is empty.
            peIsLastRequest = (mPendingAsyncRequests.Count = 0)

        End SyncLock
    End Sub

    Public ReadOnly Property AsyncRequestIsPending() As Boolean
        Get
            SyncLock Me
                AsyncRequestIsPending = (mPendingAsyncRequests.Count > 0)
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property AsyncRequestIsPending(ByVal piViewID As String) As Boolean
        Get
            SyncLock Me
                For Each test As OSFolderInfo In mPendingAsyncRequests
                    ' True while any folder of that view still waits for its read.
                    If test.ViewID = piViewID Then Return True
                Next test
                Return False
            End SyncLock
        End Get
    End Property

#End Region

End Class
