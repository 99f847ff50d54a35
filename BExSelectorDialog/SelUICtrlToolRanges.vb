' Shows and switches the views of a range-selection tool and turns the user's choice in the
' visible view into a selection. InitFromController fills the view combo from the controller's
' views and creates one range view control for each CustomRange view. It then gives that control a
' context and the operator list, and shows the controller's current view. View and operator
' changes go both ways: user edits set properties on the controller, and the controller's change
' events update the combo and the range view. GetCurrentSelection builds the result from whichever
' view control is current.
Imports dramevel.bi.et.selector.api

Friend Class SelUICtrlToolRanges
    Inherits SelUICtrlToolBase

#Region "Members"
    ''' <summary>
    ''' Declared WithEvents so mViewRanges_OperatorChanged follows whichever instance is assigned;
    ''' it stays Nothing unless the controller offers a CustomRange view.
    ''' </summary>
    Private WithEvents mViewRanges As SelUICtrlRangeView
    ''' <summary>
    ''' Every view control docked in the panel, so display mode changes can reach them all;
    ''' InitViews rebuilds it.
    ''' </summary>
    Private mViewControls As Collection
#End Region

#Region "Properties"

#Region "Controller"
    ''' <summary>
    ''' Narrows the base controller to the ranges controller; the getter casts the base field and
    ''' the setter goes through the base property.
    ''' </summary>
    Public Shadows Property Controller() As SelUIToolRangesController
        Get
            Return CType(mController, SelUIToolRangesController)
        End Get
        Set(ByVal Value As SelUIToolRangesController)
            MyBase.Controller = Value
        End Set
    End Property
#End Region
#End Region

#Region "Public Methods & Events"

#Region "UpdateData()"
    Public Overrides Sub UpdateData()
        If Not mController Is Nothing Then
            mController.UpdateData()
        End If
    End Sub
#End Region

