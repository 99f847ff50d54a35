Option Strict On
Option Explicit On 

''' -----------------------------------------------------------------------------
''' Project	 : QDfEditException
''' Class	 : dramevel.bi.et.QueryDesigner.QDfEditException
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Edit dialog for exceptions
''' </summary>
''' <remarks>
''' Two detail editors are displayed, one for exception values and one for
''' cell restrictions
''' </remarks>
''' -----------------------------------------------------------------------------
Friend Class QDfEditException
    Inherits QDfEditBase
    Implements ComponentModel.ISupportInitialize

    'Declaration of control variables, to remember initial states of the controls
    '( controls that are written and read first or written and read later)
    Private mInitializing As Boolean

    'Class for management of the details
    'Contens properties and methods for management 
    Private mDetailEditor As IQDControl
    Private mDetailEditor2 As IQDControl

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' While mInitializing is True the setter only stores the editor in the field. Otherwise it
    ''' hands the editor to the property page and the event dispatcher through
    ''' RegisterDetailEditor. In that case mDetailEditor keeps its earlier value, so
    ''' DetailEditor reads back only what was stored during initialization.
    ''' </summary>
    Private Property _DetailEditor() As IQDControl
        Get
            Return mDetailEditor
        End Get
        Set(ByVal Value As IQDControl)
            If mInitializing Then
                mDetailEditor = Value
            Else
                RegisterDetailEditor(Value)
            End If
        End Set
    End Property
    Public ReadOnly Property DetailEditor() As IQDControl
        Get
            Return mDetailEditor
        End Get
    End Property
    ''' <summary>
    ''' Same rule as _DetailEditor, for the second detail slot, which ContextChangedHandler
    ''' treats as the cell restriction editor.
    ''' </summary>
    Private Property _DetailEditor2() As IQDControl
        Get
            Return mDetailEditor2
        End Get
        Set(ByVal Value As IQDControl)
            If mInitializing Then
                mDetailEditor2 = Value
            Else
                RegisterDetailEditor2(Value)
            End If
        End Set
    End Property
    Public ReadOnly Property DetailEditor2() As IQDControl
        Get
            Return mDetailEditor2
        End Get
    End Property
    ''' <summary>
    ''' Swaps the editor in the property page's first detail slot. Passing the editor already
    ''' shown does nothing, so repeated calls are no-ops. Passing Nothing detaches the current
    ''' editor without attaching another. The editor must derive from Control, or the CType cast
    ''' throws.
    ''' </summary>
    Private Sub RegisterDetailEditor(ByVal iDetailEditor As IQDControl)
        'deregister event handler from lower detail editor
        'and register new detail editor
        Dim lEditor As Control = CType(oProperties.DetailEditor, Control)
        Dim lDetailEditor As Control = CType(iDetailEditor, Control)

        If (lEditor Is iDetailEditor) = False Then
            'DetailEditor changed
            If (lEditor Is Nothing) = False Then
                ' The old editor and MenuManager stop dispatching before the page switches.
                ' MenuManager is switched back on only when a new editor is attached.
                EventDispatcher.SetDispatchEvents(lEditor, False)
                EventDispatcher.SetDispatchEvents(MenuManager, False)
            End If
            oProperties.DetailEditor = iDetailEditor
            If (iDetailEditor Is Nothing) = False Then
                EventDispatcher.SetDispatchEvents(lDetailEditor, True)
                EventDispatcher.SetDispatchEvents(MenuManager, True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as RegisterDetailEditor, for the second detail slot of the property page.
    ''' </summary>
    Private Sub RegisterDetailEditor2(ByVal iDetailEditor As IQDControl)
        'deregister event handler from lower detail editor
        'and register new detail editor
        Dim lEditor As Control = CType(oProperties.DetailEditor2, Control)
        Dim lDetailEditor As Control = CType(iDetailEditor, Control)

        If (lEditor Is iDetailEditor) = False Then
            'DetailEditor changed
            If (lEditor Is Nothing) = False Then
                EventDispatcher.SetDispatchEvents(lEditor, False)
                EventDispatcher.SetDispatchEvents(MenuManager, False)
            End If
            oProperties.DetailEditor2 = iDetailEditor
            If (iDetailEditor Is Nothing) = False Then
                EventDispatcher.SetDispatchEvents(lDetailEditor, True)
                EventDispatcher.SetDispatchEvents(MenuManager, True)
            End If
        End If
    End Sub
