Option Strict On
Option Explicit On 

''' -----------------------------------------------------------------------------
''' Project	 : QueryDesigner
''' Class	 : dramevel.bi.et.QueryDesigner.QDfEditVariable
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' dialog for definition of the variables
''' </summary>
''' -----------------------------------------------------------------------------
Friend Class QDfEditVariable
    Inherits QDfEditBase
    Implements ComponentModel.ISupportInitialize

    'Declaration of control variables, to remember initial states of the controls
    '( controls that are written and read first or written and read later)
    Private mInitializing As Boolean

    ''' <summary>
    ''' The command manager and the toolbar's Bar are set only by Initialize, not here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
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
    Public Sub Initialize(ByVal iApplicationData As QDbApplicationData)
        ' Created once; a second call keeps the existing manager and the ContextChanged
        ' handler already wired to it.
        If pCommandManager Is Nothing Then
            pCommandManager = New QDbCommandManager(iApplicationData, Me)
        End If

        'initialize toolbar
        oToolbar.Bar = iApplicationData.MainWindow.tBarEditElement

        ' InitContextMenu is empty because this dialog has no detail editors.
        InitContextMenu()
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
            ' Only the base and the page receive the new context.
            MyBase.CommandContext = Value
            'set the commandcontext for the property page
            oProp.CommandContext = Value
            ' Each new context opens the property page on its first tab.
            oProp.TabControl.SelectedIndex = 0
        End Set

    End Property

#End Region

#Region "initialize detail editors"
    '*************************************************************************
    'Initialize detail editors
    '*************************************************************************
    Private Sub InitContextMenu()
    End Sub
#End Region

#Region "EventDispatching"
    '*************************************************************************
    'Event dispatching
    '*************************************************************************
    Public Overrides ReadOnly Property EventDispatcher() As QDdEventDispatcher
        Get
            ' Returns the dispatcher created in InitializeComponent.
            Return oEventDispatcher
        End Get
    End Property
#End Region

#Region "initialize"
    '*************************************************************************
    'initialize
    '*************************************************************************

    Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        ' Only sets the flag; this dialog has no detail editors to collect.
        mInitializing = True
    End Sub

    Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        ' Without a prior BeginInit this does nothing.
        If mInitializing Then
            mInitializing = False
        End If
    End Sub

    ''' <summary>
    ''' Edits on the property page are passed to the base handler.
    ''' </summary>
    Private Sub oPropertiesPropertyItemChangedHandler(ByVal iSource As Object, ByVal iE As QDaPropertyItemChangedEventArgs) Handles oProp.PropertyItemChanged
        PropertyItemChangedHandler(iSource, iE)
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
        ' Only a disposing call clears the flag and the command manager reference; a finalizer
        ' call changes nothing.
        If iDisposing Then
            mInitializing = False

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
        ' Every change event refreshes the page. A matching context is passed through as is.
        ' Any other change reassigns the dialog's own context so the page redisplays it.
        ' iCommandContext must not be Nothing.
        If iCommandContext.CompareTo(CommandContext) = 0 Then
            'the property page is affected
            'set command context and reset the display
            oProp.CommandContext = iCommandContext
        Else
            'the property page itself has been changed
            'reset the display to update changes

            oProp.CommandContext = CommandContext
        End If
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
        ' Only the base behavior; there are no detail editors to pass the value to.
        MyBase.TechnicalNamePresentationHandler(iValue)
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
        Return oProp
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
