''' <summary>
''' Provides a task-pane control whose four wizard pages (start, filter, query view and problem
''' help) each host an assistant that raises commands, which this control forwards unchanged through
''' its own ExecuteCommand event. The constructor sets only icon indexes, so the host is expected to
''' call InitImageLists, InitTexts, InitCommands and InitCommandManager afterwards for the pages to
''' show icons, localized text and working links. Page selection by the user is reported outward
''' through CurrentPageChanged, with the mSynchronizing flag preventing nested re-raising. Once a
''' command manager is attached, every context change is used to compute which page fits the first
''' view's area and message state.
''' </summary>
Friend Class QDuAssistant
    Inherits System.Windows.Forms.UserControl

    Implements IQDControl

    ''' <summary>
    ''' Declared WithEvents so that assigning it in InitCommandManager hooks ContextChangedHandler;
    ''' until then no context changes are received, and assigning a different manager unhooks the
    ''' previous one.
    ''' </summary>
    Private WithEvents mCommandManager As QDbCommandManager

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Must run after InitComponent-created controls exist; the image indexes set there only
        ' resolve to icons once InitImageLists has assigned the image lists.
        OnNew()
    End Sub

    ''' <summary>
    ''' Raised with this control as sender, not the child assistant that produced the command, so
    ''' listeners need not know the individual pages.
    ''' </summary>
    Public Event ExecuteCommand(ByVal iSender As Object, ByVal iCommand As QDbCommandBase)

    Protected Sub OnExecuteCommand(ByVal iCommand As QDbCommandBase)
        RaiseEvent ExecuteCommand(Me, iCommand)
    End Sub

    Public Event CurrentPageChanged(ByVal iSender As Object, ByVal iPageIndex As Integer)

    ''' <summary>
    ''' The index is the position of the newly selected page in oAssistantPages.WizardPages, or -1
    ''' if that page is not found there.
    ''' </summary>
    Protected Sub OnCurrentPageChanged(ByVal iPageIndex As Integer)
        RaiseEvent CurrentPageChanged(Me, iPageIndex)
    End Sub

    Private Sub OnNew()
        ' Assumes the header menu holds at least four items, in the order new query, filter, query
        ' view, help; fewer items would throw an ArgumentOutOfRangeException here.
        Me.oAssistantPages.HeaderMenuItem.Items(0).ImageIndex = QDgConstants.IconId.NewQuery
        Me.oAssistantPages.HeaderMenuItem.Items(1).ImageIndex = QDgConstants.IconId.Filter
        Me.oAssistantPages.HeaderMenuItem.Items(2).ImageIndex = QDgConstants.IconId.QueryView
        Me.oAssistantPages.HeaderMenuItem.Items(3).ImageIndex = QDgConstants.IconId.Help
        Me.oLinkDocuOverview.ImageIndex = QDgConstants.IconId.Help
        Me.oLinkRecent1.ImageIndex = QDgConstants.IconId.QueryView
        Me.oLinkRecent2.ImageIndex = QDgConstants.IconId.QueryView
        Me.oLinkRecent3.ImageIndex = QDgConstants.IconId.QueryView
        Me.oLinkRecent4.ImageIndex = QDgConstants.IconId.QueryView
        Me.oLinkFilterSpace.ImageIndex = QDgConstants.IconId.ContextMenu
        Me.oLinkFilterStart.ImageIndex = QDgConstants.IconId.ContextMenu
        Me.oLinkAggregated.ImageIndex = QDgConstants.IconId.AggregatedAdd
        Me.oLinkRows.ImageIndex = QDgConstants.IconId.RowsAdd
        Me.oLinkColumns.ImageIndex = QDgConstants.IconId.ColumnsAdd
    End Sub

    ''' <summary>
    ''' Headings, titles and links are looked up in TextPool by numeric key with an English
    ''' fallback, while the longer paragraph texts come from TextAssistant, which has its own key
    ''' numbering; calling this again refreshes all texts, e.g. after a language switch.
    ''' </summary>
    Public Overridable Sub InitTexts() Implements IQDControl.InitTexts
        ' 143 Start query definition
        Me.oTaskPageStart.Title = QDgGlobal.TextPool("143", "Start query definition")
        ' 136 Before you start
        Me.oHeadDocu.Text = QDgGlobal.TextPool("136", "Before you start")
        Me.oParaDocu.Text = QDgGlobal.TextAssistant("001", "If you need any information about the Query Designer you can use these documentation links:")
        ' 137 Query Designer overview
        Me.oLinkDocuOverview.Text = QDgGlobal.TextPool("137", "Query Designer overview")
        ' 138 Full documentaion Query Designer
        Me.oLinkDocu.Text = QDgGlobal.TextPool("138", "Full documentaion Query Designer")
        ' 139 Create new query
        Me.oHeadNew.Text = QDgGlobal.TextPool("139", "Create new query")
        Me.oParaNew.Text = QDgGlobal.TextAssistant("002", "To create a new query you need to choose an InfoProvider first:")
        ' 140 Choose InfoProvider...
        Me.oLinkNew.Text = QDgGlobal.TextPool("140", "Choose InfoProvider...")
        ' 141 Open existing Query
        Me.oHeadOpen.Text = QDgGlobal.TextPool("141", "Open existing Query")
        Me.oParaOpenRecent.Text = QDgGlobal.TextAssistant("003", "To open an existing query you can choose one of the recent queries")
        Me.oParaOpen.Text = QDgGlobal.TextAssistant("004", "Or you choose a query with the open dialog")
        ' 142 Choose query...
        Me.oLinkOpen.Text = QDgGlobal.TextPool("142", "Choose query...")
        ' 144 Define filter
        Me.oTaskPageFilter.Title = QDgGlobal.TextPool("144", "Define filter")
        ' 145 Define selection space
        Me.oHeadFilterSpace.Text = QDgGlobal.TextPool("145", "Define selection space")
        Me.oParaFilterSpace.Text = QDgGlobal.TextAssistant("005", "Choose your required characteristics and drag and drop them to the left filter area. Afterwards you can restrict any of these characteristics by the value set you want to filter. To do this, select any characteristic you want to restrict and follow the link below:")
        ' 146 Create selection space
        Me.oLinkFilterSpace.Text = QDgGlobal.TextPool("146", "Create selection space")
        ' 147 Define start values
        Me.oHeadFilterStart.Text = QDgGlobal.TextPool("147", "Define start values")
        Me.oParaFilterStart.Text = QDgGlobal.TextAssistant("006", "Any characteristic in the selection space, which filters on more than one value can also specify a start value, which is used for the initial start of the query. To specify a start value, select any characteristic in the query and follow the link below:")
        ' 148 Create start values
        Me.oLinkFilterStart.Text = QDgGlobal.TextPool("148", "Create start values")
        ' 149 Define query view
        Me.oTaskPageView.Title = QDgGlobal.TextPool("149", "Define query view")
        ' 150 Aggregated area
        Me.oHeadAggregated.Text = QDgGlobal.TextPool("150", "Aggregated area")
        Me.oParaAggregated.Text = QDgGlobal.TextAssistant("007", "In this area you put all characteristics, which should be aggregated at query startup, but should allow a drilldown for the user.")
        ' 151 Add aggregated characteristic
        Me.oLinkAggregated.Text = QDgGlobal.TextPool("151", "Add aggregated characteristic")
        ' 152 Rows area
        Me.oHeadRows.Text = QDgGlobal.TextPool("152", "Rows area")
        Me.oParaRows.Text = QDgGlobal.TextAssistant("008", "Each characterisitc in this area shows all its members in rows.")
        ' 153 Add characteristic to rows
        Me.oLinkRows.Text = QDgGlobal.TextPool("153", "Add characteristic to rows")
        ' 154 Columns area
        Me.oHeadColumns.Text = QDgGlobal.TextPool("154", "Columns area")
        Me.oParaColumns.Text = QDgGlobal.TextAssistant("009", "Each characterisitc in this area shows all its members in columns.")
        ' 155 Add characteristic to columns
        Me.oLinkColumns.Text = QDgGlobal.TextPool("155", "Add characteristic to columns")

        ' 178 Problem help
        Me.oTaskPageMessageHelp.Title = QDgGlobal.TextPool("178", "Problem help")
        ' 179 Problem related help
        Me.oHeadMessageHelp.Text = QDgGlobal.TextPool("179", "Problem related help")
        Me.oParaMessageLocate.Text = QDgGlobal.TextAssistant("012", "The link below helps you to locate the problem")
        ' 100 Navigate to the error
        Me.oLinkMessageLocate.Text = QDgGlobal.TextPool("100", "Navigate to the error")
        Me.oParaMessageHelp.Text = QDgGlobal.TextAssistant("010", "Using the links below, you can easily locate the problem and  you will get a more detailed description of this error. Usually you will also get an Information how to solve this problem.")
        ' 180 Explain this problem
        Me.oLinkMessageHelp.Text = QDgGlobal.TextPool("180", "Explain this problem")
        ' 181 Solution help
        Me.oHeadMessageSolve.Text = QDgGlobal.TextPool("181", "Solution help")
        Me.oParaMessageSolve.Text = QDgGlobal.TextAssistant("011", "The links below start actions which allow you to solve the problem. If the automatic solution does not bring the intended result, you can always use the undo funtion to revert the automatic step.")

    End Sub

    ''' <summary>
    ''' The parameters are ignored, so this control never gets a context menu.
    ''' </summary>
    Public Overridable Sub InitContextMenu(ByVal iPopupMenuManager As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenusManager, ByVal iPopupMenu As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu) Implements IQDControl.InitContextMenu
        ' No Contextmenu
    End Sub

    ''' <summary>
    ''' One shared image list from QDgGlobal serves both the header menu items and all four
    ''' assistant pages, so the IconId indexes set in OnNew must refer to that list.
    ''' </summary>
    Protected Overridable Sub InitImageLists()
        Dim lImageList As ImageList = QDgGlobal.ImageList

        Me.oAssistantPages.HeaderMenuItem.Items(0).ImageList = lImageList
        Me.oAssistantPages.HeaderMenuItem.Items(1).ImageList = lImageList
        Me.oAssistantPages.HeaderMenuItem.Items(2).ImageList = lImageList
        Me.oAssistantPages.HeaderMenuItem.Items(3).ImageList = lImageList

        Me.oAssistantStart.ImageList = lImageList
        Me.oAssistantFilter.ImageList = lImageList
        Me.oAssistantView.ImageList = lImageList
        Me.oAssistantMessageHelp.ImageList = lImageList
    End Sub

    ''' <summary>
    ''' The interface method delegates to the overridable one so that a subclass overriding
    ''' InitImageLists is also reached through IQDControl.
    ''' </summary>
    Private Sub IQDControl_InitImageLists() Implements IQDControl.InitImageLists
        Me.InitImageLists()
    End Sub

    Public Overridable Property TechnicalNamePresentation() As QDeTechnicalNamePresentation Implements IQDControl.TechnicalNamePresentation
        Get
            ' The getter always yields Nil and the setter discards its value, so technical name
            ' display has no effect on this control.
            Return QDeTechnicalNamePresentation.Nil
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)

        End Set
    End Property

    ''' <summary>
    ''' The command collection is fetched once and the same instance is given to all four assistant
    ''' pages.
    ''' </summary>
    Public Sub InitCommands() Implements IQDControl.InitCommands
        Dim lCommands As QDcCommand = QDbApplicationData.Commands()

        Me.oAssistantStart.InitCommands(lCommands)
        Me.oAssistantFilter.InitCommands(lCommands)
        Me.oAssistantView.InitCommands(lCommands)
        Me.oAssistantMessageHelp.InitCommands(lCommands)
    End Sub

    Public Sub InitCommandManager(ByVal iCommandManager As QDbCommandManager)
        Me.mCommandManager = iCommandManager
    End Sub

    ''' <summary>
    ''' Passes straight through to the base control and exists only to satisfy IQDControl.
    ''' </summary>
    Public Overrides Property Cursor() As Cursor Implements IQDControl.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As Cursor)
            MyBase.Cursor = Value
        End Set
    End Property