#Region " Form code "
    '*************************************************************************
    'Form code 
    '*************************************************************************

    '************************************************************************
    ' Initialize（iApplicationData）
    '************************************************************************
    ' Remarks: 	Initializes the class instance after creation on an MDI form.
    '
    ' Params:   [in] iApplicationData: reference to dramevel.bi.et.QueryDesigner.QDbApplicationData
    '
    ' Returns:  Nothing
    '
    Public Sub Initialize(ByVal iDetailEditor As IQDControl, ByVal iDetailEditor2 As IQDControl, _
            ByVal iApplicationData As QDbApplicationData)
        ' Call this between BeginInit and EndInit. Only then do the setters below store the
        ' editors in the fields that InitContextMenu and InitCommands read. Outside that
        ' window the fields keep their earlier values, Nothing on a new form, and those calls
        ' throw. The command manager is created once; a second call keeps the existing manager
        ' and the ContextChanged handler already wired to it.
        If pCommandManager Is Nothing Then
            pCommandManager = New QDbCommandManager(iApplicationData, Me)
        End If

        'create the dialog elements derived from abstract class DialogElement
        _DetailEditor = iDetailEditor
        _DetailEditor2 = iDetailEditor2

        'initialize toolbar
        oToolbar.Bar = iApplicationData.MainWindow.tBarEditElement

        'for better performance set property value of Autoscroll of property editor to 0
        'then set the value so that the editors are initialized
        'if value is set to false after initialization, then property editors size and scroll_offset
        'are changing widely
        oProperties.AutoScroll = False

        'initialize detail editors
        InitContextMenu()
        DetailEditor.InitCommands()
        DetailEditor2.InitCommands()
    End Sub

    '************************************************************************
    ' CommandContext
    '************************************************************************
    ' Remarks:  Property Set of the command context. Affected controls and commands are put
    '           in a state where executing an command gets command context information
    '
    ' Params:   [in] value: new command context
    '
    ' Returns:  Nothing
    '
    Public Overrides Property CommandContext() As QDbCommandContext
        Get
            Return MyBase.CommandContext
        End Get
        Set(ByVal Value As QDbCommandContext)
            MyBase.CommandContext = Value
            'set the commandcontext for the property page
            oProperties.CommandContext = Value
            ' Each new context opens the property page on its first tab.
            oProperties.TabControl.SelectedIndex = 0

            'set the command context for change edit display and save element command
            Dim lCmdChangeEditDisplay As QDbCommandChangeEditDisplay = CType(QDbApplicationData.Commands()("ChangeEditDisplay"), QDbCommandChangeEditDisplay)
            ' ChangeEditDisplay and SaveElement are looked up by name in
            ' QDbApplicationData.Commands. After this they act on this dialog's context until
            ' another caller sets theirs. Each CType throws if the entry has a different type.
            lCmdChangeEditDisplay.SetCommandContext(Value)

            Dim lCmdSaveElement As QDbCommandSaveElement = CType(QDbApplicationData.Commands()("SaveElement"), QDbCommandSaveElement)
            lCmdSaveElement.SetCommandContext(Value)
        End Set
    End Property

#End Region

#Region "initialize detail editors"
    '*************************************************************************
    'Initialize detail editors
    '*************************************************************************
    Private Sub InitContextMenu()
        ' Reads the fields directly, so both editors must have been stored during
        ' initialization.
        mDetailEditor.InitContextMenu(PopupMenusManager, PopupMenu)
        mDetailEditor2.InitContextMenu(PopupMenusManager, PopupMenu)
    End Sub
#End Region

#Region "EventDispatching"
    '*************************************************************************
    'Event dispatching
    '*************************************************************************
    Public Overrides ReadOnly Property EventDispatcher() As QDdEventDispatcher
        Get
            ' Returns the dispatcher created in InitializeComponent, which
            ' RegisterDetailEditor uses to switch editors on and off.
            Return oEventDispatcher
        End Get
    End Property
#End Region

#Region "initialize"
    '*************************************************************************
    'initialize
    '*************************************************************************

    Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        ' mInitializing is still False here, so assigning Nothing goes through the Register
        ' methods and detaches the editors the page currently shows. The fields keep their
        ' values until new editors are assigned.
        If _DetailEditor Is Nothing = False Then
            _DetailEditor = Nothing
        End If
        If _DetailEditor2 Is Nothing = False Then
            _DetailEditor2 = Nothing
        End If
        mInitializing = True
    End Sub

    Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        If mInitializing Then
            ' Registers whatever was stored since BeginInit, including Nothing. Without a
            ' prior BeginInit this does nothing.
            RegisterDetailEditor(mDetailEditor)
            RegisterDetailEditor2(mDetailEditor2)
            mInitializing = False
        End If
    End Sub

#End Region

#Region "Dispose Interface"
    '*************************************************************************
    'Dispose_Interface
    '*************************************************************************

    '
    ' OnDispose
    '
    Private Sub OnDispose(ByVal iDisposing As Boolean)
        If iDisposing Then
            ' Cleared first so the setters below deregister the editors from the event
            ' dispatcher instead of only storing Nothing in the fields.
            mInitializing = False
            _DetailEditor = Nothing
            _DetailEditor2 = Nothing

            If pCommandManager Is Nothing = False Then
                pCommandManager = Nothing
            End If
        End If
    End Sub
