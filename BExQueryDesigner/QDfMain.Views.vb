' Wires the main designer window's docked views, toolbars and message list to the Syncfusion
' docking and menu managers. Layouts are written and read by file name through AppStateSerializer,
' and dock events feed a short timer whose tick syncs each view command's check mark with its
' control's visibility. Worker threads reach the form only through the ThreadSafe methods, which
' marshal onto the UI thread, where DisplayMessages compares the global message list with the one
' last shown and links messages to their views through MessageViewAssign. Closing the window is
' turned into the Quit command unless mIsExiting is set.
#Region "Imports"

Imports System.Collections

Imports dramevel.bi.et.QueryDesigner.Tools

#End Region

Partial Friend Class QDfMain
    Inherits dramevel.bi.et.QueryDesigner.QDfForm

#Region "Members"
    ''' <summary>Set by the Quit and Exit commands before their Application.Exit or dialog result, which closes the window.</summary>
    Friend mIsExiting As Boolean
#End Region

#Region "Event Handlers"

#Region "Docking, Visibility Toggle"

#Region "Load, Save Models"

    ''' <summary>
    ''' Writes the toolbar layout, skipping the write when the target file exists and is read-only.
    ''' The serializer gets the bare name, while the read-only check looks at that name with ".xml"
    ''' appended.
    ''' </summary>
    Private Sub SaveToolbarStates(ByVal iFileName As String)
        Try
            Dim lIsWritable As Boolean = True
            Dim lFilename As String = iFileName & ".xml"
            If IO.File.Exists(lFilename) Then
                ' A nonzero ReadOnly bit makes the comparison False, so a write-protected layout
                ' file stays as it is.
                lIsWritable = (IO.File.GetAttributes(lFilename) And IO.FileAttributes.ReadOnly) = 0
            End If
            If lIsWritable Then
                Dim oASMgr As New Syncfusion.Runtime.Serialization.AppStateSerializer(Syncfusion.Runtime.Serialization.SerializeMode.XMLFile, iFileName)
                Me.oMenuManager.SaveBarState(oASMgr)
                oASMgr.PersistNow()
            End If
        Catch lE As System.Exception
            ' A failed save keeps the last saved layout; closing goes on.
            System.Diagnostics.Trace.WriteLine(QDgGlobal.DisplayClassAndMethod() & " - " & lE.Message)
            ' Stops only when a debugger is attached; in normal runs the trace line is the only
            ' sign of the failure.
            If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the saved layout only when its .xml file exists and the call is not from the designer;
    ''' otherwise it falls back to the designer's default bars. Errors on either path are swallowed,
    ''' leaving the bars as they are.
    ''' </summary>
    Private Sub LoadToolbarStates(ByVal iFileName As String, ByVal iFromDesigner As Boolean)

        If System.IO.File.Exists(System.IO.Path.ChangeExtension(iFileName, ".xml")) And Not iFromDesigner Then
            Try
                Dim oASMgr As New Syncfusion.Runtime.Serialization.AppStateSerializer(Syncfusion.Runtime.Serialization.SerializeMode.XMLFile, iFileName)
                Me.oMenuManager.LoadBarState(oASMgr)
            Catch lE As System.Exception
            End Try
        Else
            Try
                ' The designer defaults are skipped when VersionBuild equals 2005.
                If QDgGlobal.VersionBuild <> 2005 Then
                    Me.oMenuManager.LoadDesignerBarState()
                End If
            Catch lE As System.Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Unlike SaveToolbarStates there is no Try here, so a failing write reaches the caller.
    ''' </summary>
    Private Sub SaveDockStates(ByVal iFileName As String)
        Dim oASMgr As New Syncfusion.Runtime.Serialization.AppStateSerializer(Syncfusion.Runtime.Serialization.SerializeMode.XMLFile, iFileName)

        Me.oDockingManager.SaveDockState(oASMgr)

        oASMgr.PersistNow()
    End Sub

    ''' <summary>
    ''' Same file and iFromDesigner test as LoadToolbarStates; a load error leaves the current dock
    ''' layout in place.
    ''' </summary>
    Private Sub LoadDockStates(ByVal iFileName As String, ByVal iFromDesigner As Boolean)
        If System.IO.File.Exists(System.IO.Path.ChangeExtension(iFileName, ".xml")) And Not iFromDesigner Then
            Try
                Dim oASMgr As New Syncfusion.Runtime.Serialization.AppStateSerializer(Syncfusion.Runtime.Serialization.SerializeMode.XMLFile, iFileName)

                Me.oDockingManager.LoadDockState(oASMgr)
            Catch lE As System.Exception
            End Try
        Else
            Try
                If QDgGlobal.VersionBuild <> 2005 Then

                End If
            Catch lE As System.Exception
            End Try
        End If
    End Sub

