Option Strict On
Option Explicit On 

Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports dramevel.bi.et.common.appl
Imports Syncfusion.Windows.Forms.Tools.XPMenus

''' <summary>
''' Hosts all property pages, shows the one that fits every selected view, and batches page
''' edits and messages into one PropertyChange command.
''' </summary>
Friend Class QDuPropPages
    Implements IQDEventDispatcher, IQDPropPageContainer
    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Hier Code für die erste Verwendung nach dem Aufruf von InitComponent hinzufügen
        OnNew()
    End Sub

#Region "Variablen"
    ''' <summary>
    ''' Variables
    ''' </summary>
    ''' <remarks></remarks>

    Private WithEvents mCommandManager As QDbCommandManager
    Private mCommandContext As QDbCommandContext
    Private mPropertyPage As IQDPropertyPage
    ''' <summary>
    ''' Last page other than the empty page that was shown. EnablePage compares against it to
    ''' decide whether to reset the tab.
    ''' </summary>
    Private mPropertyPageNotEmpty As IQDPropertyPage = Nothing
    ''' <summary>
    ''' Nesting depth of BeginInitCommand/EndInitCommand. The collected properties execute when
    ''' it returns to zero.
    ''' </summary>
    Private mDeferCommand As Integer
    Private mProperties As ArrayList = New ArrayList
    Private mMessages As ArrayList = New ArrayList
    Private mTechnicalNamePresentation As QDeTechnicalNamePresentation = QDeTechnicalNamePresentation.Nil
    Private Shared msEnablePageCounter As Integer
#End Region

#Region "Static Methods"
    ''' <summary>
    ''' Suspend enable page
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub SuspendEnablePage()
        ' The counter is shared by all instances, so a suspend in one panel also stops page
        ' selection in every other panel.
        msEnablePageCounter += 1
    End Sub
    ''' <summary>
    ''' Resume enable page
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub ResumeEnablePage()
        msEnablePageCounter -= 1
        ' Clamping at zero keeps an extra resume from cancelling out a later suspend.
        If msEnablePageCounter < 0 Then
            msEnablePageCounter = 0
        End If
    End Sub

    ''' <summary>
    ''' Read-Only-Property for access to state suspend/resume
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared ReadOnly Property WithEnablePage() As Boolean
        Get
            Return (msEnablePageCounter = 0)
        End Get
    End Property
#End Region

#Region "Event handling"
    ''' <summary>
    ''' OnNew
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnNew()
        Dim l_Child As Control

        ' Only direct children present at construction are wired. OnDispose removes the same
        ' handlers with the same type tests.
        For Each l_Child In Controls
            If TypeOf l_Child Is IQDPropertyPage Then
                AddHandler CType(l_Child, IQDPropertyPage).PropertyItemChanged, AddressOf PropertyItemChangedHandler
            End If

            If TypeOf l_Child Is QDuPropPageBase Then
                AddHandler CType(l_Child, QDuPropPageBase).MessageChanged, AddressOf MessageChangedHandler
            End If
        Next
    End Sub


    ''' <summary>
    ''' OnDispose
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnDispose()
        Dim l_Child As Control

        For Each l_Child In Controls
            If TypeOf l_Child Is IQDPropertyPage Then
                RemoveHandler CType(l_Child, IQDPropertyPage).PropertyItemChanged, AddressOf PropertyItemChangedHandler
            End If

            If TypeOf l_Child Is QDuPropPageBase Then
                RemoveHandler CType(l_Child, QDuPropPageBase).MessageChanged, AddressOf MessageChangedHandler
            End If
        Next
        RemoveHandler QDiBarItem.ToolbarClicked, AddressOf ToolbarClickedHandler
    End Sub

    ''' <summary>
    ''' OnLoad
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        InitUI()

        AddHandler QDiBarItem.ToolbarClicked, AddressOf ToolbarClickedHandler
    End Sub

    ''' <summary>
    ''' InitUI
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitUI()
        Dim l_Child As Control

        For Each l_Child In Controls
            If TypeOf l_Child Is IQDPropertyPage Then
                ' Only property pages fill the control. The toolbar keeps its top docking.
                l_Child.Dock = DockStyle.Fill
            End If
        Next

    End Sub
#End Region