#End Region

#Region "Handler for CommandManager events"
    '*************************************************************************
    'Handler for CommandManager events
    '*************************************************************************

    '************************************************************************
    ' ContextChangedHandler（iSender, iCommandContext）
    '************************************************************************
    ' Remarks: 	Reaction on context changed event of pCommandManager
    '
    ' Params:   [in] iSender: see QDbCommandManager.ContextChanged
    '           [in] iCommandContext: see QDbCommandManager.ContextChanged
    '
    ' Returns:  Nothing
    '
    Private Sub ContextChangedHandler(ByVal iSender As Object, ByVal iCommandContext As QDbCommandContext) Handles pCommandManager.ContextChanged
        ' Both casts throw InvalidCastException unless DetailEditor is a QDuExceptionValue and
        ' DetailEditor2 a QDuExceptionCellRestriction.
        Dim lExceptionGrid As QDuExceptionValue = CType(DetailEditor, QDuExceptionValue)
        Dim lExceptionCellGrid As QDuExceptionCellRestriction = CType(DetailEditor2, QDuExceptionCellRestriction)

        ' Held True for the whole refresh and set back to False at the end.
        pPreventPropertyChange = True

        ' The dialog's own context is tested first, so it wins when the event matches more
        ' than one; then both grids are redisplayed. A context matching none of the three
        ' leaves the display unchanged. iCommandContext must not be Nothing.
        If iCommandContext.CompareTo(CommandContext) = 0 Then
            'the property page is affected
            'set command context and reset the display
            oProperties.CommandContext = iCommandContext
            lExceptionGrid.ToDialog()
            lExceptionCellGrid.ToDialog()
        ElseIf iCommandContext.CompareTo(lExceptionGrid.CommandContext) = 0 Then
            'an exceptionValue control is affected
            lExceptionGrid.ToDialog()
            lExceptionGrid.ToExceptionValues()
        ElseIf iCommandContext.CompareTo(lExceptionCellGrid.CommandContext) = 0 Then
            'an exception grid control is affected
            lExceptionCellGrid.ToDialog()
            lExceptionCellGrid.ToRestrictions()
        End If

        pPreventPropertyChange = False
    End Sub

    '************************************************************************
    ' TechnicalNamePresentationHandler（iValue）
    '************************************************************************
    ' Remarks: 	Reaction on change of TechnicalNamePresentation property
    '
    ' Params:   [in] iValue:  TechnicalNamePresentation enumeration value
    '
    ' Returns:  Nothing
    '
    Protected Overrides Sub TechnicalNamePresentationHandler(ByVal iValue As QDeTechnicalNamePresentation)
        ' Base behavior runs first; then the value goes to each detail editor that is set.
        MyBase.TechnicalNamePresentationHandler(iValue)
        If DetailEditor Is Nothing = False Then
            DetailEditor.TechnicalNamePresentation = iValue
        End If
        If DetailEditor2 Is Nothing = False Then
            DetailEditor2.TechnicalNamePresentation = iValue
        End If
    End Sub

    ''' <summary>
    ''' Edits on the property page are passed to the base handler.
    ''' </summary>
    Private Sub oPropertiesPropertyItemChangedHandler(ByVal iSource As Object, ByVal iE As QDaPropertyItemChangedEventArgs) Handles oProperties.PropertyItemChanged
        PropertyItemChangedHandler(iSource, iE)
    End Sub

#End Region

#Region "Methods to be added into the BaseClass to enable individual functionality for derived classes"
    '*************************************************************************
    'Methods to be added into the BaseClass to enable individual functionality for derived classes
    '  -property page
    '  -toolbar
    '
    'Access to the property page 
    '
    'e.g. TechnicalNamePresentation, VisibilityStyle
    '
    'Properties
    'Property pages are derived from UserControl.
    'QDuPropPageBase defines a set of shared properties and methods
    '*************************************************************************

    '************************************************************************
    ' PropPageGet()
    '************************************************************************
    ' Remarks: 	Returns embedded property page
    '
    ' Returns:  embedded property page derived from QDuPropPageBase
    '
    Protected Overrides Function PropPageGet() As QDuPropPageBase
        ' Lets the base class reach the page created in InitializeComponent.
        Return oProperties
    End Function


    '************************************************************************
    ' Toolbar
    '************************************************************************
    ' Remarks:  Access to the toolbar, implemented by derived class
    '
    ' Returns:  Derived class has to return a valid Toolbar object
    '
    Protected Overrides ReadOnly Property Toolbar() As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        Get
            ' Lets the base class reach the toolbar whose Bar is set in Initialize.
            Return oToolbar
        End Get
    End Property

#End Region

End Class
