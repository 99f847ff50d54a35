' Holds the state of one query-designer session: the current query, the main window, a stack of
' command managers, a shared command registry and the edit pools. Run checks the component version
' and server capability, installs unhandled-exception handlers and calls Init, then blocks in a
' message loop or a modal dialog. The window's AfterDisplay event starts loading, on a worker
' thread unless SyncLoad has set mSyncCall, and each path ends in OutputInvoke on the UI thread,
' which fills the views. Exit and Quit both go through EndApplication, whose PreventDataLoss may
' save changed elements and then discards the current query.
Imports System.Threading
Imports System.Timers
Imports System.IO

Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.BExMsg
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.SharedImageList
Imports dramevel.bi.et.QDesign.QDesign

''' <summary>
''' Implements IDisposable so that the Application.Idle handler attached in the constructor can be
''' detached again.
''' </summary>
Friend Class QDbApplicationData
  Implements IDisposable
  ''' <summary>
  ''' Raised by OnInitialized at the start of the AfterDisplay handler, before the load request is
  ''' read or any loading thread starts.
  ''' </summary>
  Public Event Initialized(ByVal iSender As Object, ByVal iE As EventArgs)
  ''' <summary>
  ''' Raised only from the TechnicalNamePresentation setter, and only when the new value differs
  ''' from the stored one.
  ''' </summary>
  Public Event TechnicalNamePresentationChanged(ByVal iNewValue As QDeTechnicalNamePresentation)
  ''' <summary>
  ''' A new thread is created on each AfterDisplay that is not part of a synchronous load. Its entry
  ''' point is the parameterless LoadFromServer.
  ''' </summary>
  Private mLoadThread As Threading.Thread

  ''' <summary>
  ''' When True, the AfterDisplay handler starts no thread and LoadFromServer does not marshal
  ''' OutputInvoke. SyncLoad sets it, and only Init clears it, so it stays True after a synchronous
  ''' load until the next Init.
  ''' </summary>
  Private mSyncCall As Boolean
  'contains information about what to load
  Private mLoadInfo As QDsLoadInfo
  ''' <summary>
  ''' Chooses how the window runs and how it is closed: Application.Run with Application.Exit, or
  ''' ShowDialog with a dialog result.
  ''' </summary>
  Private mStartedAsApplication As Boolean
  ''' <summary>
  ''' Returned by Run. Exit sets it from the outcome of EndApplication, Quit sets it to False, and
  ''' Run never resets it.
  ''' </summary>
  Private mQueryDesignerResult As Boolean

  ''' <summary>
  ''' Set by Exit when the application really ended, so that a later Quit cannot overwrite the
  ''' result Exit produced.
  ''' </summary>
  Private mExitCalled As Boolean

  ''' <summary>
  ''' The request the loader acts on. The LoadInfo setter assigns it with mLoadInfo, and the Sync*
  ''' methods clear and refill it before loading.
  ''' </summary>
  Private mAsyncLoadInfo As QDsLoadInfo

  ''' <summary>
  ''' WithEvents, so the RedisplayNecessary handler stays attached to whichever query is assigned
  ''' here, including the Empty sentinel.
  ''' </summary>
  Private WithEvents mQuery As QDbQuery
  ''' <summary>
  ''' WithEvents, so the window's AfterDisplay event starts loading through the LoadFromServer
  ''' handler.
  ''' </summary>
  Private WithEvents mMainWindow As QDfMain
  ''' <summary>
  ''' Re-armed on every Application.Idle and disabled by its own Elapsed handler, so it fires at
  ''' most once per re-arm.
  ''' </summary>
  Private WithEvents mIdleTimer As New System.Timers.Timer
  Private mTechnicalNamePresentation As QDeTechnicalNamePresentation

  ''' <summary>
  ''' Shared, so every instance uses one registry, and each constructor adds its own command objects
  ''' to it through InitCommands.
  ''' </summary>
  Private Shared msCommands As New QDcCommand("QDbApplicationData")
  ''' <summary>
  ''' The bottom entry is the main command manager pushed by Init. CommandManagerPop never removes
  ''' that last entry, so CurrentCommandManager falls back to it.
  ''' </summary>
  Private mCommandManagerStack As New Stack

  Private mMainCommandManager As QDbCommandManager

  ''' <summary>
  ''' Created empty here. This class never adds to it; other code does so through the
  ''' CurrentlyEditedElements property.
  ''' </summary>
  Private mCurrentlyEditedElements As New QDcElement("QDbApplicationData-CurrentlyEditedElements")

  ''' <summary>
  ''' The pools receive Me in the field initializers, which run before the constructor body, so they
  ''' exist before InitCommands creates the commands.
  ''' </summary>
  Private mPoolEditVariable As New QDbPoolEditVariable(Me)
  Private mPoolEditSelection As New QDbPoolEditSelection(Me)
  Private mPoolEditFormula As New QDbPoolEditFormula(Me)
  Private mPoolEditCondition As New QDbPoolEditCondition(Me)
  Private mPoolEditException As New QDbPoolEditException(Me)
  Private mPoolSelectHier As New QDbPoolSelectHier(Me)
  ''' <summary>
  ''' A second, separate pool of the same type as mPoolSelectHier, kept for hierarchy selection on
  ''' variables.
  ''' </summary>
  Private mPoolSelectHierForVar As New QDbPoolSelectHier(Me)

  ''' <summary>
  ''' Public, so other code can name an area to reopen after the next OutputInvoke, which then
  ''' resets it to Nil.
  ''' </summary>
  Public mLastFocusArea As QDeAreaType = QDeAreaType.Nil
  Private disposedValue As Boolean = False        ' To detect redundant calls

  Private mIdleElapsedCount As Integer

  ''' <summary>
  ''' Overridable hook. The AfterDisplay handler calls it before any loading starts.
  ''' </summary>
  Protected Overridable Sub OnInitialized()
    RaiseEvent Initialized(Me, System.EventArgs.Empty)
  End Sub

  ''' <summary>
  ''' Raises the event first and then rebuilds the window title, which depends on the presentation
  ''' setting.
  ''' </summary>
  Protected Overridable Sub OnTechnicalNamePresentationChanged(ByVal iNewValue As QDeTechnicalNamePresentation)
    RaiseEvent TechnicalNamePresentationChanged(iNewValue)
    Me.UpdateTitelbar()
  End Sub

  Private Sub mQuery_RedisplayNecessary(ByVal iSender As Object, ByVal iEventArgs As QDaChangeDetailEventArgs) Handles mQuery.RedisplayNecessary
    Me.UpdateTitelbar()
  End Sub

  ''' <summary>
  ''' Application.Idle fires each time the message queue empties. Setting Interval on an enabled
  ''' System.Timers.Timer restarts its countdown, so Elapsed fires 5 seconds after the last idle
  ''' event. The empty Catch keeps timer errors during window shutdown from escaping the idle event.
  ''' </summary>
  Private Sub IdleHandler(ByVal iSender As Object, ByVal iE As EventArgs)
    Try
      mIdleTimer.Interval = 5000
      mIdleTimer.Enabled = True
    Catch ex As Exception
      'hmm -- timer seems to throw an exception if we close the Query Designer dialog from the
      ' dialog's close box (we commonly exit using the "Get Data into MS Excel" command)
    End Try
  End Sub

  ''' <summary>
  ''' Runs on a thread-pool thread, because the timer has no synchronizing object. Disabling the
  ''' timer first means each re-arm is counted once.
  ''' </summary>
  Private Sub IdleElapsedHandler(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles mIdleTimer.Elapsed
    mIdleTimer.Enabled = False
    mIdleElapsedCount += 1
  End Sub

  ''' <summary>
  ''' Registers one instance of every command, each bound to this object, in the shared registry.
  ''' </summary>
  Private Sub InitCommands()
    msCommands.Add(New QDbCommandAbout(Me), False)
    msCommands.Add(New QDbCommandAddConditionLine(Me), False)
    msCommands.Add(New QDbCommandAddExceptionValue(Me), False)
    msCommands.Add(New QDbCommandAddExceptionRestriction(Me), False)
    msCommands.Add(New QDbCommandAssignCharacteristic(Me), False)
    msCommands.Add(New QDbCommandChangeEditDisplay(Me), False)
    msCommands.Add(New QDbCommandCheck(Me), False)
    msCommands.Add(New QDbCommandCollapse(Me), False)
    msCommands.Add(New QDbCommandCollapseAll(Me), False)
    msCommands.Add(New QDbCommandConstantSelection(Me), False)
    msCommands.Add(New QDbCommandCopy(Me), False)
    msCommands.Add(New QDbCommandCreateInverseFormulas(Me), False)
    msCommands.Add(New QDbCommandCut(Me), False)
    msCommands.Add(New QDbCommandDelete(Me), False)
    msCommands.Add(New QDbCommandDeleteQuery(Me), False)
    msCommands.Add(New QDbCommandDeleteToken(Me), False)
    msCommands.Add(New QDbCommandDereference(Me), False)
    msCommands.Add(New QDbCommandDocument(Me), False)
    msCommands.Add(New QDbCommandDocumentQuery(Me), False)
    msCommands.Add(New QDbCommandDrop(Me), False)
    msCommands.Add(New QDbCommandEditText(Me), False)
    msCommands.Add(New QDbCommandEditElement(Me), False)
    msCommands.Add(New QDbCommandMessageCorrect(Me), False)
    msCommands.Add(New QDbCommandMessageExplain(Me), False)
    msCommands.Add(New QDbCommandMessageHelp(Me), False)
    msCommands.Add(New QDbCommandMessageNavigate(Me), False)
    msCommands.Add(New QDbCommandExit(Me), False)
    msCommands.Add(New QDbCommandExpand(Me), False)
    msCommands.Add(New QDbCommandExpandAll(Me), False)
    msCommands.Add(New QDbCommandHelp(Me), False)
    msCommands.Add(New QDbCommandInsertToken(Me), False)
    msCommands.Add(New QDbCommandInverseFormulaDown(Me), False)
    msCommands.Add(New QDbCommandInverseFormulaUp(Me), False)
    msCommands.Add(New QDbCommandNewCalculated(Me), False)
    msCommands.Add(New QDbCommandNewCondition(Me), False)
    msCommands.Add(New QDbCommandNewConditionLine(Me), False)
    msCommands.Add(New QDbCommandNewException(Me), False)
    msCommands.Add(New QDbCommandNewExceptionValue(Me), False)
    msCommands.Add(New QDbCommandNewExceptionRestriction(Me), False)
    msCommands.Add(New QDbCommandNewFormatter(Me), False)
    msCommands.Add(New QDbCommandNewFormula(Me), False)
    msCommands.Add(New QDbCommandNewQuery(Me), False)
    msCommands.Add(New QDbCommandNewReference(Me), False)
    msCommands.Add(New QDbCommandNewRestricted(Me), False)
    msCommands.Add(New QDbCommandNewSelection(Me), False)
    msCommands.Add(New QDbCommandNewStructure(Me), False)
    msCommands.Add(New QDbCommandNewVariable(Me), False)
    msCommands.Add(New QDbCommandOpenQuery(Me), False)
    msCommands.Add(New QDbCommandOptions(Me), False)
    msCommands.Add(New QDbCommandPaste(Me), False)
    msCommands.Add(New QDbCommandPasteAsChild(Me), False)
    msCommands.Add(New QDbCommandPredefinedDefault(Me), False)
    msCommands.Add(New QDbCommandPredefinedOldQueryDesginer(Me), False)
    msCommands.Add(New QDbCommandPreview(Me), False)
    msCommands.Add(New QDbCommandPrint(Me), False)
    msCommands.Add(New QDbCommandPropertiesQuery(Me), False)
    msCommands.Add(New QDbCommandPropertyChange(Me), False)
    msCommands.Add(New QDbCommandPublish(Me), False)
    msCommands.Add(New QDbCommandPublishInBroadcaster(Me), False)
    msCommands.Add(New QDbCommandPublishInPortal(Me), False)
    msCommands.Add(New QDbCommandPublishInRole(Me), False)
    msCommands.Add(New QDbCommandQuit(Me), False)
    msCommands.Add(New QDbCommandRefresh(Me), False)
    msCommands.Add(New QDbCommandRemoveConditionLine(Me), False)
    msCommands.Add(New QDbCommandRemoveModelObject(Me), False)
    msCommands.Add(New QDbCommandRemoveExceptionValue(Me), False)
    msCommands.Add(New QDbCommandRemoveExceptionRestriction(Me), False)
    msCommands.Add(New QDbCommandRemoveVariableDefaultValues(Me), False)
    msCommands.Add(New QDbCommandSaveAll(Me), False)
    msCommands.Add(New QDbCommandSaveElement(Me), False)
    msCommands.Add(New QDbCommandSaveQuery(Me), False)
    msCommands.Add(New QDbCommandSaveAsElement(Me), False)
    msCommands.Add(New QDbCommandSaveAsQuery(Me), False)
    msCommands.Add(New QDbCommandSearch(Me), False)
    msCommands.Add(New QDbCommandSearchNext(Me), False)
    msCommands.Add(New QDbCommandSelectAll(Me), False)
    msCommands.Add(New QDbCommandSelectConditionLine(Me), False)
    msCommands.Add(New QDbCommandSelectExceptionValue(Me), False)
    msCommands.Add(New QDbCommandSelectExceptionRestriction(Me), False)
    msCommands.Add(New QDbCommandSelectHierarchy(Me), False)
    msCommands.Add(New QDbCommandSelectHierarchyForVar(Me), False)
    msCommands.Add(New QDbCommandSelectQuery(Me), False)
    msCommands.Add(New QDbCommandSelectValue(Me), False)
    msCommands.Add(New QDbCommandSelectValues(Me), False)
    msCommands.Add(New QDbCommandSelectVariable(Me), False)
    msCommands.Add(New QDbCommandTechnicalNameToggle(Me), False)
    msCommands.Add(New QDbCommandTechnicalNameKey(Me), False)
    msCommands.Add(New QDbCommandTechnicalNameKeyText(Me), False)
    msCommands.Add(New QDbCommandTechnicalNameText(Me), False)
    msCommands.Add(New QDbCommandTechnicalNameTextKey(Me), False)
    msCommands.Add(New QDbCommandTechnicalNameUID(Me), False)
    msCommands.Add(New QDbCommandWhereUsed(Me), False)
    msCommands.Add(New QDbCommandWhereUsedQuery(Me), False)
    msCommands.Add(New QDbCommandVariableOrderUp(Me), False)
    msCommands.Add(New QDbCommandVariableOrderDown(Me), False)
    msCommands.Add(New QDbCommandViewAssistant(Me), False)
    msCommands.Add(New QDbCommandViewCells(Me), False)
    msCommands.Add(New QDbCommandViewConditions(Me), False)
    msCommands.Add(New QDbCommandViewDocumentation(Me), False)
    msCommands.Add(New QDbCommandViewExceptions(Me), False)
    msCommands.Add(New QDbCommandViewFilter(Me), False)
    msCommands.Add(New QDbCommandViewFlat(Me), False)
    msCommands.Add(New QDbCommandViewInfoProvider(Me), False)
    msCommands.Add(New QDbCommandViewQueryView(Me), False)
    msCommands.Add(New QDbCommandViewProperties(Me), False)
    msCommands.Add(New QDbCommandViewSearchResults(Me), False)
    msCommands.Add(New QDbCommandViewServerMessages(Me), False)
    msCommands.Add(New QDbCommandViewTaskBar(Me), False)
    msCommands.Add(New QDbCommandViewMessages(Me), False)
    msCommands.Add(New QDbCommandViewWhereUsed(Me), False)
    ' Runs after the whole list is registered, so the relation setup can see the technical-name
    ' commands added just above.
    QDbCommandTechnicalNameToggle.InitCommandRelations(msCommands)
  End Sub

  ''' <summary>
  ''' The Idle handler added here is removed by Dispose(True). mQuery starts as the Empty sentinel,
  ''' which QueryName, InfoProviderName, LoadQuery and PreventDataLoss compare by reference to mean
  ''' that no query is loaded.
  ''' </summary>
  Public Sub New()
    AddHandler System.Windows.Forms.Application.Idle, AddressOf IdleHandler
    mQuery = QDbQuery.Empty

    InitCommands()
  End Sub

  Public ReadOnly Property MainCommandManager() As QDbCommandManager
    Get
      MainCommandManager = mMainCommandManager
    End Get
  End Property

  ''' <summary>
  ''' Returns Nothing while the stack is empty, which is the case until Init has pushed the main
  ''' manager.
  ''' </summary>
  Public Function CurrentCommandManager() As QDbCommandManager
    CurrentCommandManager = Nothing
    If mCommandManagerStack.Count > 0 Then
      CurrentCommandManager = CType(mCommandManagerStack.Peek, QDbCommandManager)
    End If
  End Function

  Public Sub CommandManagerPush(ByVal iCommandManager As QDbCommandManager)
    mCommandManagerStack.Push(iCommandManager)
  End Sub

  ''' <summary>
  ''' Pops only while more than one entry remains. With one entry it returns that entry without
  ''' removing it, and with none it returns Nothing.
  ''' </summary>
  Public Function CommandManagerPop() As QDbCommandManager
    If mCommandManagerStack.Count > 1 Then
      CommandManagerPop = CType(mCommandManagerStack.Pop, QDbCommandManager)
    Else
      CommandManagerPop = CurrentCommandManager()
    End If
  End Function

  Public Shared Function Commands() As QDcCommand
    Commands = msCommands
  End Function

  Public ReadOnly Property StartedAsApplication() As Boolean
    Get
      StartedAsApplication = mStartedAsApplication
    End Get
  End Property

  ''' <summary>
  ''' The setter writes the same value into both mLoadInfo and mAsyncLoadInfo.
  ''' </summary>
  Public Property LoadInfo() As QDsLoadInfo
    Get
      LoadInfo = mLoadInfo
    End Get
    Set(ByVal Value As QDsLoadInfo)
      mLoadInfo = Value
      mAsyncLoadInfo = Value
    End Set
  End Property

  ' for later use in Modules
  Public ReadOnly Property QueryName() As String
    Get
      ' While only the Empty sentinel is loaded, the name comes from the load request instead of a
      ' query.
      If Query Is QDbQuery.Empty Then
        QueryName = mLoadInfo.QueryName
      Else
        QueryName = Query.Name.Value
      End If
    End Get
  End Property

  ' for later use in Modules
  Public ReadOnly Property InfoProviderName() As String
    Get
      ' Same fallback as QueryName. Otherwise the name is read through InfoProvider, which is the
      ' current query's provider.
      If Query Is QDbQuery.Empty Then
        InfoProviderName = mLoadInfo.InfoProviderName
      Else
        InfoProviderName = InfoProvider.Name.Value
      End If
    End Get
  End Property

  Public ReadOnly Property InfoProvider() As QDbInfoProvider
    Get
      InfoProvider = mQuery.InfoProvider
    End Get
  End Property

  Public Property Query() As QDbQuery
    Get
      Query = mQuery
    End Get
    Set(ByVal Value As QDbQuery)
      mQuery = Value
    End Set
  End Property

  Public ReadOnly Property MainWindow() As QDfMain
    Get
      MainWindow = mMainWindow
    End Get
  End Property

  Public ReadOnly Property CurrentlyEditedElements() As QDcElement
    Get
      CurrentlyEditedElements = mCurrentlyEditedElements
    End Get
  End Property

  Public ReadOnly Property PoolEditVariable() As QDbPoolEditVariable
    Get
      PoolEditVariable = mPoolEditVariable
    End Get
  End Property

  Public ReadOnly Property PoolEditSelection() As QDbPoolEditSelection
    Get
      PoolEditSelection = mPoolEditSelection
    End Get
  End Property

  Public ReadOnly Property PoolEditFormula() As QDbPoolEditFormula
    Get
      PoolEditFormula = mPoolEditFormula
    End Get
  End Property

  Public ReadOnly Property PoolEditCondition() As QDbPoolEditCondition
    Get
      PoolEditCondition = mPoolEditCondition
    End Get
  End Property

  Public ReadOnly Property PoolEditException() As QDbPoolEditException
    Get
      PoolEditException = mPoolEditException
    End Get
  End Property

  Public ReadOnly Property PoolSelectHier() As QDbPoolSelectHier
    Get
      PoolSelectHier = mPoolSelectHier
    End Get
  End Property

  Public ReadOnly Property PoolSelectHierForVar() As QDbPoolSelectHier
    Get
      PoolSelectHierForVar = mPoolSelectHierForVar
    End Get
  End Property

  Public Property TechnicalNamePresentation() As QDeTechnicalNamePresentation
    Get
      TechnicalNamePresentation = mTechnicalNamePresentation
    End Get
    Set(ByVal Value As QDeTechnicalNamePresentation)
      ' The equality guard stops the repeated assignment in ApplyUserSettings from raising the
      ' event and redrawing the title when nothing changed. The value is mirrored into QDgGlobal
      ' for code that reads it there.
      If mTechnicalNamePresentation <> Value Then
        mTechnicalNamePresentation = Value
        QDgGlobal.TechnicalNamePresentation = Value
        OnTechnicalNamePresentationChanged(Value)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Creates the window and the main command manager only once, so a later Init reuses them. The
  ''' push happens only at creation, so repeated Init calls never stack the main manager twice.
  ''' </summary>
  Public Sub Init()
    mSyncCall = False

    If mMainWindow Is Nothing Then
      mMainWindow = New QDfMain
    End If

    If mMainCommandManager Is Nothing Then
      mMainCommandManager = New QDbCommandManager(Me, mMainWindow)
      CommandManagerPush(mMainCommandManager)
    End If

    QDgGlobal.InitCommandManager(mMainCommandManager)
    QDbMessageManager.MainWindow = mMainWindow

    ' Runs last, because it looks up layout commands through MainCommandManager, which is created
    ' above.
    ApplyUserSettings()
  End Sub

  'Used to apply user settings at the beginning and after exiting the options dialog
  Public Sub ApplyUserSettings()
    Dim lCommandBase As QDbCommandBase = Nothing

    ' Goes through the property setter, so the event and the title update happen only if the
    ' stored value changes.
    TechnicalNamePresentation = CType(QDgUserSettings.TechnicalNamePresentation, QDeTechnicalNamePresentation)

    If Not Me.MainCommandManager Is Nothing Then
      ' A layout other than Default or Old leaves lCommandBase as Nothing, and no layout command
      ' runs.
      Select Case QDgUserSettings.Layout
        Case QDeLayout.Default
          lCommandBase = Me.MainCommandManager.CommandGet("PredefinedDefault")
        Case QDeLayout.Old
          lCommandBase = Me.MainCommandManager.CommandGet("PredefinedOldQueryDesigner")
      End Select
      If Not lCommandBase Is Nothing Then lCommandBase.Execute()
    End If

  End Sub

  ''' <summary>
  ''' If the component version check fails, or the server lacks the capability, no window is shown
  ''' and Run returns whatever mQueryDesignerResult already holds.
  ''' </summary>
  Public Function Run(ByVal iAsApplication As Boolean) As Boolean
    mStartedAsApplication = iAsApplication
    mExitCalled = False

    If CommunicationFactory.CheckComponentVersion(Communication.Application.QD, Nothing) Then
      If QDgCapabilities.IsApollo Then

        ' this means the Query Designer
        Log.OpenTrace("QD")
        Log.Push(Log.Level.Information, "Info: Query Designer Start. Revision: " & QDgGlobal.VersionPrivate, Nothing)
        BExAssertMessagePopup.Init("BEx Query Designer", common.BExTrace.GetTraceFileName, Nothing, "QD revision " & QDgGlobal.VersionPrivate())
        BExAssertMessagePopup.DisplayToolInfo = True

        ' Installed before Init, so exceptions raised while the window and managers are being
        ' built are already logged.
        AddExceptionHandler()

        Init()
        If iAsApplication Then
          ' Both calls block until the window closes: Application.Exit ends the message loop,
          ' and the dialog result set in EndApplication ends the modal dialog.
          System.Windows.Forms.Application.Run(mMainWindow)
        Else
          mMainWindow.ShowDialog()
          ' Clears the exiting flag EndApplication set, because the window object stays in
          ' mMainWindow and a later Init reuses it.
          mMainWindow.mIsExiting = False
        End If

        ' Runs only after the message loop or modal dialog has returned.
        QDbMessageManager.CheckAbort()
      Else
        ' this means we attach to the old Nav.
        Dim lMsg As String

        lMsg = QDgGlobal.TextPool("ZVZ", "The server is too old, this version of Query Designer requires at least support package 5!")
        QDgGlobal.MessageBox(lMsg, QDgGlobal.TextPool("ZVY", "Version check"), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
      End If
    End If

    Run = mQueryDesignerResult
  End Function

  ''' <summary>
  ''' The request is cleared first, so a query or InfoProvider left from an earlier load cannot win
  ''' the branch order in LoadFromServer.
  ''' </summary>
  Friend Sub SyncLoadQuery(ByVal iQueryName As String)
    mAsyncLoadInfo.Clear()
    mAsyncLoadInfo.QueryName = iQueryName
    SyncLoad()
  End Sub

  Friend Sub SyncLoadInfoProvider(ByVal iInfoProviderName As String)
    mAsyncLoadInfo.Clear()
    mAsyncLoadInfo.InfoProviderName = iInfoProviderName
    SyncLoad()
  End Sub

  'Reset number for Migration
  Private Sub ResetElementNumber()
    QDbElement.ResetElementNumber()
    QDbException.ResetElementNumber()
    QDbCondition.ResetElementNumber()
    QDbStructureMemberFormula.ResetElementNumber()
    QDbStructureMemberSelection.ResetElementNumber()
  End Sub

  ''' <summary>
  ''' Sets the sync flag before loading, so LoadFromServer does not BeginInvoke. Pending messages
  ''' are processed, then loading and OutputInvoke both run inline on the caller's thread.
  ''' </summary>
  Private Sub SyncLoad()
    Me.mSyncCall = True
    QDgGlobal.DoEvents()
    ResetElementNumber()

    LoadFromServer()
    OutputInvoke()
  End Sub

  ''' <summary>
  ''' Handles AfterDisplay. lOldQD is computed but not read here. The worker thread is started only
  ''' after the view manager has loaded its info, and only outside a synchronous load.
  ''' </summary>
  Private Sub LoadFromServer(ByVal sender As Object, ByVal e As EventArgs) Handles mMainWindow.AfterDisplay
    Dim lOldQD As Boolean

    lOldQD = Not (QDgCapabilities.IsApollo OrElse QDgDebug.IsTestUser)

    OnInitialized()

    QDbViewManager.LoadInfo(MainWindow)
    If Not mSyncCall Then
      mLoadThread = New Threading.Thread(AddressOf LoadFromServer)
      mLoadThread.Name = "LoadFromServer"
      mLoadThread.Start()
    End If
  End Sub

  ''' <summary>
  ''' A query in the request takes priority over an InfoProvider. With neither set, a new query is
  ''' created under a fresh virtual UID.
  ''' </summary>
  Private Sub LoadFromServer()
    If mAsyncLoadInfo.IsQuerySet Then
      LoadQuery()
    ElseIf mAsyncLoadInfo.IsInfoProviderSet Then
      LoadInfoProvider()
    Else
      mQuery = QDbQuery.Create(QDgGlobal.NewVirtualUid, True)
    End If

    ' After a background load, the view update is marshalled to the UI thread. If the window has
    ' no handle yet, no output is posted.
    If Not mSyncCall Then
      Dim Dlgt As New QDgGlobal.DelegateForMethodCall(AddressOf OutputInvoke)
      If mMainWindow.IsHandleCreated Then
        mMainWindow.BeginInvoke(Dlgt)
      End If
    End If
  End Sub

  Private Sub LoadQuery()
    Dim lShowOptions As Boolean
    Dim lResult As Boolean = True
    Dim lQuery As QDbQuery

    Me.MainWindow.InvokeDisplayBusy(True, QDgGlobal.TextPool("ZZZ", "Loading query '&1'...", mAsyncLoadInfo.QueryName))

    ' With only the Empty sentinel loaded, there is nothing to protect, so this check is skipped
    ' and lShowOptions stays False.
    If Not mQuery Is QDbQuery.Empty Then
      lResult = Me.PreventDataLoss()
      lShowOptions = lResult
    End If

    If lResult Then
      ' Set before Load, so the InfoProvider the query needs is loaded with ForceLoad in effect.
      QDbInfoProvider.ForceLoad = True
      lQuery = QDbQuery.Load(mAsyncLoadInfo.QueryName, mAsyncLoadInfo.QueryUid, mAsyncLoadInfo.QueryGenUniId)

      ' A failed load is reported as an error, and mQuery keeps its current value, which is Empty
      ' if PreventDataLoss discarded the previous query.
      If lQuery Is Nothing Then
        QDbMessageManager.Message(QDeAreaType.Report, QDeMessageType.Error, _
          23, "R9", mAsyncLoadInfo.QueryName, _
          "A", _
          "", "", False)
      End If

      If Not (lQuery Is Nothing) Then
        ' When the first check was skipped, this call runs against the Empty sentinel, returns
        ' True without a dialog, and the loaded query is assigned.
        If lShowOptions OrElse PreventDataLoss() Then
          mQuery = lQuery
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' If the user cancels, nothing changes and no busy message is shown. Otherwise a new query is
  ''' created and its InfoProvider is attached before Name.Generate runs.
  ''' </summary>
  Private Sub LoadInfoProvider()
    If PreventDataLoss() Then
      MainWindow.InvokeDisplayBusy(True, QDgGlobal.TextPool("ZZY", "Loading InfoProvider '&1'...", mAsyncLoadInfo.InfoProviderName))
      mQuery = QDbQuery.Create(QDgGlobal.NewVirtualUid, True)

      QDbInfoProvider.ForceLoad = True
      Query.InfoProvider = QDbInfoProvider.Create(mAsyncLoadInfo.InfoProviderName, True)

      Query.Name.Generate(Me)
    End If
  End Sub

  ''' <summary>
  ''' Always runs on the UI thread: it is either posted by BeginInvoke or called inline from
  ''' SyncLoad. Host-form updates stay locked from the lock below until the unlock at the end, so
  ''' the views are rebuilt without intermediate redraws.
  ''' </summary>
  Private Sub OutputInvoke()
    If MainWindow Is Nothing Then Exit Sub

    QDbViewManager.Clear(MainWindow)

    MainWindow.oDockingManager.LockHostFormUpdate()

    If Not InfoProvider Is Nothing Then
      QDbViewManager.Display(InfoProvider, MainWindow)
    End If

    If Not Query Is Nothing Then
      QDuPropPages.SuspendEnablePage()
      QDbViewManager.Display(Query, MainWindow)
      ' Flat and Sheet receive opposite values of IsFlatMode, so the two areas are always set to
      ' opposite modes.
      CurrentCommandManager.DoViewCommand(QDeAreaType.Flat, QDgEnum.ToViewOpenMode(Query.IsFlatMode))
      CurrentCommandManager.DoViewCommand(QDeAreaType.Sheet, QDgEnum.ToViewOpenMode(Not Query.IsFlatMode))
      CurrentCommandManager.DoViewCommand(QDeAreaType.CellNormal, QDgEnum.ToViewOpenMode(Query.HasCells))
      CurrentCommandManager.DoViewCommand(QDeAreaType.Condition, QDgEnum.ToViewOpenMode(Query.HasConditions))
      CurrentCommandManager.DoViewCommand(QDeAreaType.Exception, QDgEnum.ToViewOpenMode(Query.HasExceptions))

      'force open these areas
      CurrentCommandManager.DoViewCommand(QDeAreaType.InfoProvider, QDeViewOpenMode.Open)
      CurrentCommandManager.DoViewCommand(QDeAreaType.Filter, QDeViewOpenMode.Open)
      ' Documents and WhereUsedInfo are closed whatever the query contains.
      CurrentCommandManager.DoViewCommand(QDeAreaType.Documents, QDeViewOpenMode.Close)
      CurrentCommandManager.DoViewCommand(QDeAreaType.WhereUsedInfo, QDeViewOpenMode.Close)

      ' Runs after the fixed view commands, so the remembered area gets the last open command. It
      ' is then cleared so it takes effect only once.
      If mLastFocusArea <> QDeAreaType.Nil Then
        CurrentCommandManager.DoViewCommand(mLastFocusArea, QDeViewOpenMode.Open)
        mLastFocusArea = QDeAreaType.Nil
      End If

      QDuPropPages.ResumeEnablePage()
    End If

    ' The busy display is cleared before the properties command is queued, and before messages and
    ' where-used data are shown.
    MainWindow.InvokeDisplayBusy(False)

    Dim lCommandBase As QDbCommandBase
    lCommandBase = CurrentCommandManager.CommandGet("PropertiesQuery")
    CurrentCommandManager.DoExecuteCommandQueued(lCommandBase)

    If Not Query Is Nothing Then
      QDbWhereUsedManager.Clear()
      QDbWhereUsedManager.Display(MainWindow)
      QDbMessageManager.CheckQuery(Query, MainWindow, True, False)
      CurrentCommandManager.DoViewCommand(QDeAreaType.Message, QDeViewOpenMode.Open)
      UpdateTitelbar()
    End If

    MainWindow.oDockingManager.UnlockHostFormUpdate()
  End Sub

  ''' <summary>
  ''' Appends to cResults without clearing it. Only elements that both report Changed(False) and are
  ''' Reusable are added.
  ''' </summary>
  Public Sub FindChangedReusables(ByVal iSearchElements As QDcElement, _
                              ByVal cResults As QDcElement)
    Dim lResultElement As QDbElement

    For Each lResultElement In iSearchElements
      If lResultElement.Changed(False) AndAlso lResultElement.Reusable Then
        cResults.Add(lResultElement, False)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Returns False only when the user picks Cancel, and then the current query stays as it is. On
  ''' Yes (after SaveAll) or No, and also when nothing reusable changed, the query is released,
  ''' removed and replaced by the Empty sentinel, so callers must load or create a new one. With
  ''' only Empty loaded, no dialog appears and the result is True.
  ''' </summary>
  Public Function PreventDataLoss() As Boolean
    Dim lResultElement As QDbElement
    Dim lDialogResult As DialogResult = DialogResult.OK
    Dim lSearchElement As QDcElement
    Dim lChangedReusables As QDcElement
    Dim lStringWriter As StringWriter
    Dim lCommand As QDbCommandSaveAll
    Dim lPreventDataLossQuery As Boolean

    lSearchElement = New QDcElement(QDgGlobal.DisplayClassAndMethod & "- all elements")

    lPreventDataLossQuery = False

    If Not mQuery Is QDbQuery.Empty Then
      lChangedReusables = New QDcElement(QDgGlobal.DisplayClassAndMethod & "- changed reusables")

      ' The candidates are every element of the InfoProvider, searched deeply, plus everything the
      ' query uses deeply.
      InfoProvider.GetElementsDeep(lSearchElement)
      lSearchElement.AddRange(mQuery.UsingDeep, True)

      FindChangedReusables(lSearchElement, lChangedReusables)

      If lChangedReusables.Count > 0 Then
        lStringWriter = New StringWriter
        lStringWriter.WriteLine(QDgGlobal.TextPool("ZVB", "Following elements were changed and not saved:"))
        For Each lResultElement In lChangedReusables
          lStringWriter.WriteLine("  - {0} {1}", lResultElement.Description(QDeDescriptionType.ObjectName), lResultElement.Text.ValueResolvedPlain)
          ' Notes whether the query itself is among the unsaved elements, because saving it may
          ' change its name.
          lPreventDataLossQuery = lPreventDataLossQuery OrElse TypeOf (lResultElement) Is QDbQuery
        Next
        lStringWriter.WriteLine()
        lStringWriter.WriteLine(QDgGlobal.TextPool("ZVA", "Save these elements first?"))
        lDialogResult = QDgGlobal.MessageBox(lStringWriter.ToString, QDgGlobal.TextPool("ZZQ", "Prevent data loss"), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        If lDialogResult = DialogResult.Yes Then
          lCommand = CType(CurrentCommandManager().CommandGet("SaveAll"), QDbCommandSaveAll)
          CurrentCommandManager.DoExecuteCommand(lCommand)

          ' After SaveAll, the load request takes the query's current name, so Exit later reports
          ' the name the query was saved under.
          If lPreventDataLossQuery AndAlso mLoadInfo.IsQuerySet Then
            mLoadInfo.QueryName = Query.Name.Value
          End If
        End If
      End If

      If lDialogResult <> DialogResult.Cancel Then
        Dim lDeleteInfo As QDcWhereUsedInfo = Nothing
        Dim lSuccess As Boolean

        ' The changed flag and access levels are cleared before Remove, which deletes the query
        ' flat together with its root in the report area. A failed removal is only logged through
        ' the assert, and mQuery is reset regardless.
        mQuery.Changed(True) = False
        mQuery.ReleaseAccessLevelDeep(QDeAccess.Nil)
        lSuccess = mQuery.Remove(New QDbDeleteInfo(QDeMode.FlatWithRoot, QDeAreaType.Report), lDeleteInfo)

        Log.Debug.Assert(lSuccess, QDgGlobal.DisplayClassAndMethod & "- Current query could not be deleted!", "")

        mQuery = QDbQuery.Empty
      End If
    End If
    PreventDataLoss = Not (lDialogResult = DialogResult.Cancel)
  End Function

  'register Unhandled exception events.
  Private Shared Sub AddExceptionHandler()
    Try
      Dim lCurrentDomain As AppDomain = System.AppDomain.CurrentDomain
      'add handler for unhandled native exceptions
      AddHandler lCurrentDomain.UnhandledException, AddressOf AppDomainUnhandledException
      'add handler for unhandled GUI-thread exceptions
      AddHandler System.Windows.Forms.Application.ThreadException, AddressOf OnGuiUnhandledException
    Catch
    End Try
  End Sub

  'unregister Unhandled event if app quits.
  Private Shared Sub RemoveExceptionHandler()
    Try
      Dim lCurrentDomain As AppDomain = System.AppDomain.CurrentDomain
      'remove handler for unhandled native exceptions
      RemoveHandler lCurrentDomain.UnhandledException, AddressOf AppDomainUnhandledException
      'remove handler for unhandled GUI-thread exceptions
      RemoveHandler System.Windows.Forms.Application.ThreadException, AddressOf OnGuiUnhandledException
    Catch
    End Try
  End Sub

  Private Shared Sub OnGuiUnhandledException(ByVal iSender As Object, ByVal iEventArgs As ThreadExceptionEventArgs)
    Log.Trace.Exception(iEventArgs.Exception, Nothing)
  End Sub

  ''' <summary>
  ''' Non-Exception objects are reported as an unexpected failure. Thread aborts are dropped, and
  ''' every other exception is traced.
  ''' </summary>
  Private Shared Sub AppDomainUnhandledException(ByVal iSender As Object, ByVal iEventArgs As UnhandledExceptionEventArgs)
    If TypeOf (iEventArgs.ExceptionObject) Is Exception Then
      'we need to check if it is issue 147067
      If TypeOf (iEventArgs.ExceptionObject) Is ThreadAbortException Then
        ' At run time, when a thread calls Abort , ThreadAbortException is thrown in the thread
        ' attempting to abort it.
        ' Like CLR we will ignore this exception.
        Exit Sub
      End If
      Log.Trace.Exception(CType(iEventArgs.ExceptionObject, Exception), Nothing)
    Else
      Log.Trace.Fail("not expected exception", "")
    End If
  End Sub

  ''' <summary>
  ''' Returns False when the user cancels in PreventDataLoss, and the window then stays open. The
  ''' exception handlers are removed only when the application ends.
  ''' </summary>
  Private Function EndApplication() As Boolean
    Dim lRes As Boolean

    If PreventDataLoss() Then

      RemoveExceptionHandler()

      MainWindow.mIsExiting = True
      If mStartedAsApplication Then
        System.Windows.Forms.Application.Exit()
      Else
        ' Set once the window's closing that ran Quit is cancelled: under Mono that cancel resets the dialog result.
        MainWindow.BeginInvoke(New System.Windows.Forms.MethodInvoker(Sub() MainWindow.DialogResult = System.Windows.Forms.DialogResult.OK))
      End If

      lRes = True
    Else
      lRes = False
    End If

    Return lRes
  End Function

  ''' <summary>
  ''' After Exit has ended the application this does nothing, so the result set by Exit is not overwritten.
  ''' </summary>
  Public Sub Quit()
    If Not mExitCalled Then
      EndApplication()
      mQueryDesignerResult = False
    End If
  End Sub

  ''' <summary>
  ''' mLoadInfo.Init(Query) must run before EndApplication, because PreventDataLoss replaces mQuery
  ''' with Empty. Trace: a saved query is open and the user answers No, so EndApplication returns
  ''' True and the result is True if the request names a query. On Cancel, both the result and
  ''' mExitCalled become False.
  ''' </summary>
  Public Sub [Exit]()
    If Not mLoadInfo.Deleted Then mLoadInfo.Init(Query)
    Dim lEnded As Boolean = EndApplication()
    mQueryDesignerResult = lEnded AndAlso mLoadInfo.IsQuerySet
    mExitCalled = lEnded
  End Sub

  ''' <summary>
  ''' Does nothing when called from a non-UI thread. Without an InfoProvider, the format keeps only
  ''' the first argument, giving the application title followed by "no Query loaded". Otherwise the
  ''' title reads "&lt;title&gt; - Query: &lt;name&gt;", and a new query shows "New Query" as its
  ''' name.
  ''' </summary>
  Private Sub UpdateTitelbar()
    If (Not MainWindow Is Nothing) AndAlso (Not Query Is Nothing) Then
      If Not MainWindow.InvokeRequired Then
        Dim lFormat As String
        Dim lInfoProviderName As String = ""

        If Query.InfoProvider Is Nothing OrElse Query.InfoProvider Is QDbInfoProvider.Empty Then
          lFormat = "{0} - " & QDgGlobal.TextPool("ZVX", "no Query loaded")
        Else
          lFormat = "{0} - {1}: {2}"
        End If

        If Query.IsNew Then
          lInfoProviderName = QDgGlobal.TextPool("592", "New Query")
        Else
          lInfoProviderName = QDgGlobal.GetDisplayText(Query, QDeTechnicalNamePresentation.Nil)
        End If
        MainWindow.Text = String.Format(lFormat, "BEx Query Designer", QDgGlobal.TextPool("049", "Query"), lInfoProviderName)
      End If
    End If
  End Sub

  ' IDisposable
  Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    ' The Idle handler is detached only on an explicit Dispose. disposedValue is set in either
    ' case, so later calls do nothing.
    If Not Me.disposedValue Then
      If disposing Then
        ' Zeiger auf Application.Idle löschen!
        RemoveHandler System.Windows.Forms.Application.Idle, AddressOf IdleHandler
      End If
    End If
    Me.disposedValue = True
  End Sub

#Region " IDisposable Support "
  ' This code added by Visual Basic to correctly implement the disposable pattern.
  Public Sub Dispose() Implements IDisposable.Dispose
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub
#End Region

End Class
