' Serves as a base form for the query designer's windows. It shows a wait cursor from construction
' until the window's first layout has settled, then restores the default cursor and raises
' AfterDisplay. OnLoad sets a flag, each later OnLayout restarts a 200 ms timer, and the timer
' tick clears the flag, so the event fires once after loading. Busy-cursor changes from other
' threads reach the UI thread through InvokeDisplayBusy and the argument-checking Invoke wrapper.
' A command manager is attached after construction, and menus come from shared managers that
' subclasses may replace.
Option Explicit On
Option Strict On
Imports dramevel.bi.et.common.appl

Partial Friend Class QDfForm
    Inherits System.Windows.Forms.Form
    Implements IQDEventDispatcher


#Region "Declarations"
    ' Defines the shared Syncfusion menu manager
    Protected Shared psMenuManager As Syncfusion.Windows.Forms.Tools.XPMenus.MainFrameBarManager = Nothing
    ''' <summary>
    ''' Shared by every instance, like the other menu fields; PopupMenusManager returns it unless a
    ''' subclass overrides that property.
    ''' </summary>
    Protected Shared psPopupMenusManager As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenusManager = Nothing
    ' Defines the shared Syncfusion menu used as a popup menu
    Protected Shared psPopupMenu As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu
    ' Defines the shared Syncfusion menu acting as a container for normal popup menus
    Protected Shared psPopupMenusContainer As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem = Nothing
    ''' <summary>
    ''' Declared WithEvents so its events can be bound with Handles clauses; in this class it is
    ''' assigned only in InitFromCommandManager.
    ''' </summary>
    Protected WithEvents pCommandManager As QDbCommandManager
    Protected pCommandContext As QDbCommandContext

#End Region
#Region "After display event"
    ''' <summary>
    ''' Raised by Timer1_Tick once the layouts that follow loading have stopped for 200 ms.
    ''' </summary>
    Public Event AfterDisplay(ByVal sender As Object, ByVal e As EventArgs)
    Protected Overridable Sub OnAfterDisplay(ByVal e As System.EventArgs)
        RaiseEvent AfterDisplay(Me, e)
    End Sub
#End Region

    Public Sub New()
        MyBase.New()


        ' Shows the wait cursor before the controls exist; Timer1_Tick restores the default cursor
        ' after the first layout has settled.
        DisplayBusy(Cursors.WaitCursor, "")
        'This call is required by the Windows Form Designer.
        
        InitializeComponent()

    End Sub


#Region "Asynchronously invoking DisplayBusy"
    ''' <summary>
    ''' Matches DisplayBusy's signature so that InvokeDisplayBusy can marshal it to the UI thread.
    ''' </summary>
    Private Delegate Sub InvokeDisplayBusyDelegate(ByVal iCursor As Cursor, ByVal iMessage As String)

