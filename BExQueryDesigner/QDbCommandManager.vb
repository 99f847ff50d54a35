' Runs the query designer's commands for one window and keeps that window's command context,
' undo/redo history, clipboard, drag-and-drop state and context menu up to date. UI events from
' the window's event dispatcher are turned into commands and passed to DoExecuteCommand, or
' directly to InitialCommandExecute. Either way they reach CommandExecute, and then
' CommandPostprocessing recalculates the context and checks the query. mExecutingCommand is the
' shared guard: undo, redo and queued execution wait while it is set, but commands that force
' execution run anyway. CalculateContext is the single place where mCommandContext is replaced; it
' refreshes the state of every global command, rebuilds the popup menu and raises ContextChanged.
Option Strict On
Option Explicit On

Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.appl.Log
Imports System.Threading
Imports Syncfusion.Windows.Forms.Tools.XPMenus

Friend Class QDbCommandManager
    Implements IQDDebugSupport

    ' Delegates to invoke methods of different threads
    Private Delegate Sub CommandExecuteDelegate(ByVal iCommand As QDbCommandBase)
    Private Delegate Sub UpdateContextDelegate(ByVal iViews As QDcView, ByVal iAreaType As QDeAreaType)

    ' Generate individual command for paste
    Public Shared msPasteInfo As New QDbPasteInfo
    ''' <summary>
    ''' Resolved once, by the first manager constructed, from the global command collection and then
    ''' shared by all managers; drag-over tests use these instances and do not clone them.
    ''' </summary>
    Private Shared msPasteCommand As QDbCommandPaste
    Private Shared msRemoveCommand As QDbCommandRemoveModelObject
    ''' <summary>
    ''' Set once in the constructor; never reassigned afterwards.
    ''' </summary>
    Private mApplicationData As QDbApplicationData
    Private mWindow As QDfForm
    ' UI event dispatcher
    Private WithEvents mEventDispatcher As QDdEventDispatcher
    Private WithEvents mUndoRedoViewer As QDbUndoRedoViewer
    ''' <summary>
    ''' Newest undoable command sits at index 0; UndoAdd caps the list at 20 entries and disposes
    ''' whatever falls off the end.
    ''' </summary>
    Private mUndoStack As New ArrayList()
    ''' <summary>
    ''' Top of the stack is the most recently undone command; it is cleared whenever a new command
    ''' is added to the undo list outside a redo.
    ''' </summary>
    Private mRedoStack As New Stack()

    ' Contains views that must be processed by a command
    Private mClipboard As QDbCommandContext
    ''' <summary>
    ''' Holds the sources of the current drag, filled by ItemDragHandler; its IsCut flag is flipped
    ''' during drag-over to reflect copy versus move.
    ''' </summary>
    Private mDragboard As New QDbCommandContext

    ' Prevents recursion of command execution
    Private mExecutingCommand As Boolean
    ''' <summary>
    ''' Pending commands, drained from index 0 by DoExecuteCommandInternal; DoExecuteCommand puts
    ''' new entries in front, DoExecuteCommandQueued puts them at the back.
    ''' </summary>
    Private mCommandQueue As New QDcCommand("QDbCommandManager - Command queue")

    ' Load counter for busy display
    Private mAsyncCounter As Integer
    Private mSyncCounter As Integer

    ' Drop info
    Private mAllowedDragDropEffects As DragDropEffects
    ''' <summary>
    ''' Reused for every drag-over and drop event instead of allocating a new context each time.
    ''' </summary>
    Private mDropTarget As New QDbCommandContext
    ' Alternate drop target in case of changes using drop (like add mdiss, add kyf, add restr. key fig)
    Private mAlternateDropTarget As QDbViewNode

    ' The context for all implicite commands 
    Private mCommandContext As New QDbCommandContext
    ''' <summary>
    ''' Numbered from the shared counter, so the first manager created is 1, the second 2, and so
    ''' on; used only for identification.
    ''' </summary>
    Private mExecuteCommandThread As Thread
    Private Shared msInstanceCounter As Integer
    Private mInstance As Integer
    ''' <summary>
    ''' Context that was current before the last command with its own context replaced it;
    ''' CommandPostprocessing can restore it when the command asks for ForceOldCommandContext.
    ''' </summary>
    Private mOldCommandContext As QDbCommandContext

#Region "Constructor"

    '''<summary>
    '''Processes the command for the query designer session
    '''</summary>
    '''<param name="iApplicationData">Contains application data</param>
    Public Sub New(ByVal iApplicationData As QDbApplicationData, ByVal iWindow As QDfForm)
        ' Counter is shared and not reset, so instance numbers keep growing for the life of the
        ' process.
        msInstanceCounter += 1
        mInstance = msInstanceCounter

        mApplicationData = iApplicationData
        mWindow = iWindow
        ' Must come before reading EventDispatcher and UndoRedoViewer, since the window is
        ' initialised from this manager first; assigning the WithEvents fields then hooks up all
        ' Handles clauses below.
        iWindow.InitFromCommandManager(Me)
        mEventDispatcher = mWindow.EventDispatcher
        mUndoRedoViewer = mWindow.UndoRedoViewer

        ' Generate individual command for paste
        If (msPasteCommand Is Nothing) Then
            msPasteCommand = CType(QDbApplicationData.Commands().Item("Paste"), QDbCommandPaste)
        End If

        ' Generate individual command for remove model object
        If (msRemoveCommand Is Nothing) Then
            msRemoveCommand = CType(QDbApplicationData.Commands().Item("RemoveModelObject"), QDbCommandRemoveModelObject)
        End If

        ' At this point mCommandContext is the freshly created empty context, so this only empties
        ' its views collection if it has one.
        Init()
    End Sub