#End Region

    Public ReadOnly Property ViewControlActive() As System.Windows.Forms.Control
        Get
            Return Me.oDockingManager.ActiveControl
        End Get
    End Property

    ''' <summary>
    ''' Default property, so a control can be used directly as an index on the form to ask whether
    ''' it is docked visible.
    ''' </summary>
    Default Public ReadOnly Property ViewControlVisible(ByVal iControl As System.Windows.Forms.Control) As Boolean
        Get
            Return Me.oDockingManager.GetDockVisibility(iControl)
        End Get
    End Property

    Public ReadOnly Property ViewControlClosable(ByVal iControl As System.Windows.Forms.Control) As Boolean
        Get
            Return Me.oDockingManager.GetCloseButtonVisibility(iControl)
        End Get
    End Property

    ''' <summary>
    ''' Shows or hides a docked view; with iActivate True it also activates the view and focuses the
    ''' form. Does nothing once the form is disposing.
    ''' </summary>
    Public Sub DoViewCommand(ByVal iControl As System.Windows.Forms.Control, _
    Optional ByVal iActivate As Boolean = True)
        If Me.mIsDisposing Then Exit Sub

        Me.oDockingManager.SetDockVisibility(iControl, iActivate)
        If iActivate Then
            Me.oDockingManager.ActivateControl(iControl)
            Me.Focus()
        End If
    End Sub

    ''' <summary>
    ''' True when any checked view command covers the area type. Every control in mViewControlList
    ''' needs a QDiBarItem Tag whose Command is a QDbCommandViewBase, or the casts throw.
    ''' </summary>
    Public Function ViewVisible(ByVal iAreaType As QDeAreaType) As Boolean
        For Each lControl As System.Windows.Forms.Control In Me.mViewControlList
            Dim lCommand As QDbCommandViewBase = CType(CType(lControl.Tag, QDiBarItem).Command, QDbCommandViewBase)
            If lCommand.Checked Then
                If lCommand.IsAreaType(iAreaType) Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Mirrors each control's visibility into its command's Checked state, then shows the restore
    ''' button and hint when no docked view is open.
    ''' </summary>
    Private Sub ViewCommandUpdate()
        Dim lControl As System.Windows.Forms.Control
        Dim lAllClosed As Boolean = True
        For Each lControl In mViewControlList
            CType(CType(lControl.Tag, QDiBarItem).Command, QDbCommandViewBase).Checked = lControl.Visible
            ' Auto-hidden controls are left out of the open count. With two views, one auto-hidden
            ' and visible and the other hidden, lAllClosed stays True and the restore button
            ' appears.
            If Me.oDockingManager.GetAutoHideMode(lControl) = False Then
                If lControl.Visible = True Then lAllClosed = False
            End If
        Next
        Me.oButtonRestoreDefault.Visible = lAllClosed
        Me.oTextRestoreHint.Visible = lAllClosed
    End Sub

    ''' <summary>
    ''' The dock handlers below call this for each event, so a burst of activation, visibility and
    ''' state changes is answered by one update on the next tick, about 100 ms later.
    ''' </summary>
    Private Sub StartViewCommandUpdate()
        Me.mViewCommandUpdateTimer.Interval = 100
        Me.mViewCommandUpdateTimer.Start()
    End Sub

    Private Sub ViewCommandUpdateTimerTickHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mViewCommandUpdateTimer.Tick
        ' Stopping first makes the timer one-shot, so each start gives a single ViewCommandUpdate.
        Me.mViewCommandUpdateTimer.Stop()
        ViewCommandUpdate()
    End Sub

    Private Sub DockControlActivatedHandler(ByVal sender As Object, ByVal arg As Syncfusion.Windows.Forms.Tools.DockActivationChangedEventArgs) Handles oDockingManager.DockControlActivated
        Me.StartViewCommandUpdate()
    End Sub

    Private Sub DockVisibilityChangedHandler(ByVal sender As System.Object, ByVal arg As Syncfusion.Windows.Forms.Tools.DockVisibilityChangedEventArgs) Handles oDockingManager.DockVisibilityChanged
        Me.StartViewCommandUpdate()
    End Sub

    Private Sub DockStateChangeHandler(ByVal sender As Object, ByVal arg As Syncfusion.Windows.Forms.Tools.DockStateChangeEventArgs) Handles oDockingManager.DockStateChanged
        Me.StartViewCommandUpdate()
    End Sub

    ''' <summary>
    ''' Switching the assistant page brings up the matching view: the selector page shows the
    ''' filter, the query view page shows the query view.
    ''' </summary>
    Private Sub AssistantPageChangedHandler(ByVal iSender As Object, ByVal iPageIndex As Integer) Handles oAssistant.CurrentPageChanged
        Select Case iPageIndex
            Case QDeAssistantPage.Selector
                DoViewCommand(Me.oFilter)
            Case QDeAssistantPage.QueryView
                DoViewCommand(Me.oQueryView)
        End Select
    End Sub
    ''' <summary>
    ''' Only the first view decides the area type that is toggled. When that view has no
    ''' RedisplayControl, the function falls through and returns False.
    ''' </summary>
    Public Function EnsureVisible(ByVal iViews As QDcView) As Boolean
        Dim lView As IQDView = iViews.Item(0)
        Me.CommandManager.DoViewCommand(lView.DisplayContext.AreaType, QDeViewOpenMode.Toggle)
        If lView.RedisplayControl IsNot Nothing Then
            Return lView.RedisplayControl.EnsureVisible(iViews)
        End If
    End Function