#Region "GetCurrentSelection () As SelUISelection"
    ''' <summary>
    ''' Picks the selection source by the current control's runtime type: selected rows for a table
    ''' view, or low and high value lists as intervals for a range view; any other control, or none,
    ''' gives Nothing.
    ''' </summary>
    Public Overrides Function GetCurrentSelection() As SelUISelection
        If TypeOf GetCurrentViewControl() Is SelUICtrlTableView Then
            Dim lSelTableRows As SelUITableRows = (CType(GetCurrentViewControl(), SelUICtrlTableView)).SelectedRows
            Return Controller.GetSelectionFromTableRows(lSelTableRows)
        ElseIf TypeOf GetCurrentViewControl() Is SelUICtrlRangeView Then
            Dim lGetSelUICtrlRangeView As SelUICtrlRangeView = CType(GetCurrentViewControl(), SelUICtrlRangeView)
            Return Controller.GetSelectionFromIntervals(lGetSelUICtrlRangeView.LowValueSelections, lGetSelUICtrlRangeView.HighValueSelections)
        Else
            Return Nothing
        End If
    End Function
#End Region

#Region "mController_CurrentViewChanged()"
    Private Sub mController_CurrentViewChanged()
        ShowCurrentView()
    End Sub
#End Region

#Region "mController_CurrentOperatorChanged()"
    Private Sub mController_CurrentOperatorChanged()
        ShowCurrentOperator()
    End Sub
#End Region

#Region "OnOperatorChanged()"
    ''' <summary>
    ''' Copies the operator chosen in the range view into the controller, whose
    ''' CurrentOperatorChanged event is handled by ShowCurrentOperator.
    ''' </summary>
    Private Sub OnOperatorChanged()
        Controller.CurrentOperator = mViewRanges.CurrentOperator
    End Sub
#End Region

#Region "OnViewChanged()"
    Private Sub OnViewChanged()
        Dim lView As SelUIView = CType(cmbViews.SelectedItem, SelUIView)
        Controller.CurrentView = lView
    End Sub
#End Region

#End Region

#Region "Private Methods & Events"

#Region "InitFromController () --> Initialize System from Controller Informations"
    ''' <summary>
    ''' The order matters: InitViews creates mViewRanges and mViewControls, InitViewControls
    ''' configures that control, and ShowCurrentView needs both the combo items and the controls.
    ''' </summary>
    Protected Overrides Sub InitFromController()
        InitTexts()
        InitViews()
        InitViewControls()
        ShowCurrentView()
    End Sub
#End Region

#Region "InitControllerEventHandlers()"
    Protected Overrides Sub InitControllerEventHandlers()
        MyBase.InitControllerEventHandlers()
        AddHandler Controller.CurrentViewChanged, AddressOf mController_CurrentViewChanged
        AddHandler Controller.CurrentOperatorChanged, AddressOf mController_CurrentOperatorChanged
    End Sub
#End Region

#Region "OnDisplayModeChanged () --> Handle change of DiplayMode"
    ''' <summary>
    ''' Only table and tree views take a display mode; other controls in the collection, such as the
    ''' range view, are left as they are.
    ''' </summary>
    Protected Overrides Sub OnDisplayModeChanged()
        ' every control should get the new Display Mode
        Dim lViewControl As Control
        For Each lViewControl In mViewControls
            If TypeOf lViewControl Is SelUICtrlTableView Then
                CType(lViewControl, SelUICtrlTableView).ChangeDisplayMode(Controller.DisplayMode)
            ElseIf TypeOf lViewControl Is SelUICtrlTreeView Then
                CType(lViewControl, SelUICtrlTreeView).ChangeDisplayMode(Controller.DisplayMode)
            End If
        Next

    End Sub
#End Region

#Region "InitTexts (lgtext)"
    Private Sub InitTexts()
        lblShowView.Text = SELTexts.Show
    End Sub
#End Region

#Region "InitViews (lgtext) --> create and put names in combo"
    Private Sub InitViews()
        ' The combo holds the SelUIView objects themselves, so OnViewChanged can cast SelectedItem
        ' back and ShowCurrentView can select the controller's view directly.
        cmbViews.Items.Clear()

        mViewControls = New Collection
        Dim lView As SelUIView
        For Each lView In Controller.Views
            cmbViews.Items.Add(lView)

            Select Case lView.ViewType
                Case SelUIViewType.CustomRange
                    mViewRanges = New SelUICtrlRangeView
                    AddViewCtrlToContainer(mViewRanges)
                Case Else
            End Select

        Next
    End Sub
#End Region

#Region "InitViewControls()"
    Private Sub InitViewControls()
        If Not mViewRanges Is Nothing Then
            ' The dialog context takes its value source from the controller's own context before
            ' it is handed to the range view.
            Dim lContext As ISelContext = Controller.GetContextForSelectorDialog()
            lContext.ValueSource = Controller.Context.ValueSource

            mViewRanges.SetContext(lContext)
            mViewRanges.SetOperators(Controller.Operators)
        End If
    End Sub
#End Region

#Region "AddViewCtrlToContainer() --> add a View control in the SelUICtrlToolBase-Container"
    Private Sub AddViewCtrlToContainer(ByVal lControl As Control)
        pnlViewContainer.Controls.Add(lControl)
        ' All view controls fill the same panel and overlap, so BringToFront decides which one is
        ' visible.
        lControl.Dock = DockStyle.Fill
        mViewControls.Add(lControl)
    End Sub
#End Region

#Region "ShowCurrentView()"
    Private Sub ShowCurrentView()
        Dim lView As SelUIView = Controller.CurrentView
        ' When this differs from the combo's current item, SelectedIndexChanged fires and
        ' OnViewChanged writes the same view back to the controller.
        cmbViews.SelectedItem = lView
        ShowCurrentViewControl()
    End Sub
#End Region

#Region "ShowCurrentViewControl() --> Show current Control in SelUICtrlTool-Instance"
    Private Sub ShowCurrentViewControl()
        GetCurrentViewControl.BringToFront()
    End Sub
#End Region

#Region "GetCurrentViewControl()"
    ''' <summary>
    ''' Only CustomRange maps to a control; every other view type returns Nothing.
    ''' </summary>
    Private Function GetCurrentViewControl() As Control
        Select Case Controller.CurrentView.ViewType
            Case SelUIViewType.CustomRange
                Return mViewRanges
            Case Else
        End Select
        Return Nothing
    End Function
#End Region

#Region "ShowCurrentOperator()"
    ''' <summary>
    ''' Mirrors the controller's operator in the range view, then brings the current view control to
    ''' the front again.
    ''' </summary>
    Private Sub ShowCurrentOperator()
        mViewRanges.CurrentOperator = Controller.CurrentOperator
        ShowCurrentViewControl()
    End Sub
#End Region

#End Region

#Region "Designer"

#Region "Public Standard Designer-Constructors"
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub
#End Region

    Private Sub cmbViews_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbViews.SelectedIndexChanged
        OnViewChanged()
    End Sub

    Private Sub mViewRanges_OperatorChanged() Handles mViewRanges.OperatorChanged
        OnOperatorChanged()
    End Sub

#End Region

End Class