#End Region

    ''' <summary>
    ''' Clears the views of the current command context in place without raising ContextChanged or
    ''' updating command states.
    ''' </summary>
    Public Sub Init()
        If CurrentCommandContext.Views IsNot Nothing Then
            CurrentCommandContext.Views.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Raised when a new current context has been determined
    ''' </summary>
    Public Event ContextChanged(ByVal iSender As Object, ByVal iCommandContext As QDbCommandContext)


    ''' <summary>
    ''' Sets the new command context and determines the commands to be enabled
    ''' </summary>
    Public Sub OnContextChanged(ByVal iCommandContext As QDbCommandContext)

        ' Listeners of ContextChanged run with the window's layout suspended and the busy cursor
        ' on; this overload of DisplayBusy does not touch the sync/async counters.
        DisplayBusy(True)
        Window.SuspendLayout()

        RaiseEvent ContextChanged(Me, iCommandContext)

        Window.ResumeLayout()
        DisplayBusy(False)

    End Sub


    ''' <summary>
    ''' Gets an instance of the command named <paramref name="iCommandName"/>
    ''' The clone is not executable for this query design session.
    ''' </summary>
    Public Function CommandGet(ByVal iCommandName As String) As QDbCommandBase
        ' Get command from the collection of global commands
        Dim lCommandTemplate As QDbCommandBase = QDbApplicationData.Commands().Item(iCommandName)
        ' Clone the command 
        Return CType(lCommandTemplate.Clone, QDbCommandBase)
    End Function

    ''' <summary>
    ''' Gets an instance of the command named <paramref name="iCommandName"/>
    ''' Parameters are taken from the common command, only the context is overwritten.
    ''' </summary>
    Public Function CommandGet(ByVal iCommandName As String, ByVal iCommandContext As QDbCommandContext) As QDbCommandBase
        ' Get command from the collection of global commands
        Dim lCommandTemplate As QDbCommandBase = QDbApplicationData.Commands().Item(iCommandName)
        ' Clone the command with the new context
        Return (lCommandTemplate.Clone(iCommandContext))
    End Function

    ''' <summary>
    ''' Executes the given command. Put it in the queue trough the last priority.
    ''' </summary>
    ''' <param name="iCommand">The command to be executed</param>
    ''' <remarks>Executes the command immediately or enqueues it</remarks>
    Public Sub DoExecuteCommandQueued(ByVal iCommand As QDbCommandBase)
        ' Appends at the back; if a command is already executing, the new one only waits in the
        ' queue and is picked up by the running drain loop when control returns to it.
        If Not iCommand Is Nothing Then
            mCommandQueue.Add(iCommand, False)
            If Not mExecutingCommand Then
                DoExecuteCommandInternal()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the queued variant, the command jumps ahead of everything waiting and the queue is
    ''' drained right away, even while another command is executing; InitialCommandExecute then
    ''' decides whether it may actually run.
    ''' </summary>
    Public Sub DoExecuteCommand(ByVal iCommand As QDbCommandBase)
        If Not iCommand Is Nothing Then
            mCommandQueue.Insert(0, iCommand)
            DoExecuteCommandInternal()
        End If
    End Sub

    ''' <summary>
    ''' Drains the queue front first until it is empty, so commands enqueued during execution are
    ''' processed in the same call.
    ''' </summary>
    Private Sub DoExecuteCommandInternal()
        Dim lCommand As QDbCommandBase
        Dim lMessage As QDbMessage
        Dim lView As IQDView
        Dim lExecuteCommand As QDbCommandBase

        While mCommandQueue.Count > 0
            lCommand = mCommandQueue.Item(0)
            mCommandQueue.RemoveAt(0)

            ' Undo/redo list commands are dropped here because undo and redo are driven by the
            ' undo/redo viewer events instead.
            If lCommand.Name = "UndoList" OrElse lCommand.Name = "RedoList" Then
                'Skip Undo Commands
            Else
                ' A command that is not shared, or brings its own context, becomes the source of
                ' the current context; the previous context is kept so postprocessing can return
                ' to it.
                If Not lCommand.IsSharedCommand OrElse lCommand.IsCustomCommandContext Then
                    'Will be executed after already earlier generated command - save it as old one...
                    mOldCommandContext = mCommandContext
                    mCommandContext = lCommand.CurrentCommandContext
                End If

                ' A context pointing at a message is redirected to the view that message currently
                ' refers to in this window, taking over that view's area type; if the message has
                ' no view here the message context stays unchanged.
                If mCommandContext.AreaType = QDeAreaType.Message AndAlso mCommandContext.ViewsCount > 0 AndAlso TypeOf mCommandContext.View.ModelObject Is QDbMessage Then
                    lMessage = CType(mCommandContext.View.ModelObject, QDbMessage)
                    'Adjust command context to current state in MessageCollection
                    lView = lMessage.View(Window)
                    If lView IsNot Nothing Then
                        mCommandContext.AreaType = lView.DisplayContext.AreaType
                        mCommandContext.View = lView
                    End If
                End If

                ' Context-dependent commands are silently skipped when the current context has no
                ' views collection at all.
                If Not lCommand.IsContextDependent OrElse (mCommandContext.Views IsNot Nothing) Then
                    ' For generic commmands clone the new command for a new context
                    If lCommand.IsSharedCommand Then
                        ' Shared commands from the global collection are executed as a clone bound
                        ' to the current context, not as the collection's own instance.
                        lExecuteCommand = lCommand.Clone(mCommandContext)
                    Else
                        lExecuteCommand = lCommand
                    End If
                    InitialCommandExecute(lExecuteCommand)
                End If
            End If
        End While
    End Sub

    ''' <summary>
    ''' Runs a single command with busy display, postprocessing and undo recording; called by the
    ''' queue drain and directly by the drag-drop and edit handlers.
    ''' </summary>
    Private Sub InitialCommandExecute(ByVal iCommand As QDbCommandBase)
        Dim lForceExecute As Boolean

        ' lForceExecute is True for ordinary commands and False for commands that force execution;
        ' only ordinary commands are blocked by, and set, mExecutingCommand.
        lForceExecute = Not iCommand.IsForcingExecution
        ' Ordinary commands are dropped without notice while another command executes; forcing
        ' commands always run and leave the flag as it was.
        If Not mExecutingCommand OrElse lForceExecute = False Then
            If lForceExecute Then
                mExecutingCommand = True
            End If

            ' Display busy
            DisplayBusy(True, iCommand)

            ' Execute a command
            CommandExecute(iCommand)

            If lForceExecute Then
                mExecutingCommand = False
            End If

            ' Do some common action after the command execution
            CommandPostprocessing(iCommand)

            ' Only successful undoable commands are recorded; recording also clears the redo
            ' history.
            If iCommand.ExecutionResult AndAlso iCommand.IsUndoable Then
                UndoAdd(iCommand, False)
            End If
            ' For async commands the busy counter is not decremented here, so the AppStarting
            ' cursor remains until it is switched off elsewhere.
            If Not iCommand.IsAsync Then
                DisplayBusy(False, iCommand)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the command either once for its whole context or, when multiselect is simulated, once
    ''' per selected view.
    ''' </summary>
    Private Sub CommandExecute(ByVal iCommand As QDbCommandBase)
        Dim lCommandToExecute As QDbCommandBase
        Dim lExecutionResult As Boolean

        ' Example: with three selected views where the second fails, clones run for views one and
        ' two, the third is not attempted, and the parent's ExecutionResult becomes False; with no
        ' views at all the result is also False because the loop never runs.
        If iCommand.MultiselectType = QDeMultiselect.Simulate Then
            ' Execute the command for each selected node
            For Each lView As QDbViewNode In iCommand.Views
                lCommandToExecute = CType(iCommand.Clone, QDbCommandBase)
                lCommandToExecute.View = lView
                lExecutionResult = lCommandToExecute.Execute()
                If Not lExecutionResult Then
                    Exit For
                End If
            Next
            ' Save the execution result of the parent command
            iCommand.ExecutionResult = lExecutionResult
        Else
            iCommand.Execute()
        End If
    End Sub

    ''' <summary>
    ''' Common follow-up after execution, undo or redo: redisplay, optional context recalculation
    ''' and a query check for changing commands.
    ''' </summary>
    Friend Sub CommandPostprocessing(Optional ByVal iCommand As QDbCommandBase = Nothing)
        Dim lShowMessageError As Boolean = False

        ' Static locals are per instance in VB, so this blocks re-entry on the same manager, for
        ' example when recalculating the context leads back here; nested calls do nothing.
        Static lExecuteThisMethod As Boolean

        If lExecuteThisMethod = False Then
            lExecuteThisMethod = True
            ' Load sequence for CA components
            QDbViewManager.Redisplay(False)

            If Not iCommand Is Nothing Then
                If iCommand.ContextChangedForce Then
                    ' Current context is determined from the current command 
                    If iCommand.IsCustomCommandContext AndAlso iCommand.ForceOldCommandContext Then
                        ' Restores the context that was current before the command replaced it
                        ' with its own.
                        CalculateContext(OldCommandContext.Views, OldCommandContext.AreaType)
                    Else
                        CalculateContext(iCommand.NewCommandContext.Views, iCommand.NewCommandContext.AreaType)
                    End If
                End If

                ' Only changing commands trigger the variable order refresh and the query check;
                ' message errors are shown only after opening a query.
                If iCommand.IsChanging Then
                    iCommand.CurrentQuery.VariableOrder.UsingRefresh()
                    If TypeOf iCommand Is QDbCommandOpenQuery Then
                        lShowMessageError = True
                    End If

                    'If doing change then check Query
                    QDbMessageManager.CheckQuery(ApplicationData.Query, ApplicationData.MainWindow, lShowMessageError, False)
                End If
            End If

            lExecuteThisMethod = False
        End If
    End Sub

    ''' <summary>
    ''' The command collection is global, so only the manager currently active for the application
    ''' may update enabled/visible states; other managers ignore the call.
    ''' </summary>
    Friend Sub UpdateAllCommandStates(ByVal iCommandContext As QDbCommandContext)
        If ApplicationData.CurrentCommandManager Is Me Then
            For Each lCommand As QDbCommandBase In QDbApplicationData.Commands()
                lCommand.UpdateVisibleState(iCommandContext)
            Next
            CalculateContextMenu(iCommandContext)
        End If
    End Sub

    ''' <summary>
    ''' Show or not show the view of given areatype
    ''' </summary>
    Public Sub DoViewCommand(ByVal iAreaType As QDeAreaType, Optional ByVal iOpenMode As QDeViewOpenMode = QDeViewOpenMode.Toggle)
        ' Uses a context with area Nil and an empty view collection, so view commands are
        ' evaluated independently of the current selection.
        Dim lCommand As QDbCommandBase
        Dim lCommandView As QDbCommandViewBase
        Dim lCommandContext As New QDbCommandContext(QDeAreaType.Nil, New QDcView(""))

        ' Clones each view command in collection order and executes the first one that covers the
        ' area type; the command runs directly via Execute, bypassing the queue, busy display,
        ' postprocessing and undo history. If none matches nothing happens.
        For Each lCommand In QDbApplicationData.Commands()
            If TypeOf lCommand Is QDbCommandViewBase Then
                lCommandView = CType(CommandGet(lCommand.Name, lCommandContext), QDbCommandViewBase)
                If lCommandView.IsAreaType(iAreaType) Then
                    lCommandView.OpenMode = iOpenMode
                    lCommandView.Execute()
                    Return
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same as the area-type overload, but the view command is chosen by its exact name.
    ''' </summary>
    Public Sub DoViewCommand(ByVal iCommandName As String, Optional ByVal iOpenMode As QDeViewOpenMode = QDeViewOpenMode.Toggle)
        Dim lCommand As QDbCommandBase
        Dim lCommandView As QDbCommandViewBase
        Dim lCommandContext As New QDbCommandContext(QDeAreaType.Nil, New QDcView(""))

        For Each lCommand In QDbApplicationData.Commands()
            If TypeOf lCommand Is QDbCommandViewBase Then
                lCommandView = CType(CommandGet(lCommand.Name, lCommandContext), QDbCommandViewBase)
                If lCommandView.Name = iCommandName Then
                    lCommandView.OpenMode = iOpenMode
                    lCommandView.Execute()
                    Return
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Causes the currently active window to display a busy cursor
    ''' and then disable all controls so we don't overrun the Service
    ''' with repeated requests.
    ''' </summary>
    Friend Sub DisplayBusy(ByVal iOn As Boolean)
        ' Switches the window state directly without touching the sync/async counters, so it can
        ' override the cursor chosen by the counted overload.
        Window.InvokeDisplayBusy(iOn)
    End Sub

    ''' <summary>
    ''' Causes the currently active window to display a busy cursor
    ''' and then disable all controls so we don't overrun the Service
    ''' with repeated requests.
    ''' </summary>
    Friend Sub DisplayBusy(ByVal iOn As Boolean, ByVal iCommand As QDbCommandBase)
        ' Async commands show the AppStarting cursor, sync ones the wait cursor; each call with
        ' iOn True must be paired with a later False call for the same command kind.
        If iOn Then
            If iCommand.IsAsync Then
                Window.InvokeDisplayBusy(Cursors.AppStarting, iCommand.Description(QDeDescriptionType.StatusBar))
                mAsyncCounter += 1
            Else
                Window.InvokeDisplayBusy(Cursors.WaitCursor, iCommand.Description(QDeDescriptionType.StatusBar))
                mSyncCounter += 1
            End If
        Else
            ' After decrementing, the cursor reflects what is still running: any sync command
            ' wins, then any async one, otherwise busy is switched off. Example: one sync and one
            ' async running, sync ends, counters become 0 and 1, and the AppStarting cursor is
            ' shown.
            If iCommand.IsAsync Then
                mAsyncCounter -= 1
                ' A negative counter means more off than on calls; in offline mode the debugger
                ' stops here before the counter is clamped to zero.
                If mAsyncCounter < 0 Then
                    ' Reset the load counter
                    If QDgGlobal.IsOfflineMode Then
                        Debugger.Break()
                    End If
                    mAsyncCounter = 0
                End If
            Else
                mSyncCounter -= 1
                If mSyncCounter < 0 Then
                    ' Reset the load counter
                    If QDgGlobal.IsOfflineMode Then
                        Debugger.Break()
                    End If
                    mSyncCounter = 0
                End If
            End If
            If mSyncCounter > 0 Then
                Window.InvokeDisplayBusy(Cursors.WaitCursor, iCommand.Description(QDeDescriptionType.StatusBar))
            Else
                If mAsyncCounter > 0 Then
                    Window.InvokeDisplayBusy(Cursors.AppStarting, iCommand.Description(QDeDescriptionType.StatusBar))
                Else
                    Window.InvokeDisplayBusy(False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Undoes the newest iUndoSteps + 1 commands, so a clicked index of 0 undoes one command and an
    ''' index of 2 undoes three.
    ''' </summary>
    Private Sub DoUndoCommand(ByVal iUndoSteps As Integer)
        Dim lCommand As QDbCommandBase = Nothing

        ' Nothing happens while any command is executing; the flag also keeps queued commands from
        ' starting during the undo.
        If Not mExecutingCommand Then
            mExecutingCommand = True
            For lIndex As Integer = 0 To iUndoSteps
                ' Index 0 is always the most recently added command, so undo walks from newest to
                ' oldest.
                lCommand = CType(mUndoStack.Item(0), QDbCommandBase)
                mUndoStack.RemoveAt(0)

                ' Display busy
                DisplayBusy(True, lCommand)

                ' A successful undo moves the command onto the redo stack and removes its undo
                ' list entry; a failed undo drops the entry from the viewer list only.
                If lCommand.Undo() Then
                    RedoAdd(lCommand, True)
                Else
                    ' No undo was done
                    QDgGlobal.MessageBox(QDgGlobal.TextPool("062", "Undo was not possible!"), "", _
                                            MessageBoxButtons.OK, MessageBoxIcon.None, _
                                            MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                    mUndoRedoViewer.UndoRemove()
                End If
                If Not lCommand.IsAsync Then
                    DisplayBusy(False, lCommand)
                End If
            Next
            mExecutingCommand = False

            ' Do some common action after the command execution
            CommandPostprocessing(lCommand)
        End If
    End Sub

    ''' <summary>
    ''' Redoes iUndoSteps + 1 commands popped from the top of the redo stack, newest undone first.
    ''' </summary>
    Private Sub DoRedoCommand(ByVal iUndoSteps As Integer)
        Dim lCommand As QDbCommandBase = Nothing

        If Not mExecutingCommand Then
            mExecutingCommand = True
            For lIndex As Integer = 0 To iUndoSteps
                lCommand = CType(mRedoStack.Pop, QDbCommandBase)

                ' Display busy
                DisplayBusy(True, lCommand)

                If lCommand.Redo() Then
                    ' Passing True keeps the remaining redo history and only removes one redo list
                    ' entry.
                    UndoAdd(lCommand, True)
                Else
                    ' No redo was done
                    QDgGlobal.MessageBox(QDgGlobal.TextPool("063", "Redo was not possible!"), "", _
                                            MessageBoxButtons.OK, MessageBoxIcon.None, _
                                            MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                    mUndoRedoViewer.RedoRemove()
                End If
                If Not lCommand.IsAsync Then
                    DisplayBusy(False, lCommand)
                End If
            Next
            mExecutingCommand = False

            ' Do some common action after the command execution
            CommandPostprocessing(lCommand)
        End If
    End Sub

    ''' <summary>
    ''' Called with iWithRedo False for new commands, which discards the whole redo history, and
    ''' with True from redo, which removes just one redo list entry.
    ''' </summary>
    Private Sub UndoAdd(ByVal iCommand As QDbCommandBase, ByVal iWithRedo As Boolean)
        mUndoRedoViewer.UndoAdd(iCommand.Description(QDeDescriptionType.UndoRedoList))
        mUndoStack.Insert(0, iCommand)

        ' Example: adding the 21st command leaves 21 entries, so the oldest one at the end is
        ' removed and disposed, keeping 20.
        If mUndoStack.Count > 20 Then
            ' Remove and destroy the last command from the undo stack
            Dim lCommand As QDbCommandBase = CType(mUndoStack.Item(mUndoStack.Count - 1), QDbCommandBase)
            mUndoStack.RemoveAt(mUndoStack.Count - 1)
            If lCommand IsNot Nothing Then
                lCommand.Dispose()
            End If
        End If
        If iWithRedo Then
            mUndoRedoViewer.RedoRemove()
        Else
            mUndoRedoViewer.RedoClear()
            mRedoStack.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Called from undo with iWithUndo True so the viewer's undo list loses the entry that has just
    ''' moved to the redo list.
    ''' </summary>
    Private Sub RedoAdd(ByVal iCommand As QDbCommandBase, ByVal iWithUndo As Boolean)
        mUndoRedoViewer.RedoAdd(iCommand.Description(QDeDescriptionType.UndoRedoList))
        mRedoStack.Push(iCommand)

        If iWithUndo Then
            mUndoRedoViewer.UndoRemove()
        End If
    End Sub

#Region "Event Handler"

    ''' <summary>
    ''' The clicked index is passed on as the number of extra steps.
    ''' </summary>
    Private Sub UndoHandler(ByVal sender As System.Object, ByVal e As Syncfusion.Windows.Forms.Tools.XPMenus.ListBarItemClickedEventArgs) Handles mUndoRedoViewer.UndoClicked
        DoUndoCommand(e.IndexClicked)
    End Sub

    Private Sub RedoHandler(ByVal sender As System.Object, ByVal e As Syncfusion.Windows.Forms.Tools.XPMenus.ListBarItemClickedEventArgs) Handles mUndoRedoViewer.RedoClicked
        DoRedoCommand(e.IndexClicked)
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property ApplicationData() As QDbApplicationData
        Get
            Return mApplicationData
        End Get
    End Property

    Public ReadOnly Property Window() As QDfForm
        Get
            Return mWindow
        End Get
    End Property

    Public ReadOnly Property CurrentCommandContext() As QDbCommandContext
        Get
            Return mCommandContext
        End Get
    End Property

    ''' <summary>
    ''' Setting the clipboard first clears the cut marker on the views of the previous content, then
    ''' marks the new views only when the new content is a cut.
    ''' </summary>
    Public Property Clipboard() As QDbCommandContext
        Get
            Return mClipboard
        End Get
        Set(ByVal Value As QDbCommandContext)
            Dim lView As IQDView

            If Not mClipboard Is Nothing Then
                ' Reset cut indication
                For Each lView In mClipboard.Views
                    lView.IsInClipboard = False
                Next
            End If
            mClipboard = Value
            If Not mClipboard Is Nothing AndAlso mClipboard.IsCut Then
                ' Set cut indication
                For Each lView In mClipboard.Views
                    lView.IsInClipboard = True
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Replaced wholesale here, while ItemDragHandler fills the existing instance.
    ''' </summary>
    Public Property Dragboard() As QDbCommandContext
        Get
            Return mDragboard
        End Get
        Set(ByVal Value As QDbCommandContext)
            mDragboard = Value
        End Set
    End Property

    Public ReadOnly Property Instance() As Integer
        Get
            Return mInstance
        End Get
    End Property

    Public ReadOnly Property OldCommandContext() As QDbCommandContext
        Get
            Return mOldCommandContext
        End Get
    End Property

#End Region

#Region "Drag and Drop Support"

    ''' <summary>
    ''' Prepares a drag-drop operation
    ''' </summary>
    Private Sub ItemDragHandler(ByVal iSender As Object, ByVal iE As QDaDragDropEventArgs) Handles mEventDispatcher.ItemDrag
        ' Starts a drag by deciding which effects the dragged views allow; the result is kept for
        ' the drag-over handler.
        Dim lCommand As QDbCommandBase
        Dim lView As IQDView
        Dim lHeaderTree As QDuHeaderTree = CType(iSender, QDuHeaderTree)
        Dim lIsAllowed As Boolean

        ' Sources and area type of the drag are stored in the shared dragboard, which the paste
        ' info and drop commands read later.
        mDragboard.Views = iE.Sources
        mDragboard.AreaType = lHeaderTree.DisplayContext.AreaType

        mAllowedDragDropEffects = DragDropEffects.None
        lView = mDragboard.FirstView

        ' Is 'Copy' allowed?
        lCommand = CType(QDbApplicationData.Commands().Item("Copy"), QDbCommandBase)
        lIsAllowed = lView.CommandAllowed(lCommand, mDragboard)
        If lIsAllowed Then
            mDragboard.IsCut = False
            mAllowedDragDropEffects = DragDropEffects.Copy
        End If

        ' Is 'Cut' allowed?
        lCommand = CType(QDbApplicationData.Commands().Item("Cut"), QDbCommandBase)
        lIsAllowed = lView.CommandAllowed(lCommand, mDragboard)
        If lIsAllowed Then
            mDragboard.IsCut = True
            mAllowedDragDropEffects = (DragDropEffects.Move Or mAllowedDragDropEffects)
        End If

        iE.AllowedDragDropEffects = mAllowedDragDropEffects
        ' The alternate target from a previous drag must not carry over to this one.
        mAlternateDropTarget = Nothing

    End Sub


    ''' <summary>
    ''' Runs repeatedly while the mouse moves over a target; sets the allowed drop positions, an
    ''' alternate target and the effect on the event args.
    ''' </summary>
    Private Sub ItemDragOverHandler(ByVal iSender As Object, ByVal iE As QDaDragDropEventArgs) Handles mEventDispatcher.ItemDragOver
        Dim lIsAllowed As Boolean
        Dim lViewControl As IQDViewControl = CType(iSender, IQDViewControl)

        'As it saves time a class variable has been used for mDropTarget object
        mDropTarget.View = iE.Target
        mDropTarget.AreaType = lViewControl.DisplayContext.AreaType
        ' The shared paste info is reinitialised for each drag-over from the dragboard and the
        ' current target.
        msPasteInfo.Init(ApplicationData, msPasteCommand, Dragboard, mDropTarget)

        ' Dragging from a non-provider area onto an info provider area is treated as removing the
        ' source: only the Delete position is offered, and only if the sources allow removal.
        If msPasteInfo.SourceAvailable AndAlso _
           msPasteInfo.TargetAreaIsInfoProvider AndAlso _
           Not msPasteInfo.SourceAreaIsInfoProvider Then

            'Test whether Remove_Model_Object is relevant
            lIsAllowed = msPasteInfo.SourceView.CommandAllowed(msRemoveCommand, Dragboard)

            If lIsAllowed Then
                iE.AllowedDropPositions = QDeRelativePositions.Delete
            End If

        Else
            'Test whether Paste is relevant
            lIsAllowed = iE.Target.CommandAllowed(msPasteCommand, mDropTarget)
            If lIsAllowed Then
                ' Is a change in the end allowed?
                If TypeOf iE.Target.ModelObject Is IQDChangeable Then
                    Dim lChangeable As IQDChangeable = CType(iE.Target.ModelObject, IQDChangeable)
                    iE.AllowedDropPositions = lChangeable.PasteAllowed(msPasteInfo)
                End If
                ' The paste info may point to a different node than the one under the mouse; the
                ' drop handler uses it instead of the target when set.
                mAlternateDropTarget = CType(msPasteInfo.NewTargetView, QDbViewNode)

                'Test whether move and copy don't need to be treated in different way
                lIsAllowed = (iE.AllowedDropPositions <> QDeRelativePositions.Nil)
                If lIsAllowed Then
                    iE.AlternateTarget = mAlternateDropTarget
                    'process allowed effect
                    If mAllowedDragDropEffects = (DragDropEffects.Copy Or DragDropEffects.Move) Then
                        'Control key is pressed, force to copy
                        If (iE.KeyState And 8) = 8 Then
                            iE.DragDropEffect = DragDropEffects.Copy
                            Dragboard.IsCut = False
                        Else
                            iE.DragDropEffect = DragDropEffects.Move
                            Dragboard.IsCut = True
                        End If
                    Else
                        iE.DragDropEffect = mAllowedDragDropEffects
                    End If
                End If
            End If 'lIsAllowed
        End If 'Paste is best effect
    End Sub

    ''' <summary>
    ''' Performs the drop as a command, going straight to InitialCommandExecute rather than through
    ''' the queue.
    ''' </summary>
    Private Sub ItemDragDropHandler(ByVal iSender As Object, ByVal iE As QDaDragDropEventArgs) Handles mEventDispatcher.ItemDragDrop
        Dim lCommand As QDbCommandDrop
        Dim lRemoveCommand As QDbCommandRemoveModelObject
        Dim lViewControl As IQDViewControl = CType(iSender, IQDViewControl)
        'As it saves time a class variable has been used for mDropTarget object
        If mAlternateDropTarget Is Nothing Then
            mDropTarget.View = iE.Target
        Else
            mDropTarget.View = CType(mAlternateDropTarget, IQDView)
        End If
        mDropTarget.AreaType = lViewControl.DisplayContext.AreaType

        ' A Delete position comes only from the info provider case in drag-over, so the dragged
        ' sources are removed, with the dragboard as the command's context.
        If iE.DropPosition = QDeRelativePositions.Delete Then

            lRemoveCommand = CType(QDbApplicationData.Commands().Item("RemoveModelObject"), QDbCommandRemoveModelObject)
            lRemoveCommand = CType(lRemoveCommand.Clone(Dragboard), QDbCommandRemoveModelObject)
            InitialCommandExecute(lRemoveCommand)

        Else
            ' All other positions become a Drop command bound to the drop target and carrying the
            ' chosen relative position.
            lCommand = CType(QDbApplicationData.Commands().Item("Drop"), QDbCommandDrop)
            lCommand = CType(lCommand.Clone(mDropTarget), QDbCommandDrop)
            lCommand.RelativePosition = iE.DropPosition
            InitialCommandExecute(lCommand)
        End If

    End Sub


#End Region

#Region "QDeEditEvent.Text support"

    ''' <summary>
    ''' Cancels editing when the EditText command is disabled or hidden, and always in the message
    ''' area.
    ''' </summary>
    Private Sub NodeBeforeEditHandler(ByVal iSender As Object, ByVal iE As QDaItemEditEventArgs) Handles mEventDispatcher.ItemBeforeEdit
        Dim lCommand As QDbCommandBase
        Dim lViewControl As IQDViewControl = CType(iSender, IQDViewControl)

        lCommand = CType(QDbApplicationData.Commands().Item("EditText"), QDbCommandBase)
        iE.Cancel = Not (lCommand.Enabled AndAlso lCommand.Visible AndAlso _
                         lViewControl.DisplayContext.AreaType <> QDeAreaType.Message)
        If Not iE.Cancel Then
            ' All commands stay disabled globally until the after-edit handler re-enables them, so
            ' both handlers must run as a pair.
            QDbCommandBase.DisableAllCommands = True
            iE.View.TextEditStart()
        End If
    End Sub

    ''' <summary>
    ''' Re-enables commands and runs EditText in a context made of just the edited view and its area
    ''' type.
    ''' </summary>
    Private Sub NodeAfterEditHandler(ByVal iSender As Object, ByVal iE As QDaItemEditEventArgs) Handles mEventDispatcher.ItemAfterEdit
        Dim lCommand As QDbCommandEditText = CType(QDbApplicationData.Commands().Item("EditText"), QDbCommandEditText)
        Dim lCommandContext As New QDbCommandContext


        ' Generate command context
        QDbCommandBase.DisableAllCommands = False

        lCommandContext.AreaType = iE.View.DisplayContext.AreaType
        lCommandContext.View = iE.View

        lCommand = CType(lCommand.Clone(lCommandContext), QDbCommandEditText)
        InitialCommandExecute(lCommand)

    End Sub

#End Region

    ''' <summary>
    ''' Expand and collapse go through DoExecuteCommand, so they run ahead of any queued commands.
    ''' </summary>
    Private Sub AfterExpandHandler(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs) Handles mEventDispatcher.AfterExpand
        DoExecuteCommand(QDbApplicationData.Commands().Item("Expand"))
    End Sub

    Private Sub AfterCollapseHandler(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvNodeEventArgs) Handles mEventDispatcher.AfterCollapse
        DoExecuteCommand(QDbApplicationData.Commands().Item("Collapse"))
    End Sub

    ''' <summary>
    ''' The command runs on the application's current command manager, which need not be this
    ''' instance.
    ''' </summary>
    Private Sub ItemClickedHandler(ByVal sender As Object, ByVal args As Syncfusion.Windows.Forms.Tools.XPMenus.BarItemClickedEventArgs) Handles mEventDispatcher.MenuItemClicked
        Dim lBarItem As BarItem = args.ClickedBarItem
        Dim lControl As Control = CType(lBarItem.Tag, Control)
        Dim lCommandManager As QDbCommandManager

        System.Diagnostics.Trace.WriteLine(QDgGlobal.DisplayClassAndMethod() & String.Format("- Bar clicked: {0}", lBarItem.ID))
        ' Undo and redo menu items are skipped here because they are handled by the undo/redo
        ' viewer events.
        If Not (lBarItem.ID.StartsWith("Undo") OrElse lBarItem.ID.StartsWith("Redo")) Then
            Trace.Assert(TypeOf lBarItem Is IQDBarItem, QDgGlobal.DisplayClassAndMethod() & "- Unknown UI control clicked")

            lCommandManager = ApplicationData.CurrentCommandManager
            lCommandManager.DoExecuteCommand((CType(lBarItem, IQDBarItem)).Command)
        End If
    End Sub

    Private Sub ExecuteCommandHandler(ByVal iSender As Object, ByVal iCommand As QDbCommandBase) Handles mEventDispatcher.ExecuteCommand
        If Not iCommand Is Nothing Then
            DoExecuteCommand(iCommand)
        End If
    End Sub

    ''' <summary>
    ''' In thread of UI this method is invoked
    ''' </summary>
    Public Sub InvokeUpdateContext(ByVal iCommandContext As QDbCommandContext)
        ' Splits the context into views and area type and schedules the recalculation on the
        ' window's thread.
        InvokeUpdateContext(iCommandContext.Views, iCommandContext.AreaType)
    End Sub

    ''' <summary>
    ''' BeginInvoke returns at once; CalculateContext runs later on the window's UI thread, so the
    ''' context is not yet updated when this method returns.
    ''' </summary>
    Public Sub InvokeUpdateContext(ByVal iViews As QDcView, ByVal iAreaType As QDeAreaType)
        Dim lDelegate As New UpdateContextDelegate(AddressOf CalculateContext)

        Window.BeginInvoke(lDelegate, New Object() {iViews, iAreaType})
    End Sub


    ''' <summary>
    ''' Recalculates the context from the selection of the control that raised the event, unless
    ''' nothing relevant changed.
    ''' </summary>
    Private Sub SelectionChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles mEventDispatcher.ItemSelectionChanged
        Dim lView As IQDView = Nothing
        Dim lSelectedNodes As QDcView
        Dim lSelectionChanged As Boolean
        Dim lViewControl As IQDViewControl = Nothing

        lViewControl = CType(sender, IQDViewControl)
        If Not lViewControl Is Nothing Then
            lSelectedNodes = lViewControl.SelectedViewNodes(False)

            ' If the selection of Info Provider tree changes - create query
            lSelectionChanged = (mCommandContext Is Nothing)
            ' Only a grid whose single selected node is its root is compared in detail; every
            ' other selection counts as changed and always recalculates the context.
            If Not lSelectionChanged Then
                ' Check if the UI does not sends message about selection changes if the root of time tree is selected
                ' the selection is not a change of the context
                lSelectionChanged = Not (TypeOf lViewControl Is QDiGrid AndAlso lSelectedNodes.Count = 1 _
                                        AndAlso lSelectedNodes.Item(0) Is lViewControl.Root())
            End If

            ' Calculate new current selection
            If Not lSelectionChanged Then
                ' The selection counts as unchanged only when area type, number of views and every
                ' selected view match the current context.
                lSelectionChanged = (lViewControl.DisplayContext.AreaType <> mCommandContext.AreaType)
                If Not lSelectionChanged Then
                    lSelectionChanged = (lSelectedNodes.Count <> mCommandContext.ViewsCount)
                End If
                If Not lSelectionChanged Then
                    For Each lView In lSelectedNodes
                        If Not mCommandContext.Views.Contains(lView) Then
                            lSelectionChanged = True
                            Exit For
                        End If
                    Next
                End If
            End If

            If lSelectionChanged Then
                ' The new context receives a clone of the selected nodes, not the control's own
                ' collection.
                CalculateContext(CType(lSelectedNodes.Clone, QDcView), lViewControl.DisplayContext.AreaType)
            End If
        End If
    End Sub

#Region "Shortcut handling"

    ''' <summary>
    ''' A double click executes the default entry of the popup menu, which CalculateContextMenu has
    ''' already built for the current context; the property selector area is excluded.
    ''' </summary>
    Private Sub NodeDoubleClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles mEventDispatcher.ItemDoubleClick
        Dim lViewControl As IQDViewControl = Nothing
        Dim lContextMenu As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem

        If TypeOf sender Is IQDViewControl Then
            lViewControl = CType(sender, IQDViewControl)
        End If
        If Not lViewControl Is Nothing AndAlso Not Window.PopupMenu Is Nothing AndAlso lViewControl.DisplayContext.AreaType <> QDeAreaType.PropertySelector Then
            lContextMenu = Window.PopupMenu.ParentBarItem
            ExecuteDoubleclickCommand(lContextMenu)
        End If
    End Sub

    ''' <summary>
    ''' Only the first item marked for double click that is also enabled and visible is clicked; if
    ''' none qualifies nothing happens.
    ''' </summary>
    Private Sub ExecuteDoubleclickCommand(ByVal iContextMenu As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem)
        Dim lBarItem As BarItem
        Dim lQDBarItem As QDiBarItem
        Dim lCommand As QDbCommandBase

        ' Find a doubleclick command in the context menu and execute it
        For Each lBarItem In CType(iContextMenu.Items, System.Collections.ArrayList)
            If Not TypeOf lBarItem Is QDiBarItem Then
                Continue For
            End If

            lQDBarItem = CType(lBarItem, QDiBarItem)
            If lQDBarItem.IsDoubleclick AndAlso lQDBarItem.Enabled AndAlso lQDBarItem.Visible Then
                lQDBarItem.PerformClick()
                Exit For
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Replaces the current context, hides any open popup menu because its items are rebuilt next,
    ''' refreshes command states and the menu, and then raises ContextChanged.
    ''' </summary>
    Public Sub CalculateContext(ByVal iViews As QDcView, ByVal iAreaType As QDeAreaType)
        Dim lView As IQDView

        ' Set new command context
        mCommandContext = New QDbCommandContext(iAreaType, iViews)

        ' Update commands state
        lView = mCommandContext.FirstView
        If Window.PopupMenu.IsShowing Then
            Window.PopupMenu.Hide()
        End If
        UpdateAllCommandStates(mCommandContext)
        OnContextChanged(mCommandContext)
    End Sub

    ''' <summary>
    ''' Builds a one-view context from an element; the area type comes from the view the element
    ''' produces, not from the caller.
    ''' </summary>
    Public Sub CalculateContext(ByVal iElement As QDbElement)
        Dim lView As IQDView
        Dim lViews As New QDcView(QDgGlobal.DisplayClassAndMethod() & "- Views collection")

        lView = iElement.ToDisplay(QDeAreaType.Nil)
        lViews.Add(lView, False)
        CalculateContext(lViews, lView.DisplayContext.AreaType)
    End Sub

    ''' <summary>
    ''' Rebuilds the popup menu from the submenus whose flags are contained in the first view's menu
    ''' flag, then hides the menu if no command is visible.
    ''' </summary>
    Private Sub CalculateContextMenu(ByVal iCommandContext As QDbCommandContext)
        Dim lBarItem As BarItem
        Dim lQDBarItem As IQDBarItem
        Dim lHighlghtedOne As Boolean
        Dim lContextMenu As ParentBarItem
        Dim lMenuFlag As QDePopupMenu
        Dim lSubMenu As ParentBarItem
        Dim lSubFlag As QDePopupMenu
        Dim lAnyChildVisible As Boolean = False

        lContextMenu = Window.PopupMenu.ParentBarItem
        lContextMenu.Items.Clear()
        ' With no views the flag keeps its default of 0, so no submenu is merged and the menu ends
        ' up hidden.
        If iCommandContext.ViewsCount > 0 Then
            lMenuFlag = iCommandContext.FirstView.PopupMenu(iCommandContext)
        End If

        If lMenuFlag > 0 Then
            For Each lSubMenu In Window.PopupMenusContainer.Items
                'Get interlaced enum flag
                lSubFlag = CType(CInt((lSubMenu.ID)), QDePopupMenu)
                If lSubFlag > 0 Then
                    'Check whether subFlag is in the menu flag
                    If (lMenuFlag And lSubFlag) = lSubFlag Then
                        lContextMenu.MergeItems(lSubMenu)
                        lAnyChildVisible = True
                    End If
                End If
            Next
        End If

        'Check whether are some MenuItems left
        If lAnyChildVisible Then
            lAnyChildVisible = False
            ' Only the first item that wants highlighting gets it; all later ones are reset, so at
            ' most one item is highlighted.
            For Each lBarItem In lContextMenu.Items
                If TypeOf lBarItem Is IQDBarItem Then
                    lQDBarItem = CType(lBarItem, IQDBarItem)
                    If lQDBarItem.ShouldBeHighlighted AndAlso Not lHighlghtedOne Then
                        lQDBarItem.IsHighlighted = True
                        lHighlghtedOne = True
                    Else
                        lQDBarItem.IsHighlighted = False
                    End If
                    If lQDBarItem.Command.Visible Then
                        lAnyChildVisible = True
                    End If
                End If
            Next
        End If

        ' The menu is shown only if at least one merged command is visible.
        lContextMenu.Visible = lAnyChildVisible
    End Sub

#Region "Implementation of IQDDebugSupport"

    ''' <summary>
    ''' Summary line with the window type, the execution flag and both busy counters, used by the
    ''' protocol output below.
    ''' </summary>
    Public ReadOnly Property _Debug() As String Implements IQDDebugSupport._Debug
        Get
            Return String.Format("CM: {0}, Executing: {1}, Sync: {2}, Async: {3}", _
                            Window.GetType().Name, mExecutingCommand, mSyncCounter, mAsyncCounter)
        End Get
    End Property

    Public Sub DebugOutput() Implements IQDDebugSupport.DebugOutput
        QDgDebug.DebugOutput(Me)
    End Sub

    Public Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput) Implements IQDDebugSupport.DebugProtocol
        cProtocol.WriteLine(_Debug)
    End Sub

    Public Sub DebugTree() Implements IQDDebugSupport.DebugTree
        Trace.Fail(QDgGlobal.DisplayClassAndMethod() & "- not implemented yet", "")
    End Sub

    Public Sub DebugTreeNode(ByVal iParent As QDbProtocolNode) Implements IQDDebugSupport.DebugTreeNode
        Trace.Fail(QDgGlobal.DisplayClassAndMethod() & "- not implemented yet", "")
    End Sub

#End Region

End Class
