Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports dramevel.bi.et.common.appl

''' <summary>
''' The basic class for all QDbCommand instances to be inherited from
''' </summary>
''' <remarks> Holds all command-level properties and methods and provides stubs for the command
''' specific methods. It also manages the states of commands related to each other.
''' </remarks>
Friend MustInherit Class QDbCommandBase
    Implements IQDCollectionEntry
    Implements ICloneable
    Protected pElement As QDbElement


#Region "Member variables"
    Protected mApplicationData As QDbApplicationData

    Protected pExecutionResult As Boolean                       ' Result of last Execute call
    ''' <summary>
    ''' Shared by all command instances.
    ''' </summary>
    Protected Shared psVariableEditor As QDbSelectorVariableEditor  ' Variable Editor
    Protected pIsSharedCommand As Boolean                        ' TRUE = Command is used as one of the shared commands stored in the cmgrCmds collection
    Protected pName As String                                   ' Name of the command
    Protected pText As String                                   ' Text of the Command to be used in Menu Button (may change dynamically)
    Protected pMenuText As String                               ' Text of the Command to be used in menus (never changes, and has no ampersand)
    Protected pToolTip As String                                ' tooltip text of the Command to be used in Menu Button (may change dynamically)
    Protected pIconId As Integer                                ' Number of command icon in ImageList (-1 = no icon)
    ''' <summary>
    ''' For a temporary command, this is the same object as the context of the command it was built
    ''' from (see the second constructor).
    ''' </summary>
    Protected pCommandContext As QDbCommandContext              ' Command-level command context for command when cmgrCmds only
    Protected pCustomCommandContext As QDbCommandContext        ' Command context to be overwritten
    Protected pIsUndoable As Boolean                            ' flag for undoable command
    Protected pIsUndo As Boolean                                ' flag for undo command
    Protected pIsAsync As Boolean                               ' TRUE = External Command (e.g. "Refresh")
    Protected pIsThreaded As Boolean                            ' not External Command, but executed in separate thread
    Protected pIsChanging As Boolean                            ' command changes the current state
    Protected pContextChangedForce As Boolean                   ' if command context has changed between old context and the execution context, regardless if it is different or not
    Protected pIsCustomCommandContext As Boolean                ' Use the custom command context especially for context menu
    Protected pNewContextModel As IQDDisplayable                 ' New model for commands like fill, unfill, etc. so that these commands do not change the current context.
    Protected pIsContextDependent As Boolean                    ' state for commands that need to be checked first. Used at application level. 
    Protected pIsForcingExecution As Boolean                    ' Forcing execution, even though command is disabled. 
    'e.g. user has selected a view that is missing a characteristic in the drilldown display
    Protected pMultiselectType As QDeMultiselect                ' different use of commands with multiselect possible
    Protected pVisible As Boolean
    Protected pEnabled As Boolean
    Protected pIsQueryDisplayModeEnabled As Boolean             ' flag used to decide it the command can be invoked in Query Display Mode.
    Protected pChecked As Boolean                               ' flag used to determine the state of single checkbox menu item (exceptions and conditions)
    Protected pForceOldCommandContext As Boolean                ' flag used to we want to see the command state with the old command context

#End Region

#Region "Initialization and Disposal"

    ''' <summary>
    ''' Part 1 of object constructor - to be replaced by subclasses
    ''' </summary>
    ''' <remarks>Initializes static members first time called
    ''' </remarks>
    Protected MustOverride Sub Init()

    ''' <summary>
    ''' Clearing the backing delegates drops every subscriber at once. This is needed after
    ''' MemberwiseClone, which copies the delegate fields into the clone.
    ''' </summary>
    Protected Sub RemoveEventHandlers()
        CommandChangedEvent = Nothing
        CheckChangedEvent = Nothing
        AddBarEvent = Nothing
    End Sub

    ''' <summary>
    ''' Part 2 of generic object constructor
    ''' </summary>
    ''' <param name="iName">name of the command</param>
    ''' <param name="iIconId">icon id according to QDmIconDefinition</param>
    ''' <param name="iTextKey">key for the command text within the xml lex file</param>
    ''' <param name="iDefaultText">default text in case text key is not found</param>
    ''' <remarks>Can be replaced by subclasses</remarks>
    Protected Overridable Sub Init(ByVal iName As String, ByVal iIconId As Integer, _
            ByVal iTextKey As String, ByVal iDefaultText As String)
        ' DisableAll is a shared event, so each instance subscribes once here and must unsubscribe
        ' in Dispose. Otherwise the event keeps the instance reachable.
        AddHandler DisableAll, AddressOf Me.DisableAllHandler
        Me.pName = iName
        Me.pText = QDgGlobal.TextPool(iTextKey, iDefaultText)
        Me.pMenuText = QDgGlobal.TextPool(iTextKey, True, iDefaultText)
        Me.pToolTip = Me.pText
        Me.pIconId = iIconId
        ' These defaults are applied on every Init call. Subclasses that change flags must do so
        ' after calling MyBase.Init.
        Me.pIsUndoable = True
        Me.pIsUndo = False
        Me.pIsAsync = False
        Me.pIsThreaded = True
        Me.pIsChanging = True
        Me.pContextChangedForce = False
        Me.pIsCustomCommandContext = False
        Me.pIsContextDependent = False
        Me.pMultiselectType = QDeMultiselect.NoSelectNeeded
        Me.pIsForcingExecution = False
        Me.pVisible = False
        Me.pEnabled = False
        Me.pIsQueryDisplayModeEnabled = False
    End Sub

    ''' <summary>
    ''' constructor only called from QDbApplicationData when creating shared command objects
    ''' </summary>
    ''' <param name="iApplicationData">where to put the command to</param>
    Protected Sub New(ByVal iApplicationData As QDbApplicationData)
        ' Fields are assigned before Init so that overrides of Init can read them.
        Me.mApplicationData = iApplicationData
        Me.pCommandContext = New QDbCommandContext
        Me.pIsSharedCommand = True
        Init()
    End Sub

    ''' <summary>
    ''' constructor only called in every command used temporarily instead of cloning
    ''' </summary>
    ''' <param name="iCommand">command where to where to take all relevant data to</param>
    Protected Sub New(ByVal iCommand As QDbCommandBase)
        Me.mApplicationData = iCommand.ApplicationData
        ' The context object is shared, not copied. Changes through the Views or View setters of
        ' this command also reach the source command, unlike Clone, which copies the context.
        Me.pCommandContext = iCommand.pCommandContext
        Me.pIsSharedCommand = False
        Init()
    End Sub

    ''' <summary>
    ''' Events
    ''' </summary>
    ''' <remarks>DisableAll: to indicate that all commands are suspended for execution;
    ''' the receiving commands disable themselves</remarks>
    Public Shared Event DisableAll()
    Public Event CommandChanged(ByVal iSender As QDbCommandBase, ByVal iE As QDaEventArgs)
    Protected Overridable Sub OnCommandChanged(ByVal iE As QDaEventArgs)
        RaiseEvent CommandChanged(Me, iE)
    End Sub
    Public Event CheckChanged(ByVal iSender As QDbCommandBase, ByVal iE As Boolean)
    Protected Overridable Sub OnCheckChanged(ByVal iE As Boolean)
        RaiseEvent CheckChanged(Me, iE)
    End Sub
    Public Event AddBar(ByVal iSender As QDbCommandBase, ByVal ie As QDaEventArgs)
    ''' <summary>
    ''' event to raise AddBar event (toolbar or menubar)
    ''' </summary>
    ''' <param name="iE"></param>
    ''' <remarks>as set only from objects containing the command, this method is declared protected/friend to avoid setting of the event
    ''' from just any command instance
    ''' </remarks>
    Protected Sub OnAddBar(ByVal iE As QDaEventArgs)
        RaiseEvent AddBar(Me, iE)
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' Shared commands keep their subscribers, because menus and toolbars stay bound to them.
        ' Only temporary commands drop theirs.
        RemoveHandler DisableAll, AddressOf Me.DisableAllHandler
        If Not Me.IsSharedCommand Then
            Me.RemoveEventHandlers()
        End If
    End Sub