#End Region

    ' editors should override this method
    Public Overridable ReadOnly Property MenuManager() As Syncfusion.Windows.Forms.Tools.XPMenus.MainFrameBarManager
        Get
            Return psMenuManager
        End Get
    End Property

    ' editors should override this method
    Public Overridable ReadOnly Property PopupMenusManager() As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenusManager
        Get
            Return psPopupMenusManager
        End Get
    End Property


    Public Overridable ReadOnly Property UndoRedoViewer() As QDbUndoRedoViewer
        Get
            ' The base form has no undo history, so it returns the Empty viewer rather than
            ' Nothing.
            Return QDbUndoRedoViewer.Empty
        End Get
    End Property

    Public Overridable ReadOnly Property PopupMenu() As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu
        Get
            Return psPopupMenu
        End Get
    End Property

    Public Overridable ReadOnly Property PopupMenusContainer() As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Get
            Return psPopupMenusContainer
        End Get
    End Property


    Public Sub InitFromCommandManager(ByVal iCommandManager As QDbCommandManager)
        ' Only the command manager is expected to call this; the assertion inspects the caller for
        ' QDbCommandManager and logs a message otherwise.
        Log.Debug.Assert(QDgGlobal.CheckCaller(GetType(QDbCommandManager), False, ""), QDgGlobal.DisplayClassAndMethod() & "- Method not called from CommandManager", "")
        pCommandManager = iCommandManager

        ' Subscribes only when application data exists; the handler is the overridable
        ' TechnicalNamePresentationHandler, which does nothing here.
        If Not pCommandManager.ApplicationData Is Nothing Then AddHandler pCommandManager.ApplicationData.TechnicalNamePresentationChanged, New QDbApplicationData.TechnicalNamePresentationChangedEventHandler(AddressOf TechnicalNamePresentationHandler)

    End Sub

    Public Overridable Function CommandManager() As QDbCommandManager
        Return pCommandManager
    End Function

    Public Overridable Property CommandContext() As QDbCommandContext
        Get
            Return pCommandContext
        End Get
        Set(ByVal Value As QDbCommandContext)
            pCommandContext = Value
        End Set
    End Property


    'OVERRIDE
    Protected Overridable Sub TechnicalNamePresentationHandler(ByVal iNewValue As QDeTechnicalNamePresentation)
    End Sub


    ''' <summary>
    ''' The base form supplies no dispatcher, so IQDEventDispatcher callers get Nothing unless a
    ''' subclass overrides this.
    ''' </summary>
    Public Overridable ReadOnly Property EventDispatcher() As QDdEventDispatcher Implements IQDEventDispatcher.EventDispatcher
        Get
            Return Nothing
        End Get
    End Property


    Public Overloads Sub InvokeDisplayBusy(ByVal iOn As Boolean)
        InvokeDisplayBusy(iOn, "")
    End Sub

    ''' <summary>
    ''' True maps to the wait cursor and False to the default cursor; every overload ends in the
    ''' cursor-and-message overload.
    ''' </summary>
    Public Overloads Sub InvokeDisplayBusy(ByVal iOn As Boolean, ByVal iMessage As String)
        If iOn Then
            InvokeDisplayBusy(Cursors.WaitCursor, iMessage)
        Else
            InvokeDisplayBusy(Cursors.Default, iMessage)
        End If
    End Sub

    Public Overloads Sub InvokeDisplayBusy(ByVal iCursor As Cursor)
        InvokeDisplayBusy(iCursor, "")
    End Sub

    ''' <summary>
    ''' Runs DisplayBusy on the UI thread through this class's Invoke, which blocks the caller until
    ''' DisplayBusy has finished.
    ''' </summary>
    Public Overloads Sub InvokeDisplayBusy(ByVal iCursor As Cursor, ByVal iMessage As String)
        Dim theDelegate As InvokeDisplayBusyDelegate
        theDelegate = New InvokeDisplayBusyDelegate(AddressOf DisplayBusy)

        'if the main frame of the codeactivate is not yet visible some functions like BEGININVOKE or INVOKE will not work
        'so check this here
        If (Me.IsHandleCreated = True) Then
            ' Before the window handle exists the request is dropped, not queued; the array binds
            ' directly to the ParamArray, giving the two arguments DisplayBusy expects.
            Me.Invoke(theDelegate, New Object() {iCursor, iMessage})
        End If
    End Sub

    'OVERRIDE
    Protected Overridable Sub DisplayBusy(ByVal iCursor As Cursor, ByVal iMessage As String)
        ' The base implementation ignores iMessage; only the cursor changes.
        Me.Cursor = iCursor
    End Sub

    ''' <summary>
    ''' Asserts that the argument count equals the target method's parameter count, then defers to
    ''' Control.Invoke. For example, DisplayBusy has two parameters, so {cursor, message} passes and
    ''' a one-element array trips the assertion.
    ''' </summary>
    Public Overloads Sub Invoke(ByVal iDelegate As [Delegate], ByVal ParamArray iParameter As Object())
        Dim lMethodInfo As System.Reflection.MethodInfo
        Dim lParameterInfo() As System.Reflection.ParameterInfo
        Dim lParameter() As Object

        lMethodInfo = iDelegate.Method
        lParameterInfo = lMethodInfo.GetParameters()
        lParameter = iParameter

        Log.Debug.Assert(lParameterInfo.Length = lParameter.Length, QDgGlobal.DisplayClassAndMethod() & "- Wrong number of parameters", "")

        MyBase.Invoke(iDelegate, lParameter)
    End Sub

    ''' <summary>
    ''' Same count check as Invoke, but Control.BeginInvoke posts the call and returns without
    ''' waiting.
    ''' </summary>
    Public Overloads Sub BeginInvoke(ByVal iDelegate As [Delegate], ByVal ParamArray iParameter As Object())
        Dim lMethodInfo As System.Reflection.MethodInfo
        Dim lParameterInfo() As System.Reflection.ParameterInfo
        Dim lParameter() As Object

        lMethodInfo = iDelegate.Method
        lParameterInfo = lMethodInfo.GetParameters()
        lParameter = iParameter

        Log.Debug.Assert(lParameterInfo.Length = lParameter.Length, QDgGlobal.DisplayClassAndMethod() & "- Wrong number of parameters", "")

        MyBase.BeginInvoke(iDelegate, lParameter)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Lets OnLayout start the settle timer; layouts that happen before Load are ignored.
        mLoaded = True
    End Sub

    Protected Overrides Sub OnLayout(ByVal e As System.Windows.Forms.LayoutEventArgs)
        MyBase.OnLayout(e)
        'Make sure that of the four events Load OnLoad, Show and OnShow load happens first
        If mLoaded Then
            ' Each layout restarts the countdown, so the tick comes 200 ms after the last layout:
            ' layouts at 0, 50 and 120 ms give a single tick at about 320 ms.
            StartTimer()
        End If
    End Sub

    Private Sub StartTimer()
        ' Stopping first resets the countdown rather than letting an earlier start fire.
        Timer1.Stop()
        Timer1.Interval = 200

        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Clearing the flag keeps later layouts, such as resizes, from restarting the timer, so
        ' AfterDisplay is raised only once.
        mLoaded = False
        Timer1.Enabled = False
        DisplayBusy(System.Windows.Forms.Cursors.Default, "")
        OnAfterDisplay(e)
    End Sub

    Private mLoaded As Boolean = False

End Class