#Region "HandlerIfAssistentLinkPressed"
    Private Sub ExecuteCommandHandler(ByVal iSender As Object, ByVal iCommand As QDbCommandBase) Handles oAssistantStart.ExecuteCommand, oAssistantFilter.ExecuteCommand, oAssistantView.ExecuteCommand, oAssistantMessageHelp.ExecuteCommand
        ' Commands that are Nothing are dropped, so ExecuteCommand listeners never receive a null
        ' command.
        If iCommand Is Nothing = False Then
            Me.OnExecuteCommand(iCommand)
        End If
    End Sub
#End Region

#Region "TaskPage changed, fire/receive events"

    Public Property CurrentPageIndex() As QDeAssistantPage
        Get
            ' Relies on the QDeAssistantPage values matching the order of WizardPages; if the
            ' selected page is not in that array, the getter returns the enum value for -1.
            Return CType(GetPageIndex(Me.oAssistantPages.SelectedPage), QDeAssistantPage)
        End Get
        Set(ByVal Value As QDeAssistantPage)
            ' CInt(Value) is used directly as an array index, so a value outside 0 to
            ' WizardPages.Length - 1 throws IndexOutOfRangeException.
            Me.oAssistantPages.SelectedPage = Me.oAssistantPages.WizardPages(CInt(Value))
        End Set
    End Property

    Private Function GetPageIndex(ByVal iPage As Syncfusion.Windows.Forms.Tools.WizardPage) As Integer
        ' Array.IndexOf returns -1 when the page is Nothing or not part of the array.
        Return Array.IndexOf(Me.oAssistantPages.WizardPages, iPage)
    End Function

    Private Sub oAssistantPages_AfterPageSelect(ByVal sender As System.Object, ByVal e As Syncfusion.Windows.Forms.Tools.WizardPageSelectEventArgs) Handles oAssistantPages.AfterPageSelect
        ' If a CurrentPageChanged listener changes the selected page and AfterPageSelect fires
        ' again while the flag is still set, the nested call raises nothing, which stops an
        ' endless page ping-pong.
        If mSynchronizing = False Then
            Me.mSynchronizing = True
            OnCurrentPageChanged(GetPageIndex(e.Page))
            Me.mSynchronizing = False
        End If
    End Sub

    ''' <summary>
    ''' Chooses a target page from the first view of the new context; contexts without a view or
    ''' without a display context are ignored entirely.
    ''' </summary>
    Private Sub ContextChangedHandler(ByVal iSender As Object, ByVal iCommandContext As QDbCommandContext) Handles mCommandManager.ContextChanged
        Dim lView As IQDView = iCommandContext.FirstView
        If lView Is Nothing = False AndAlso lView.DisplayContext Is Nothing = False Then
            Dim lType As QDeAreaType = lView.DisplayContext.AreaType
            Dim lMessageType As QDeMessageType = QDeMessageType.Success
            Dim lSwitchPage As QDeAssistantPage = QDeAssistantPage.Nil

            ' A view without a message is treated as Success, so only its area decides the page.
            If Not lView.Message Is Nothing Then
                lMessageType = lView.Message.MessageType
            End If

            ' Any message type other than Success wins over the area: a view in a sheet area
            ' carrying a non-Success message picks MessageHelp rather than QueryView.
            If (lMessageType <> QDeMessageType.Success) OrElse (lType = QDeAreaType.Message) Then
                lSwitchPage = QDeAssistantPage.MessageHelp
            Else
                ' Sheet areas are tested before filter areas; an area that is neither leaves the
                ' target at Nil.
                If QDgGlobal.AreaChecks.AreaIsSheet(lType) Then
                    lSwitchPage = QDeAssistantPage.QueryView
                ElseIf QDgGlobal.AreaChecks.AreaIsFilter(lType) Then
                    lSwitchPage = QDeAssistantPage.Filter
                End If
            End If

            ' Only a real page (a value above Nil) that differs from the current page passes this
            ' test, so re-selecting the already shown page is avoided.
            If CType(lSwitchPage, Integer) > QDeAssistantPage.Nil AndAlso lSwitchPage <> CurrentPageIndex Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Set only while CurrentPageChanged is being raised from AfterPageSelect.
    ''' </summary>
    Private mSynchronizing As Boolean

#End Region

End Class