#End Region


    ''' <summary>
    ''' Control.Invoke runs ForbidWork on the UI thread and waits for it; before the window handle
    ''' exists the call is skipped.
    ''' </summary>
    Public Sub ForbidWorkThreadSafe()
        If Me.IsHandleCreated Then
            Dim lInvoker As New QDgGlobal.DelegateForMethodCall(AddressOf Me.ForbidWork)
            Me.Invoke(lInvoker)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub ForbidWork()
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Marshals DisplayMessages onto the UI thread and waits; does nothing if the handle is not
    ''' created yet.
    ''' </summary>
    Public Sub DisplayErrorsThreadSafe()
        If Me.IsHandleCreated Then
            Dim lInvoker As New QDgGlobal.DelegateForMethodCall(AddressOf Me.DisplayMessages)
            Me.Invoke(lInvoker)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub DisplayMessages()
        ' Static locals live across calls: sMessageList holds the messages last shown and is
        ' compared with the current global list on each call.
        Static sMessageList As New QDcMessage(QDgGlobal.DisplayClassAndMethod() & "- Compare message list")
        Static sErrorViews As New QDcView(QDgGlobal.DisplayClassAndMethod() & "- error views")
        Dim lMessageList As QDcMessage = QDbMessageManager.MessageList
        Dim lMessageCount As Integer = lMessageList.Count
        ' Event dispatch is held off while views and commands are updated and turned back on at
        ' the end of the method.
        QDdEventDispatcher.SuppressDispath()
        If Me.CommandManager IsNot Nothing AndAlso Not Me.CommandManager.ApplicationData Is Nothing Then
            lMessageList.ProcessedQuery = Me.CommandManager.ApplicationData.Query
        End If
        ' Uses QDcMessage's own Xor operator; any nonzero Count counts as a change, and a Count of
        ' zero skips the whole refresh.
        If (sMessageList Xor lMessageList).Count Then
            Me.oMessageList.Root = lMessageList.ToDisplay()
            Me.oDockingManager.SetDockLabel(Me.oMessageList, _
                QDgGlobal.TextPool("ZWH", "&1 Messages", lMessageCount.ToString))
            If lMessageCount > 0 Then
                Me.oDockingManager.SetDockIcon(Me.oMessageList, lMessageList(0).IconId)
            Else
                ' With no messages the dock tab falls back to the menu item's icon; otherwise it
                ' takes the first message's icon.
                Me.oDockingManager.SetDockIcon(Me.oMessageList, Me.barViewMessages.ImageIndex)
            End If

            ' The clear pass unlinks the old messages from their views before the stored list is
            ' replaced by a copy of the current one.
            MessageViewAssign(sMessageList, True)
            sMessageList.Clear()
            sMessageList.AddRange(lMessageList, False)

            If lMessageCount > 0 Then
                Dim lAutohide As Boolean = Me.oDockingManager.GetAutoHideMode(oMessageList)
                If Not Me.oDockingManager.ActiveControl Is Me.oMessageList Then
                    ' An auto-hidden message list is slid out only when it is not already the
                    ' active control.
                    If lAutohide Then Me.DoViewCommand(Me.oMessageList)
                End If
                Dim lMessage As QDbMessage
                ' The second pass links the new messages to their views and returns the one
                ' message that needs a follow-up.
                lMessage = MessageViewAssign(sMessageList, False)
                If Not lMessage Is Nothing Then
                    ' The flag is reset so the documentation opens once per message, not on every
                    ' later refresh.
                    If lMessage.DocuDisplayImmediately Then
                        lMessage.DocuDisplayImmediately = False
                        If lMessage.DocuExistis Then
                            Me.DocumentHTML = lMessage.Details
                            DoViewCommand(Me.oDocuments, True)
                        End If
                    Else
                        ' Message number 993, when it is the selected message, sets the global
                        ' DisableAllCommands flag before command states are refreshed.
                        If lMessage.Number = 993 Then
                            QDbCommandBase.DisableAllCommands = True
                        End If
                    End If
                End If
                Me.CommandManager.UpdateAllCommandStates(Me.CommandManager.CurrentCommandContext)
            End If
        End If
        QDdEventDispatcher.EnableDispatch()
    End Sub

    ''' <summary>
    ''' With iClear True it unlinks every view of each message and clears all DocuDisplayImmediately
    ''' flags; with iClear False it links each view that has no message yet and picks the message to
    ''' return.
    ''' </summary>
    Private Function MessageViewAssign(ByVal iMessages As QDcMessage, ByVal iClear As Boolean) As QDbMessage
        Dim lMessage As QDbMessage
        Dim lResult As QDbMessage = Nothing
        For Each lMessage In iMessages
            If TypeOf lMessage.ModelObject Is QDbElement Then
                Dim lModelObject As QDbElement = CType(lMessage.ModelObject, QDbElement)
                Dim lViews As QDcView = lModelObject.FindMessageViews
                Dim lView As IQDView
                For Each lView In lViews
                    If iClear Then
                        lView.Message = Nothing
                        lMessage.ViewExists = False
                    Else
                        ' A view keeps the first message that reached it, so a later message on
                        ' the same element does not replace it.
                        If lView.Message Is Nothing Then lView.Message = lMessage
                        lMessage.ViewExists = True
                    End If
                Next
            End If

            If lMessage.DocuDisplayImmediately Then
                ' The first message with documentation to show wins; every later one, and every
                ' one during a clear pass, loses its flag.
                If lMessage.DocuExistis AndAlso lResult Is Nothing AndAlso Not iClear Then
                    lResult = lMessage
                Else
                    lMessage.DocuDisplayImmediately = False
                End If
            Else
                ' A 993 message overrides any earlier pick. For messages A (docu to show) then B
                ' (993), A's flag is cleared and B is returned; for B then A, A fails the lResult
                ' check, loses its flag and B is still returned.
                If lMessage.Number = 993 Then
                    If lResult IsNot Nothing Then lResult.DocuDisplayImmediately = False
                    lResult = lMessage
                End If
            End If

        Next

        Return lResult
    End Function

#End Region

#Region "Properties"

    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDisposing() As Boolean
        Get
            Return Me.mIsDisposing
        End Get
    End Property
    ''' <summary>
    ''' The enum value is stored as the assistant's page index, so enum and page order must match.
    ''' </summary>
    Public Property AssistantPage() As QDeAssistantPage
        Get
            Return Me.oAssistant.CurrentPageIndex
        End Get
        Set(ByVal value As QDeAssistantPage)
            Me.oAssistant.CurrentPageIndex = value
        End Set
    End Property


    Public Property DocumentHTML() As String
        Get
            Return Me.oDocuments.DocumentHTML
        End Get
        Set(ByVal value As String)
            Me.oDocuments.DocumentHTML = value
        End Set
    End Property

    Public Property DocumentUrl() As String
        Get
            Return Me.oDocuments.DocumentUrl
        End Get
        Set(ByVal value As String)
            Me.oDocuments.DocumentUrl = value
        End Set
    End Property


