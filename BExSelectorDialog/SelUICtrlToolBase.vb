' Defines the abstract base for selector tool panels: a user control bound to a tool controller
' and a display mode. Assigning Controller first subscribes to the controller's thread events and
' then calls the subclass's InitFromController, so subclasses can read a fully wired controller.
' Setting DisplayMode stores it, pushes it to the controller when one is attached, then calls
' OnDisplayModeChanged. Subclasses raise ItemsDragDropped through OnItemsDragDropped.
Option Explicit On 

Imports System.Windows.Forms
Imports dramevel.bi.et.selector.api

Friend MustInherit Class SelUICtrlToolBase
    Inherits UserControl

#Region "Events"
    Public Event ItemsDragDropped()
#End Region

#Region "Class Members"
    Protected mDisplayMode As SelUIDisplayMode

    Protected WithEvents mController As SelUIToolControllerBase
#End Region

#Region "Methods and Functions"
    Protected MustOverride Sub InitFromController()
    Protected MustOverride Sub OnDisplayModeChanged()
    Public MustOverride Function GetCurrentSelection() As SelUISelection

    Public MustOverride Sub UpdateData()

#End Region

#Region "Properties"
    ''' <summary>
    ''' The setter needs a controller that is not Nothing, because InitControllerEventHandlers
    ''' attaches handlers to it straight away, before InitFromController runs.
    ''' </summary>
    Public Property Controller() As SelUIToolControllerBase
        Get
            Return mController
        End Get
        Set(ByVal Value As SelUIToolControllerBase)
            mController = Value
            InitControllerEventHandlers()
            InitFromController()
        End Set
    End Property

    Public Property DisplayMode() As SelUIDisplayMode
        Get
            Return mDisplayMode
        End Get
        Set(ByVal pValue As SelUIDisplayMode)
            ' The mode is kept locally even when no controller is attached. It is copied to the
            ' controller before OnDisplayModeChanged, so overrides that read
            ' Controller.DisplayMode see the new value.
            mDisplayMode = pValue
            If Not (mController Is Nothing) Then
                mController.DisplayMode = mDisplayMode
            End If
            OnDisplayModeChanged()
        End Set
    End Property
#End Region

#Region "Constructor and Destructor"
    ''' <summary>
    ''' Overridable so subclasses can attach handlers for their own controller events. Overrides
    ''' call this base version first.
    ''' </summary>
    Protected Overridable Sub InitControllerEventHandlers()
        AddHandler mController.ThreadOperationStarted, AddressOf mController_ThreadOperationStarted
        AddHandler mController.ThreadOperationFinished, AddressOf mController_ThreadOperationFinished
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
#End Region

#Region "Event Handlers"
    Private Sub mController_ThreadOperationStarted() Handles mController.ThreadOperationStarted
    End Sub

    Private Sub mController_ThreadOperationFinished() Handles mController.ThreadOperationFinished
    End Sub

    Private Sub DisplayBusy(ByVal iSender As Object, ByVal iEvents As System.EventArgs)
        Me.Cursor = Cursors.AppStarting
    End Sub

    Private Sub DisplayDefault(ByVal iSender As Object, ByVal iEvents As System.EventArgs)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Subclasses cannot raise a base-class event directly, so they call this method instead.
    ''' </summary>
    Protected Sub OnItemsDragDropped()
        RaiseEvent ItemsDragDropped()
    End Sub
#End Region

End Class