#Region "Command handling"
    ''' <summary>
    ''' Commands
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitCommands()
        Dim l_CrpCommand As QDcCommand

        l_CrpCommand = QDbApplicationData.Commands

    End Sub

    ''' <summary>
    ''' Command manager
    ''' </summary>
    ''' <param name="iCommandManager">Command manager object.</param>
    ''' <remarks>This method sets the reference to the command manager at this class.</remarks>
    Public Sub InitCommandManager(ByVal iCommandManager As QDbCommandManager)
        mCommandManager = iCommandManager
    End Sub

    ''' <summary>
    ''' Command context
    ''' </summary>
    ''' <param name="iSender">Sender</param>
    ''' <param name="iCommandContext">Context object.</param>
    ''' <remarks>This method is called on changes of the command context object,
    ''' setting the new command context to an internal variable.
    ''' It also enables and disables controls depending
    ''' on the content of the command context object.</remarks>
    Private Sub ContextChangedHandler(ByVal iSender As Object, _
                                ByVal iCommandContext As QDbCommandContext) Handles mCommandManager.ContextChanged
        ' A query variable context is ignored, so the previous context stays in use.
        If iCommandContext.AreaType = QDeAreaType.QueryVariable Then
        Else
            mCommandContext = iCommandContext
            EnablePage()
        End If
    End Sub

    ''' <summary>
    ''' Start initialization events for command properties
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BeginInitCommand() Implements IQDPropPageContainer.BeginInitCommand
        ' Only the outermost BeginInitCommand clears the batch. A depth pushed below zero by
        ' extra EndInitCommand calls is reset to zero here. Queued messages are not cleared.
        If mDeferCommand <= 0 Then
            mProperties.Clear()
            mDeferCommand = 0
        End If

        mDeferCommand += 1
    End Sub

    ''' <summary>
    ''' End initialization events for command properties
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub EndInitCommand() Implements IQDPropPageContainer.EndInitCommand
        mDeferCommand -= 1

        Log.Debug.Assert(mDeferCommand >= 0, QDgGlobal.DisplayClassAndMethod & "- To many calls to EndInitCommand", "")

        ' Only the outermost EndInitCommand executes, so nested Begin/End pairs produce one
        ' undoable command.
        If mDeferCommand = 0 Then
            ExecutePropertyChange(False)
        End If
    End Sub

    ''' <summary>
    ''' Property item changed handler
    ''' </summary>
    ''' <param name="iSource">Source parameter</param>
    ''' <param name="iE">Event arguments</param>
    ''' <remarks>The IQDPropPageContainer.PropertyItemChangedHandler method
    ''' is called by all events of the property changes in the 
    ''' property item objects. It gets an object of type QDaPropertyItemChangedEventArgs.
    ''' This argument includes the sender of the event and the object
    ''' with the new value. The properties are collected in the mProperties
    ''' variable and executed when the EndInitCommand is called.</remarks>
    Private Sub PropertyItemChangedHandler(ByVal iSource As Object, _
                ByVal iE As QDaPropertyItemChangedEventArgs) Implements IQDPropPageContainer.PropertyItemChangedHandler
        Dim lProperty As QDpPropertyMulti = iE.PropertyItem.ToPropertyMulti
        ' A property reported more than once in a batch is queued once, by ArrayList.Contains
        ' equality.
        If Not mProperties.Contains(lProperty) Then
            mProperties.Add(lProperty)
        End If
    End Sub


    ''' <summary>
    ''' MessageChangedHandler
    ''' </summary>
    ''' <param name="iSource"></param>
    ''' <param name="iE"></param>
    ''' <remarks></remarks>
    Private Sub MessageChangedHandler(ByVal iSource As Object, _
                 ByVal iE As QDaMessageChangedEventArgs)
        Dim lMessage As QDbMessage = iE.Message
        If Not mMessages.Contains(lMessage) Then
            mMessages.Add(lMessage)
        End If
    End Sub

    ''' <summary>
    ''' Execute property change command
    ''' </summary>
    ''' <param name="iForce">Force boolean</param>
    ''' <remarks>If the collection with the property objects contains
    ''' any objects, the method creates a new command object of type 
    ''' QDbCommandPropertyChange with the objects list, executes the command
    ''' and clears the property collection.</remarks>
    Private Sub ExecutePropertyChange(ByVal iForce As Boolean)
        Dim lCommand As QDbCommandPropertyChange
        Dim lForcingExecution As Boolean = False
        ' Messages queued without any property change stay queued until the next command that
        ' carries properties.
        If mProperties.Count > 0 Then
            lCommand = CType(mCommandManager.CommandGet("PropertyChange", mCommandContext), QDbCommandPropertyChange)
            lCommand.Properties = mProperties.ToArray
            lCommand.Messages = mMessages.ToArray
            ' The command's own forcing state is saved and restored, so iForce applies to this
            ' one execution only.
            lForcingExecution = lCommand.IsForcingExecution
            If iForce Then
                lCommand.ForceExecution(True)
            End If
            mCommandManager.DoExecuteCommand(lCommand)
            lCommand.ForceExecution(lForcingExecution)
            mMessages.Clear()
            ' Both lists are cleared only after DoExecuteCommand returns. If it throws, the
            ' batch stays queued.
            mProperties.Clear()
        End If
    End Sub

    ''' <summary>
    ''' True, if one page of this control can display property of one iModelObject
    ''' </summary>
    ''' <param name="iModelObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean
        Dim lChild As Control
        Dim lPropPage As IQDPropertyPage
        Dim lReturn As Boolean = False
        For Each lChild In Controls
            If TypeOf lChild Is IQDPropertyPage Then
                lPropPage = CType(lChild, IQDPropertyPage)
                ' Stops at the first page that can display the object. It does not check
                ' multi-selection the way EnablePage does.
                lReturn = lPropPage.CanDisplay(iModelObject)
                If lReturn Then Exit For
            End If
        Next

        Return lReturn
    End Function
    ''' <summary>
    ''' Show selected page of runtime type
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EnablePage()
        Dim lChild As Control
        Dim lPage As IQDPropertyPage
        Dim lCanDisplay As Boolean = False
        Dim lPageToShow As IQDPropertyPage = Nothing
        Dim lPageToHide As Control = Nothing
        Dim lResetTab As Boolean = False
        Dim lFirstVisiblePage As TabPage = Nothing
        Dim lTab As QDiTabPage = Nothing

        SuspendLayout()

        ' Query variable and formula group contexts leave the current page, its visibility and
        ' its tab selection untouched.
        If (mCommandContext.AreaType <> QDeAreaType.QueryVariable AndAlso _
             mCommandContext.AreaType <> QDeAreaType.FormulaGroup) Then
            ' While any SuspendEnablePage call is outstanding, no page is searched for, so the
            ' empty page becomes the current page.
            If WithEnablePage AndAlso Not mCommandContext Is Nothing AndAlso _
                    mCommandContext.ViewsCount > 0 Then
                Dim lView As IQDView = mCommandContext.FirstView

                ' Every page is asked, so the last page in Controls order that can display the
                ' first view wins, and the last visible page found is the one hidden.
                For Each lChild In Controls
                    If TypeOf lChild Is IQDPropertyPage Then
                        lPage = CType(lChild, IQDPropertyPage)
                        lCanDisplay = lPage.CanDisplay(lView.ModelObject)

                        ' hide visible page
                        If lChild.Visible Then
                            lPageToHide = lChild
                        End If

                        If lCanDisplay Then
                            lPageToShow = lPage
                        End If
                    End If
                Next

                ' can display, test all member of selection
                If Not lPageToShow Is Nothing Then
                    ' Every selected view must fit the chosen page. A single misfit falls back
                    ' to the empty page, and no other page is tried.
                    For Each lView In mCommandContext.Views
                        lCanDisplay = lPageToShow.CanDisplay(lView.ModelObject)
                        If Not lCanDisplay Then
                            lPageToShow = Nothing
                            Exit For
                        End If
                    Next
                End If
            End If

            If lPageToShow Is Nothing Then
                ' use page empty if no one can display
                If mPropertyPage IsNot Nothing AndAlso mPropertyPage IsNot oPropEmpty Then
                    mPropertyPage.Visible = False
                End If
                mPropertyPage = oPropEmpty
            Else
                ' The tab is reset only for a page that is neither current nor the last
                ' non-empty one. For example, Filter, then empty, then Filter again keeps the
                ' selected tab, while Filter to Query resets it.
                If lPageToShow IsNot mPropertyPage AndAlso lPageToShow IsNot mPropertyPageNotEmpty Then
                    lResetTab = True
                End If

                ' show last not empty page.
                mPropertyPage = lPageToShow
                mPropertyPageNotEmpty = lPageToShow
            End If

            If Not lPageToHide Is Nothing Then
                ' A page that stays current is not hidden, so it is not switched off and on
                ' again.
                If lPageToHide IsNot PropertyPage Then
                    lPageToHide.Visible = False
                End If
            End If

            If Not PropertyPage Is Nothing Then
                mPropertyPage.Visible = True

                ' Multiselection: show/activate first Tab
                mPropertyPage.CommandContext = mCommandContext

                ' show 'V' at right margin of tab control
                mPropertyPage.AutoScroll = True

                ' change to a multiline layout of tab headers
                mPropertyPage.MultilineTabs = True

                If lResetTab Then
                    ' Tab 0 is the default. The first tab with IsVisibleRequested wins
                    ' instead, and its flag is cleared so the request is used once.
                    lFirstVisiblePage = mPropertyPage.TabControl.TabPages(0)
                    For Each lTab In mPropertyPage.TabControl.TabPages
                        If lTab.IsVisibleRequested Then
                            lTab.IsVisibleRequested = False
                            lFirstVisiblePage = lTab
                            Exit For
                        End If
                    Next
                    mPropertyPage.TabControl.SelectedTab = lFirstVisiblePage
                End If
            End If
        End If

        ResumeLayout()
    End Sub

    Private Property PropertyPage() As IQDPropertyPage
        Get
            Return mPropertyPage
        End Get
        Set(ByVal Value As IQDPropertyPage)
            mPropertyPage = Value
        End Set
    End Property
#End Region

#Region "Properties"

    Public Overridable Property TechnicalNamePresentation() As QDeTechnicalNamePresentation
        Get
            Return mTechnicalNamePresentation
        End Get

        Set(ByVal Value As QDeTechnicalNamePresentation)
            Dim lChild As Control = Nothing

            For Each lChild In Controls
                If TypeOf lChild Is QDuPropPageBase Then
                    ' The value is pushed to every page before it is stored, so the getter
                    ' reflects the last value sent to the pages.
                    CType(lChild, QDuPropPageBase).TechnicalNamePresentation = Value
                End If
            Next

            mTechnicalNamePresentation = Value
        End Set
    End Property

#End Region

#Region "Start/End-init UI"

    Public Shared Sub BeginInitHelper(ByVal iControl As Control)
        Dim lChildList As ArrayList
        Dim lChild As Control

        lChildList = QDgGlobal.GetControlListDeep(iControl)

        ' Default groups use their own BeginInit, edit controls are skipped entirely, and any
        ' other child gets BeginInit only if it implements ISupportInitialize.
        For Each lChild In lChildList
            'PTS-Fehlernummer : 1110103
            If TypeOf lChild Is QDuPropItemDefaultGroup Then
                CType(lChild, QDuPropItemDefaultGroup).BeginInit()
                'PTS-Fehlernummer : 1110103
            ElseIf TypeOf lChild Is QDiEditControl Then
                'überhaupt NICHT!!!
            Else
                If TypeOf lChild Is ISupportInitialize Then
                    CType(lChild, ISupportInitialize).BeginInit()
                End If
            End If
        Next
    End Sub

    Public Shared Sub EndInitHelper(ByVal iControl As Control)
        Dim lChildList As ArrayList
        Dim lChild As Control

        lChildList = QDgGlobal.GetControlListDeep(iControl)

        For Each lChild In lChildList
            'PTS-Fehlernummer : 1110103
            If TypeOf lChild Is QDuPropItemDefaultGroup Then
                CType(lChild, QDuPropItemDefaultGroup).EndInit()
                'PTS-Fehlernummer : 1110103
            ElseIf TypeOf lChild Is QDiEditControl Then
                'überhaupt NICHT!!!
            ElseIf TypeOf lChild Is QDiTree Then
                ' Trees get their own EndInit, even though BeginInitHelper reaches them only
                ' through ISupportInitialize.
                CType(lChild, QDiTree).EndInit()
            Else
                If TypeOf lChild Is ISupportInitialize Then
                    CType(lChild, ISupportInitialize).EndInit()
                End If
            End If
        Next
    End Sub
#End Region

#Region "IQDEventDispatcher Members"

    ''' <summary>
    ''' EventDispatcher
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property EventDispatcher() As QDdEventDispatcher Implements IQDEventDispatcher.EventDispatcher
        Get
            Return oEventDispatcher
        End Get
    End Property
#End Region

#Region "IQDPropPageContainer Members"

    ''' <summary>
    ''' ToolbarClickedHandler
    ''' </summary>
    ''' <param name="iCancel"></param>
    ''' <remarks></remarks>
    Private Sub ToolbarClickedHandler(ByRef iCancel As Boolean) Implements IQDPropPageContainer.ToolbarClickedHandler
        UpdateOnToolbarClick(iCancel)
    End Sub

    ''' <summary>
    ''' Update member on toolbar click
    ''' </summary>
    ''' <param name="iCancel">Result cancel pressed</param>
    ''' <remarks></remarks>
    Protected Sub UpdateOnToolbarClick(ByRef iCancel As Boolean)
        ' OrElse short-circuits, so once another handler has set iCancel, PreSave is not
        ' called and pending edits on the current page are not committed.
        iCancel = iCancel OrElse Not PreSave()
    End Sub

    ''' <summary>
    ''' Prepare save
    ''' </summary>
    ''' <remarks></remarks>
    Public Function PreSave() As Boolean
        Dim lOk As Boolean = False

        If Not mPropertyPage Is Nothing Then
            ' Any batch still collected is discarded first, so only changes raised by the
            ' page's own PreSave are committed, and they are forced.
            mProperties.Clear()
            lOk = CType(mPropertyPage, QDuPropPageBase).PreSave
            ExecutePropertyChange(True)
            mProperties.Clear()
        End If

        ' Returns False when no page is current, and UpdateOnToolbarClick then cancels the
        ' toolbar action.
        Return lOk
    End Function

#End Region
End Class