#End Region

#Region "Initialization and Cleanup"

    ''' <summary>
    ''' Sends the chosen presentation of technical names to every panel. The message list gets
    ''' TextKey where the others get Key; every other value passes through unchanged.
    ''' </summary>
    Protected Overrides Sub TechnicalNamePresentationHandler(ByVal iValue As dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation)
        MyBase.TechnicalNamePresentationHandler(iValue)
        Me.oFilter.TechnicalNamePresentation = iValue
        Me.oQueryView.TechnicalNamePresentation = iValue
        Me.oInfoProvider.TechnicalNamePresentation = iValue
        Me.oConditions.TechnicalNamePresentation = iValue
        Me.oExceptions.TechnicalNamePresentation = iValue
        Me.oTabularView.TechnicalNamePresentation = iValue
        Me.oWhereUsed.TechnicalNamePresentation = iValue
        Select Case iValue
            Case QDeTechnicalNamePresentation.Key
                Me.oMessageList.TechnicalNamePresentation = QDeTechnicalNamePresentation.TextKey
            Case Else
                Me.oMessageList.TechnicalNamePresentation = iValue
        End Select
        Me.oPropertySelector.TechnicalNamePresentation = iValue
        Me.oProperties.TechnicalNamePresentation = iValue
    End Sub

    Public Overrides ReadOnly Property EventDispatcher() As QDdEventDispatcher
        Get
            Return Me.oEventDispatcher
        End Get
    End Property

    Public Overrides ReadOnly Property UndoRedoViewer() As QDbUndoRedoViewer
        Get
            Return Me.mUndoRedoViewer
        End Get
    End Property

    ''' <summary>
    ''' The UI state is saved before the exit check, so it is written whether the window closes now
    ''' or the close is cancelled.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Dim OnToolbarClicked As Boolean
        QDiBarItem.OnToolbarClicked(OnToolbarClicked)
        Me.SaveCurrentUIState()
        ' Mono raises Closing also on Application.Exit and on the dialog result that ends the modal
        ' window: then the window closes. Any other closing is cancelled here and goes through the Quit command. The UI layout is saved before.
        If mIsExiting Then Exit Sub
        e.Cancel = True 'disable close, process async
        ' The Quit command runs the actual shutdown, which sets mIsExiting before closing again.
        Dim lCommand As QDbCommandBase = Me.CommandManager.CommandGet("Quit")
        Me.CommandManager.DoExecuteCommand(lCommand)
    End Sub
#End Region

#Region "Context Menus and other Misdemeanors"

    ''' <summary>
    ''' Suppresses the docking manager's own context menu: the items are removed, the parent bar
    ''' item hidden and the menu set to Nothing.
    ''' </summary>
    Private Sub DockContextMenuHandler(ByVal sender As Object, ByVal arg As Syncfusion.Windows.Forms.Tools.DockContextMenuEventArgs) Handles oDockingManager.DockContextMenu
        'exactly as documented here
        'http://www.syncfusion.com/XPreview/faq2225.asp

        With arg.ContextMenu

            While .ParentBarItem.Items.Count > 0
                .ParentBarItem.Items.RemoveAt(0)
            End While

            Dim b As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem

            For Each b In .ParentBarItem.Items

                Dim lItemText As String = b.Text
                Select Case lItemText
                    Case "&Hide"
                        b.Text = QDgGlobal.TextPool("ZZH", "Hide")
                    Case "&Floating"
                        b.Text = QDgGlobal.TextPool("ZZG", "Floating")
                End Select

            Next

            .ParentBarItem.Visible = False

        End With

        arg.ContextMenu = Nothing

    End Sub

    ''' <summary>
    ''' Each time a toolbar becomes visible its drop-down button is hidden again.
    ''' </summary>
    Private Sub ToolbarVisibleChangedHandler(ByVal iSender As Object, ByVal e As System.EventArgs)
        Dim lToolbar As Syncfusion.Windows.Forms.Tools.CommandBar = CType(iSender, Syncfusion.Windows.Forms.Tools.CommandBar)
        If lToolbar.Visible Then
            lToolbar.HideDropDownButton = True
        End If
    End Sub

    ''' <summary>
    ''' True when there is no property panel; otherwise the panel decides.
    ''' </summary>
    Public Function CanDisplayProperty(ByVal iModelObject As IQDDisplayable) As Boolean
        Dim lResult As Boolean = True
        If Me.oProperties Is Nothing Then Return lResult
        lResult = Me.oProperties.CanDisplay(iModelObject)
        Return lResult
    End Function

    Public Function QueryDebugView() As QDuHeaderTree
        Return Me.oProperties.oPropEmpty.oDebug
    End Function

#End Region

#Region "Message Handler"

    Private Sub BeforePopupHandler(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.CancelMouseEventArgs) Handles oContextMenu.BeforePopup
        QDiBarItem.IsContextMenuPaint = True
    End Sub

#End Region

#Region "New Test Drag Handler"



    ''' <summary>
    ''' Dragging a docked window is cancelled for everyone but debug users.
    ''' </summary>
    Private Sub oDockingManager_DragAllow(ByVal sender As System.Object, ByVal arg As Syncfusion.Windows.Forms.Tools.DragAllowEventArgs) Handles oDockingManager.DragAllow
        arg.Cancel = QDgDebug.IsDebugUser = False
    End Sub

    ''' <summary>
    ''' Docking is allowed for debug users only.
    ''' </summary>
    Private Sub oDockingManager_DockAllow(ByVal sender As System.Object, ByVal arg As Syncfusion.Windows.Forms.Tools.DockAllowEventArgs) Handles oDockingManager.DockAllow
        arg.Cancel = QDgDebug.IsDebugUser = False
    End Sub
#End Region

    ''' <summary>
    ''' Runs the WhereUsed command for the views of each new context, except when the context is the
    ''' where-used or message area itself or holds no views.
    ''' </summary>
    Private Sub ContextChangedHandler(ByVal iSender As Object, ByVal iCommandContext As QDbCommandContext) Handles pCommandManager.ContextChanged
        Dim lView As IQDView = Nothing
        Dim lCommand As QDbCommandWhereUsed = Nothing
        If Me.pCommandManager.CurrentCommandContext.AreaType = QDeAreaType.WhereUsedInfo Then Exit Sub
        If Me.pCommandManager.CurrentCommandContext.AreaType = QDeAreaType.Message Then Exit Sub
        If Me.pCommandManager.CurrentCommandContext.ViewsCount <= 0 Then Exit Sub

        lView = Me.pCommandManager.CurrentCommandContext.FirstView
        ' The command is fetched by name from the shared command table and must be a
        ' QDbCommandWhereUsed, or the cast throws.
        lCommand = CType(QDbApplicationData.Commands()("WhereUsed"), QDbCommandWhereUsed)
        lCommand.WhereUsed(Me.pCommandManager.CurrentCommandContext.Views)
    End Sub

End Class