#End Region

#Region "Execution"
    ''' <summary>
    ''' Executes the command execution
    ''' </summary>
    ''' <remarks>
    ''' Raises necessary events, none if command handler has executed Event or called the executed command.<br/>
    ''' After executing the command, the FinishCommand method of the Command object will be called. It finishes
    ''' the CommandCommand, may call SetState in other commands, and controls the firing of events.<br/><br/>
    ''' 
    ''' If the command operates via threads and therefore should be executed in a separate thread,
    ''' it can be created in the constructor Command(), initialisation that relies on the command handler must
    ''' be done in the property ParentCommandSet, which is set just before the command is really executed.
    ''' </remarks>
    Public Function Execute() As Boolean
        ' Shared commands only describe menu and toolbar entries. Execution always goes through a
        ' temporary instance or a clone.
        Log.Trace.Assert(Not Me.IsSharedCommand, QDgGlobal.DisplayClassAndMethod() & " - Shared command cannot be executed")
        Log.Debug.Assert(QDgGlobal.CheckCaller(GetType(QDbCommandManager), False, "") _
                          OrElse QDgGlobal.CheckCaller(GetType(QDbApplicationData), False, "") _
                          OrElse QDgGlobal.CheckCaller(GetType(QDbCommandBase), True, ""), _
                          QDgGlobal.DisplayClassAndMethod() & "- Method not called from CommandManager", "")
        System.Diagnostics.Trace.WriteLine(QDgGlobal.DisplayClassAndMethod() & " - " & Me.Text)
        ' Reset first, so a refusal by BeforeCommandExecute returns False. AfterCommandExecute
        ' runs only when ExecuteCommand ran, whatever its result.
        Me.pExecutionResult = False
        If Me.BeforeCommandExecute Then
            Me.pExecutionResult = ExecuteCommand()
            Me.AfterCommandExecute()
        End If

        Return pExecutionResult
    End Function

    ''' <summary>
    ''' Perform execution of the command - to be replaced by subclasses
    ''' </summary>
    ''' <remarks> For threaded commands, this method is executed in a separate thread. In the non-threaded
    ''' mode, the calling command manager executes it.
    ''' After the command has finished, its thread-safe to access the QDbQueryDesigner but not the GUI
    ''' 
    ''' </remarks>
    Protected Overridable Function BeforeCommandExecute() As Boolean
        Return True
    End Function

    Protected Overridable Sub AfterCommandExecute()
    End Sub

    Protected Overridable Function ExecuteCommand() As Boolean
        Return CommandNotImplemented()
    End Function

    ''' <summary>
    ''' Handle the case where the command is not implemented yet.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function CommandNotImplemented() As Boolean
        QDgGlobal.MessageBox("This command is not implemented yet!", "Message", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        ' Async commands are finished here, because no separate finishing step follows for a
        ' command that did nothing. This always returns False.
        If IsAsync Then
            CommandPostprocessing()
        End If
        Return False
    End Function

    Public Overridable Function Undo() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The Redo method is just an alias to execute until it is determined
    ''' if Redo functionality should be more than just executing the original command
    ''' once again. (Bug #698D182329) Possible reasons could be fill a q
    ''' blank cell should fill all views again even though they were already
    ''' filled, and the user refreshes very often
    ''' </summary>
    ''' <returns>the result of the execution
    ''' </returns>
    ''' <remarks></remarks>
    Public Overridable Function Redo() As Boolean
        ' This goes through Execute, so a shared command cannot redo either, and the caller checks
        ' apply as well.
        Return Execute()
    End Function


    ''' <summary>
    ''' Helper function for commands that cannot be executed with a separate thread.
    ''' Finishes the command by setting back the IsBusy state of the QueryDesigner.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub CommandPostprocessing()
        CurrentCommandManager.CommandPostprocessing(Me)

        If IsAsync Then
            CurrentCommandManager.DisplayBusy(False, Me)
        End If
    End Sub

#End Region

#Region "Properties"
    Public Property Checked() As Boolean
        Get
            Return pChecked
        End Get
        Set(ByVal Value As Boolean)
            ' Unlike Visible, Enabled and Text, this raises CheckChanged on every set, even when
            ' the value is the same.
            pChecked = Value
            OnCheckChanged(pChecked)
        End Set
    End Property

    ''' <summary>
    ''' enable or disable all commands (except required one).<br/>
    ''' DisableAllHandler is called.
    ''' </summary>
    Public Shared Property DisableAllCommands() As Boolean
        Get
            Return msDisableAllCommands
        End Get
        Set(ByVal Value As Boolean)
            ' The event fires only on an actual change. Setting the value back to False does not
            ' re-enable anything, because DisableAllHandler acts only while the flag is True.
            If msDisableAllCommands <> Value Then
                msDisableAllCommands = Value
                RaiseEvent DisableAll()
            End If
        End Set
    End Property
    Private Shared msDisableAllCommands As Boolean

    Protected ReadOnly Property NewContextModel() As IQDDisplayable
        Get
            Return pNewContextModel
        End Get
    End Property
    ''' <summary>
    ''' Gets the command context to be used for commands that operate based on a "NewContextModel",
    ''' so that the current context does not change (e.g. fill commands, commands operating over elements, etc.)
    ''' </summary>
    ''' <value></value>
    ''' <remarks>command context to be overwritten</remarks>
    Public Overridable ReadOnly Property NewCommandContext() As QDbCommandContext
        Get
            ' If NewContextModel is set, the first of its views in the same area type becomes the
            ' single view of a fresh context. If no view matches, the current context is returned
            ' unchanged.
            Dim newContext As QDbCommandContext = Me.CurrentCommandContext  'use the currentcontext, and overwrite views if a newContextModel was defined.
            If Not Me.NewContextModel Is Nothing Then
                Dim newView As IQDView = Nothing
                Dim views As QDcView = Nothing
                Me.NewContextModel.OnViewsGet(views)
                For Each newView In views
                    If newView.DisplayContext.AreaType = Me.CurrentCommandContext.AreaType Then
                        newContext = New QDbCommandContext
                        newContext.AreaType = Me.CurrentCommandContext.AreaType
                        newContext.View = newView
                        Exit For
                    End If
                Next
            End If
            Return newContext
        End Get
    End Property

    ''' <summary>
    ''' force the use of the old command context
    ''' </summary>
    ''' <value></value>
    ''' <remarks>only commands, which execute on enabled status should set this
    ''' property to true, affects only menu / context menu, not the toolbars
    ''' </remarks>
    Public Overridable ReadOnly Property ForceOldCommandContext() As Boolean
        Get
            Return Me.pForceOldCommandContext
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return pName
        End Get
    End Property

    ''' <summary>
    ''' Id of the icon to be used when the command is displayed in toolbars (-1 = no image)
    ''' </summary>
    Public Overridable ReadOnly Property IconId() As Integer
        Get
            Return pIconId
        End Get
    End Property

    Public ReadOnly Property ApplicationData() As QDbApplicationData
        Get
            Return mApplicationData
        End Get
    End Property

    ''' <summary>
    ''' Command Manager to be used for storing clipboard information (third level)
    ''' </summary>
    Public Property MainClipboard() As QDbCommandContext
        Get
            Return Me.MainCommandManager.Clipboard
        End Get
        Set(ByVal iValue As QDbCommandContext)
            Me.MainCommandManager.Clipboard = iValue
        End Set
    End Property

    ''' <summary>
    ''' Command Manager to be used for the current query
    ''' </summary>
    Public Property CurrentClipboard() As QDbCommandContext
        Get
            Return Me.CurrentCommandManager.Clipboard
        End Get
        Set(ByVal iValue As QDbCommandContext)
            Me.CurrentCommandManager.Clipboard = iValue
        End Set
    End Property

    ''' <summary>
    ''' current query to be worked with
    ''' </summary>
    Public ReadOnly Property CurrentQuery() As QDbQuery
        Get
            Return ApplicationData.Query
        End Get
    End Property

    ''' <summary>
    ''' main window of the application
    ''' </summary>
    Public ReadOnly Property MainWindow() As QDfMain
        Get
            Return ApplicationData.MainWindow
        End Get
    End Property

    ''' <summary>
    ''' Command Manager to be used for commands that stay valid even if a new query is opened<br/>
    ''' </summary>
    Public ReadOnly Property MainCommandManager() As QDbCommandManager
        Get
            Return ApplicationData.MainCommandManager
        End Get
    End Property

    ''' <summary>
    ''' Command Manager to be used for commands (that only work for the current query)
    ''' </summary>
    Public ReadOnly Property CurrentCommandManager() As QDbCommandManager
        Get
            Return ApplicationData.CurrentCommandManager
        End Get
    End Property

    ''' <summary>
    ''' Indicates if the command uses a separate thread or an external command
    ''' </summary>
    Public Overridable ReadOnly Property IsAsync() As Boolean
        Get
            Return Me.pIsAsync
        End Get
    End Property

    Public Overridable ReadOnly Property IsThreaded() As Boolean
        Get
            ' Async takes precedence: an async command is never treated as threaded, whatever
            ' pIsThreaded holds.
            Return (Me.pIsThreaded AndAlso Not Me.IsAsync)
        End Get
    End Property

    ''' <summary>
    ''' Indicates if the query changes can be undone
    ''' </summary>
    Public Overridable ReadOnly Property IsUndoable() As Boolean
        Get
            Return pIsUndoable
        End Get
    End Property

    Public Overridable ReadOnly Property IsChanging() As Boolean
        Get
            Return pIsChanging
        End Get
    End Property

    ''' <summary>
    ''' Is Context change enforced?
    ''' </summary>
    ''' <value></value>
    ''' <remarks>Only up and down in the tree cannot set this to false</remarks>
    Public Overridable Property ContextChangedForce() As Boolean
        Get
            Return pContextChangedForce
        End Get
        Set(ByVal Value As Boolean)
            pContextChangedForce = Value
        End Set
    End Property

    ''' <summary>
    ''' Context of multiselect possibilites of the command
    ''' </summary>
    Public Overridable ReadOnly Property MultiselectType() As QDeMultiselect
        Get
            Return pMultiselectType
        End Get
    End Property

    Public Overridable Property IsUndo() As Boolean
        Get
            Return pIsUndo
        End Get
        Set(ByVal Value As Boolean)
            pIsUndo = Value
        End Set
    End Property

    ''' <summary>
    ''' Views of the command context to be worked with
    ''' </summary>
    Public Property Views() As QDcView
        Get
            Return Me.pCommandContext.Views
        End Get
        Set(ByVal Value As QDcView)
            ' The assertion only traces in this build path, so the assignment still happens for a
            ' shared command.
            Log.Trace.Assert(Not Me.IsSharedCommand, QDgGlobal.DisplayClassAndMethod() & " - Shared command cannot be changed")
            Me.pCommandContext.Views = Value
        End Set
    End Property

    ''' <summary>
    ''' View of the command context to be worked with
    ''' </summary>
    Public Property View() As IQDView
        Get
            Return Me.pCommandContext.View
        End Get
        Set(ByVal Value As IQDView)
            Log.Trace.Assert(Not Me.IsSharedCommand, QDgGlobal.DisplayClassAndMethod() & " - Shared command cannot be changed")
            Me.pCommandContext.View = Value
        End Set
    End Property

    ''' <summary>
    ''' Count of views of the command context to be worked with
    ''' </summary>
    Public ReadOnly Property ViewsCount() As Integer
        Get
            Return pCommandContext.ViewsCount
        End Get
    End Property

    ''' <summary>
    ''' Indicates if the command context contains views
    ''' </summary>
    Public ReadOnly Property HasViews() As Boolean
        Get
            Return pCommandContext.HasViews
        End Get
    End Property

    Public Property Visible() As Boolean
        Get
            Return pVisible
        End Get
        Set(ByVal iValue As Boolean)
            If iValue <> pVisible Then
                pVisible = iValue
                OnCommandChanged(QDaEventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return pEnabled
        End Get
        Set(ByVal iValue As Boolean)
            ' The comparison uses the requested value, but the stored value is masked by
            ' DisableAllCommands. Example: while all commands are disabled, setting True on a
            ' disabled command stores False and still raises CommandChanged.
            If iValue <> pEnabled Then
                pEnabled = iValue AndAlso Not DisableAllCommands
                OnCommandChanged(QDaEventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' use this method to set the visibility and enabled status of a command
    ''' avoids it that the event is thrown more than once
    ''' fix for bug 702D182329
    ''' </summary>
    ''' <param name="iVisible"></param>
    ''' <param name="iEnabled"></param>
    ''' <param name="iForce"></param>
    ''' <remarks></remarks>
    Public Sub SetVisibility(ByVal iVisible As Boolean, ByVal iEnabled As Boolean, _
                                                                Optional ByVal iForce As Boolean = False)
        ' This compares the effective enabled state, so it raises at most one event for both
        ' values. iForce raises the event even when nothing changed.
        Dim isEnabled As Boolean = iEnabled AndAlso Not DisableAllCommands
        If iVisible <> pVisible OrElse _
            isEnabled <> pEnabled OrElse _
            iForce Then
            pVisible = iVisible
            pEnabled = isEnabled
            OnCommandChanged(QDaEventArgs.Empty)
        End If
    End Sub


    Public Overridable Property IsContextDependent() As Boolean
        Get
            Return pIsContextDependent
        End Get
        Set(ByVal Value As Boolean)
            pIsContextDependent = Value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return pText
        End Get
        Set(ByVal Value As String)
            ' The tooltip is taken from the text only in Init. Later text changes do not update
            ' it.
            If Value <> pText Then
                pText = Value
                OnCommandChanged(QDaEventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tooltip of the command
    ''' </summary>
    Public ReadOnly Property ToolTip() As String
        Get
            Return pToolTip
        End Get
    End Property

    ''' <summary>
    ''' Indicates if the command is a shared command that is stored in the
    ''' shared command manager collection (used for the definition of menus and toolbars
    ''' </summary>
    Public ReadOnly Property IsSharedCommand() As Boolean
        Get
            Return Me.pIsSharedCommand
        End Get
    End Property

    Public ReadOnly Property IsForcingExecution() As Boolean
        Get
            Return pIsForcingExecution
        End Get
    End Property

    ''' <summary>
    ''' Indicates if the command could be invoked in Query Display Mode
    ''' </summary>
    ''' <value></value>
    ''' <remarks>If this flag is set to true, then then the Protected mode is
    ''' bypassed while executeing the command.</remarks>
    Public ReadOnly Property IsQueryDisplayModeEnabled() As Boolean
        Get
            Return pIsQueryDisplayModeEnabled
        End Get
    End Property

    ''' <summary>
    ''' Result of the last execution
    ''' </summary>
    Public Property ExecutionResult() As Boolean
        Get
            Return pExecutionResult
        End Get
        Set(ByVal Value As Boolean)
            pExecutionResult = Value
        End Set
    End Property

    ''' <summary>
    ''' Text of the command for menu items (command text without & keys)
    ''' </summary>
    ''' <value></value>
    ''' <remarks>if menu text members in application data or command manager are null
    ''' and menu text is needed, these objects need to be checked for not null also.</remarks>
    Public Overridable ReadOnly Property MenuText() As String
        Get
            Return Me.pMenuText
        End Get
    End Property

#End Region


#Region "Command Context"
    ''' <summary>
    ''' sets the custom command context to a command
    ''' </summary>
    ''' <param name="iCommandContext">overwritten command context</param>
    ''' <remarks>no need to check for null. the custom context can be set to a nothing context</remarks>
    Public Sub SetCommandContext(ByVal iCommandContext As QDbCommandContext)
        Me.pCustomCommandContext = iCommandContext
    End Sub

    ''' <summary>
    ''' check if the custom command context has to be used
    ''' </summary>
    ''' <value></value>
    ''' <remarks>a command could have a null custom command context or a custom
    ''' command context with no views. In both situations, custom command context
    ''' should be disregarded</remarks>
    Public Overridable ReadOnly Property IsCustomCommandContext() As Boolean
        Get
            ' The result is True whenever the flag is set, even with a Nothing or empty custom
            ' context. Without the flag, the custom context counts only if it holds at least one
            ' view. Example: flag False with a context of 0 views gives False, and flag False with
            ' 2 views gives True.
            If Not Me.pIsCustomCommandContext AndAlso _
             (Me.pCustomCommandContext Is Nothing OrElse Me.pCustomCommandContext.ViewsCount <= 0) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' current command context to be worked with
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property CurrentCommandContext() As QDbCommandContext
        Get
            If Me.IsCustomCommandContext Then
                Return Me.pCustomCommandContext
            Else
                Return Me.pCommandContext
            End If
        End Get
    End Property

    Default Public Overridable ReadOnly Property Description( _
     ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgDebug.DebugClassName(Me.GetType)
                Case QDeDescriptionType.ViewText
                    ' Checks both the count and the single view, so an empty context never reads
                    ' View.Text.
                    If ViewsCount = 0 OrElse View Is Nothing Then
                        Return "(undefined)"
                    Else
                        If Views.Count = 1 Then
                            Return View.Text
                        Else
                            Return QDgGlobal.TextPool("127", "Multiple objects")
                        End If
                    End If
                Case QDeDescriptionType.StatusBar
                    ' Text is not listed as a case, so these nested calls fall through to Case
                    ' Else and use the current Text.
                    Return QDgGlobal.TextPool("ZZD", "Executing command '&1' for '&2'", _
                            Me.Description(QDeDescriptionType.Text), _
                            Me.Description(QDeDescriptionType.ViewText))
                Case QDeDescriptionType.UndoRedoList
                    Return QDgGlobal.TextPool("ZZC", "'&1' of '&2'", _
                            Me.Description(QDeDescriptionType.Text), _
                            Me.Description(QDeDescriptionType.ViewText))
                Case QDeDescriptionType.MenuBar
                    Return Me.MenuText
                Case QDeDescriptionType.Assistant
                    Return Me.Description(QDeDescriptionType.Text)
                Case QDeDescriptionType.ButtonText
                    Return Me.Description(QDeDescriptionType.Text)
                Case QDeDescriptionType.Tooltip
                    Return Me.ToolTip
                Case Else
                    Return Me.Text
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Override this function for command check
    ''' </summary>
    ''' <param name="iForce">force restore visibility and focus</param>
    ''' <remarks></remarks>
    Public Overridable Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        ' The default for commands without their own check is visible but disabled.
        SetVisibility(True, False, iForce)
    End Sub

    Private Sub DisableAllHandler()
        ' Commands that force execution keep their enabled state while everything else is
        ' disabled.
        If msDisableAllCommands AndAlso Not Me.IsForcingExecution Then
            Me.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Override this function for command check using the given command context
    ''' </summary>
    ''' <param name="iCommandContext"></param>
    ''' <remarks></remarks>
    Public Overridable Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        ' Only context-dependent commands ask the views. All others fall back to the parameterless
        ' check.
        If Me.IsContextDependent Then
            Me.CommandAllowed(iCommandContext)
        Else
            Me.UpdateVisibleState(False)
        End If
    End Sub

#End Region

#Region "IQDCollectionEntry Members"

    ''' <summary>
    ''' The key is always the command name. The setter ignores its value, so the key cannot change
    ''' through the interface.
    ''' </summary>
    Private Property IQDCollectionEntryKey() As String Implements IQDCollectionEntry.Key
        Get
            Return Me.Name
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Event KeyChanged As IQDCollectionEntry.KeyChangedEventHandler Implements IQDCollectionEntry.KeyChanged

#End Region

#Region "IQDDisposable Members"

    Public Event IsDisposing As IQDDisposable.IsDisposingEventHandler Implements IQDDisposable.IsDisposing

#End Region

#Region "ICloneable Members"

    Public Overridable Function Clone() As Object Implements System.ICloneable.Clone
        ' Uses the custom context when it applies, so a clone made from a context menu works on
        ' those views.
        Return Me.Clone(Me.CurrentCommandContext)
    End Function

    Public Overridable Function Clone(ByVal iCommandContext As QDbCommandContext) As QDbCommandBase
        ' The clone is not subscribed to DisableAll, because MemberwiseClone does not add event
        ' handlers. It also still shares pCustomCommandContext with the original.
        Dim newClone As QDbCommandBase = DirectCast(Me.MemberwiseClone(), QDbCommandBase)
        newClone.RemoveEventHandlers()
        ' The context is copied, so changes to the clone's views do not affect the source command.
        ' iCommandContext must not be Nothing.
        newClone.pCommandContext = DirectCast(iCommandContext.Clone(), QDbCommandContext)
        newClone.pIsSharedCommand = False

        Return newClone
    End Function

#End Region

#Region "Manipulation of Command Context"
    Protected Function CalculateContext(ByVal iElement As QDbElement) As QDbCommandContext
        Dim newView As IQDView
        Dim newViews As New QDcView(QDgGlobal.DisplayClassAndMethod() & "- Views collection")
        newView = iElement.ToDisplay(QDeAreaType.Nil)
        newViews.Add(newView, False)
        ' Always builds a Report-area context holding only the element's display.
        Return New QDbCommandContext(QDeAreaType.Report, newViews)
    End Function

    Protected Sub CommandAllowed(ByVal iCommandContext As QDbCommandContext)
        ' Hidden commands are left as they are, so their enabled state is not recalculated.
        If Me.Visible Then
            If iCommandContext.ViewsCount = 0 Then
                ' With no views, the overridable parameterless check decides. In the base class
                ' that makes the command visible and disabled.
                UpdateVisibleState(False)
            Else
                Dim newView As IQDView
                ' Only the first view is asked, so it decides for the whole multi-selection.
                newView = CType(iCommandContext.FirstView, IQDView)
                Enabled = newView.CommandAllowed(Me, iCommandContext)
            End If
        End If
    End Sub

    Protected Sub DeselectCurrentView()
        Dim selectedView As IQDView
        Dim commandContext As QDbCommandContext
        ' This uses the command manager's current context, not the context of this command.
        commandContext = CurrentCommandManager.CurrentCommandContext
        If commandContext.ViewsCount > 0 Then
            selectedView = commandContext.FirstView
            Dim viewControl As IQDViewControl = selectedView.RedisplayControl
            ' Nothing happens when there is no view, no control, or no selection collection.
            If Not viewControl Is Nothing Then
                If Not viewControl.SelectedViews Is Nothing Then
                    viewControl.SelectedViews.Clear()
                End If
            End If
        End If
    End Sub

#End Region


End Class
'QDbCommandBase
