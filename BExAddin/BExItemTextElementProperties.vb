' Edits the display settings of a text item in a workbook through a tabbed dialog. The constructor
' reads the item's serialized settings into a BExParameter. From it, the constructor fills two
' checked lists and the option checkboxes: one list holds the standard text elements, the other
' the data provider's filters. Picking another data provider rebuilds both lists from that
' provider's result. On OK the dialog collects the name, data provider, range, checked entries and
' flags into a fresh parameter ending with CMD SET_PROPERTIES, and passes it to the application's
' Process. A state is sent as "X" when on and as an empty string when off.
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.Communication

<CLSCompliant(False)> _
Public Class BExItemTextElementProperties

    ''' <summary>
    ''' The item being edited, set in InitializeSettings and read by Init, GetTextElements and
    ''' ClickOkay.
    ''' </summary>
    Private pItem As BExExcelItem
    Private pVisibility As IDictionary
    ''' <summary>
    ''' Shared across every instance of the dialog, so the tab selected at the last OK is reselected
    ''' by Init the next time the dialog opens.
    ''' </summary>
    Private Shared psDefaultTabName As String
    ''' <summary>
    ''' Keys of the standard text elements. Each is used as the list entry's Key, as the key looked
    ''' up in the saved settings, and as the parameter key sent on OK.
    ''' </summary>
    Private Const cAuthor As String = "AUTHOR"
    Private Const cLastChangedBy As String = "MODUSER"
    Private Const cInfoProvider As String = "INFOCUBE"
    Private Const cQueryTechName As String = "REPTNAME"
    Private Const cQueryDescription As String = "REPTXTLG"
    Private Const cKeyDate As String = "SRDATE"
    Private Const cChangedAt As String = "MODTIME"
    Private Const cCurrentUser As String = "SYUSER"
    Private Const cLastRefreshed As String = "SYUZEIT"
    Private Const cStatusOfData As String = "ROLLUPTIME"
    Private Const cRelevanceOfDataDate As String = "ROLLUP_DATE"
    Private Const cRelevanceOfDataHour As String = "ROLLUP_TIME"
    ''' <summary>
    ''' Pairs a parameter key with a display caption. ToString returns the caption, so the checked
    ''' lists show the caption while the code reads Key.
    ''' </summary>
    Friend Class BExElement
        Private pKey As String
        Private pValue As String
        Friend Sub New(ByVal iKey As String, ByVal iValue As String)
            pKey = iKey
            pValue = iValue
        End Sub
        Public ReadOnly Property Key() As String
            Get
                Return pKey
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return pValue
        End Function
    End Class

    ''' <summary>
    ''' InitializeSettings must run before Init, because Init reads pItem, which InitializeSettings
    ''' assigns. Init also overwrites the item name box with pItem.Name after InitializeSettings has
    ''' set it from ITEM_NAME.
    ''' </summary>
    Friend Sub New(ByVal iItem As BExExcelItem)
        MyBase.New()

        InitializeComponent()
        InitializeSettings(iItem)
        Init()
    End Sub
    ''' <summary>
    ''' Builds only the designer controls; no item is assigned and no lists or captions are filled.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub ClickOkay(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOkay.Click


        Dim parameter As New BExParameter
        ' The parameter is assembled in a fixed order: name, data provider settings, workbook
        ' name, element keys, filters, flags, range settings, and finally CMD.
        parameter.Add("ITEM_NAME", 0, txbItemName.Text)
        pDataProviderDisplay.ApplySettings(parameter)
        parameter.Add("EXCEL_NAME", 0, pItem.ExcelName)

        Dim i As Integer
        ' When all static filters are to be shown, every filter is checked first, so the
        ' CheckedItems loop below sends each one with "X".
        If (cbxDisplayStaticFilters.Checked) Then
            For i = 0 To (chklstDisplayFilters.Items.Count - 1)
                chklstDisplayFilters.SetItemChecked(i, True)
            Next
        End If

        Dim lDataProvider As BExDataProvider = pItem.Application.DataProviders(pDataProviderDisplay.DataProviderName)
        ' Every standard element key is added with an empty value before the checked ones are
        ' added with "X".
        parameter.Add(cAuthor, 0, "")
        parameter.Add(cChangedAt, 0, "")
        parameter.Add(cCurrentUser, 0, "")
        parameter.Add(cInfoProvider, 0, "")
        parameter.Add(cKeyDate, 0, "")
        parameter.Add(cLastChangedBy, 0, "")
        parameter.Add(cLastRefreshed, 0, "")
        parameter.Add(cQueryDescription, 0, "")
        parameter.Add(cQueryTechName, 0, "")
        parameter.Add(cRelevanceOfDataDate, 0, "")
        parameter.Add(cRelevanceOfDataHour, 0, "")
        parameter.Add(cStatusOfData, 0, "")

        For i = 0 To (chklstDisplayElements.CheckedItems.Count - 1)
            ' CheckedItems yields Object, so Key is resolved at run time; this works because only
            ' BExElement entries are ever added to the list.
            parameter.Add(chklstDisplayElements.CheckedItems(i).Key, 0, "X")
        Next

        For i = 0 To (chklstDisplayFilters.CheckedItems.Count - 1)
            ' Each checked filter key is added twice, first with an empty value and then with "X".
            parameter.Add(chklstDisplayFilters.CheckedItems(i).Key, 0, "")
            parameter.Add(chklstDisplayFilters.CheckedItems(i).Key, 0, "X")
        Next

        Dim lsChecked As String
        If (cbxAutoFit.Checked) Then
            lsChecked = "X"
        Else
            lsChecked = ""
        End If
        parameter.Add("AUTOFIT", 0, lsChecked)

        If (cbxDisplayCaption.Checked) Then
            lsChecked = "X"
        Else
            lsChecked = ""
        End If
        parameter.Add("DISPLAY_CAPTION", 0, lsChecked)

        If (cbxDisplayStaticFilters.Checked) Then
            lsChecked = "X"
        Else
            lsChecked = ""
        End If
        parameter.Add("DISPLAY_STATIC_FILTERS", 0, lsChecked)

        If (chxDisplayFormats.Checked) Then
            lsChecked = "X"
        Else
            lsChecked = ""
        End If
        parameter.Add("DISPLAY_FORMATS", 0, lsChecked)

        ' The range control appends its own entries after the option flags and before the command
        ' entry.
        pRangeDisplay.ApplySettings(parameter)
        parameter.Add("CMD", 0, "SET_PROPERTIES")

        ' Stored before Process runs, so the tab is remembered for the next dialog.
        psDefaultTabName = TabControl1.SelectedTab.Name
        pItem.Application.Process(parameter)

        ' Hide Windows 
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Runs whenever the data provider control reports a change. Lists are rebuilt only for a
    ''' non-empty provider name, so clearing the selection leaves the lists as they are.
    ''' </summary>
    Protected Sub ChangeDataProvider() Handles pDataProviderDisplay.DataProviderChanged
        If Not (Me.pDataProviderDisplay.DataProviderName Is Nothing) And Not (Me.pDataProviderDisplay.DataProviderName = "") Then
            GetTextElements()
        End If

    End Sub

    Private Sub cmdInvokeWBProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim WBProperties As New BExWBProperties(pItem.Application)
            WBProperties.Show()
        Catch ex As System.Exception
            Call BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The four select and deselect handlers set the checked state of every entry in one list and
    ''' leave the other list untouched.
    ''' </summary>
    Private Sub cmdDeSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeSelectAll.Click
        Dim i As Integer

        For i = 0 To (chklstDisplayElements.Items.Count - 1)
            chklstDisplayElements.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub cmdDeselectFilters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeselectFilters.Click
        Dim i As Integer
        For i = 0 To (chklstDisplayFilters.Items.Count - 1)
            chklstDisplayFilters.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        Dim i As Integer
        For i = 0 To (chklstDisplayElements.Items.Count - 1)
            chklstDisplayElements.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub cmdSelectAllFilters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAllFilters.Click
        Dim i As Integer
        For i = 0 To (chklstDisplayFilters.Items.Count - 1)
            chklstDisplayFilters.SetItemChecked(i, True)
        Next
    End Sub

    ' EnableDisableOk
    ' Enables or disables OK button according to is enter parameter
    Private Sub EnableDisableOk(ByVal iCorrect As Boolean) Handles pRangeDisplay.RangeEntered
        cmdOkay.Enabled = iCorrect
    End Sub

    ''' <summary>
    ''' Adds the twelve standard elements in this fixed order, which is the order they appear in the
    ''' list. For each element, SetChecked reads its stored state from iParameter.
    ''' </summary>
    Private Sub FillTextElements(ByVal iParameter As BExParameter)
        Dim lTextElement As New BExElement(cAuthor, (BExAddInTexts.Display + " ") & BExAddInTexts.Author)
        Call SetChecked(iParameter, lTextElement)

        lTextElement = New BExElement(cLastChangedBy, (BExAddInTexts.Display + " ") & BExAddInTexts.LastChangedBy)
        Call SetChecked(iParameter, lTextElement)

        lTextElement = New BExElement(cInfoProvider, (BExAddInTexts.Display + " ") & BExAddInTexts.InfoProvider)
        Call SetChecked(iParameter, lTextElement)

        lTextElement = New BExElement(cQueryTechName, (BExAddInTexts.Display + " ") & BExAddInTexts.QueryTechName)
        Call SetChecked(iParameter, lTextElement)

        lTextElement = New BExElement(cQueryDescription, (BExAddInTexts.Display + " ") & BExAddInTexts.QueryDescription)
        Call SetChecked(iParameter, lTextElement)

        lTextElement = New BExElement(cKeyDate, (BExAddInTexts.Display + " ") & BExAddInTexts.KeyDate)
        Call SetChecked(iParameter, lTextElement)


        lTextElement = New BExElement(cChangedAt, (BExAddInTexts.Display + " ") & BExAddInTexts.ChangedAt)
        Call SetChecked(iParameter, lTextElement)

        lTextElement = New BExElement(cCurrentUser, (BExAddInTexts.Display + " ") & BExAddInTexts.CurrentUser)
        Call SetChecked(iParameter, lTextElement)


        lTextElement = New BExElement(cLastRefreshed, (BExAddInTexts.Display + " ") & BExAddInTexts.LastRefreshed)
        Call SetChecked(iParameter, lTextElement)
        lTextElement = New BExElement(cStatusOfData, (BExAddInTexts.Display + " ") & BExAddInTexts.StatusOfData)
        Call SetChecked(iParameter, lTextElement)

        lTextElement = New BExElement(cRelevanceOfDataDate, (BExAddInTexts.Display + " ") & BExAddInTexts.RelevanceOfDataDate)
        Call SetChecked(iParameter, lTextElement)
        lTextElement = New BExElement(cRelevanceOfDataHour, (BExAddInTexts.Display + " ") & BExAddInTexts.RelevanceOfDataHour)
        Call SetChecked(iParameter, lTextElement)

    End Sub

    ''' <summary>
    ''' Rebuilds both lists for the currently chosen data provider. Filters come from the provider's
    ''' result, and the standard elements are added through FillTextElements.
    ''' </summary>
    Private Sub GetTextElements()
        ' get textElements from datasource & global textelements, get it via GetTextElements or Command

        chklstDisplayElements.Items.Clear()
        chklstDisplayFilters.Items.Clear()

        pItem.Application.FrontendUpdate(False, True)
        Dim lDataProvider As BExDataProvider = pItem.Application.DataProviders(pDataProviderDisplay.DataProviderName)
        If Not lDataProvider Is Nothing Then
            If Not lDataProvider.Result Is Nothing Then
                If (lDataProvider.Result.TextElements.Count = 0) Then
                    pItem.Application.FrontendUpdate(False, True)
                End If

                ' Only non-constant elements become filters and are added unchecked. Entries with
                ' Type "C" are skipped here just as they are in InitializeSettings.
                For Each TextElement As BExTextElement In lDataProvider.Result.TextElements
                    Dim lTextElement As New BExElement(TextElement.ID, BExAddInTexts.Display & " " & TextElement.Caption)

                    If (TextElement.Type <> "C") Then
                        chklstDisplayFilters.Items.Add(lTextElement, False)
                    End If
                Next
            End If

        End If

        ' A new parameter is passed, so the checked states of the standard elements come from that
        ' fresh parameter rather than from the item's saved settings.
        FillTextElements(New BExParameter)
    End Sub

    Private Sub Init()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemMessageListProperties))

        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)

        lblItemName.Text = BExAddInTexts.TextName
        cmdCancel.Text = BExAddInTexts.Cancel
        cmdOkay.Text = BExAddInTexts.Ok
        tabGeneral.Text = BExAddInTexts.General
        tabConstants.Text = BExAddInTexts.Constants
        tabFilters.Text = BExAddInTexts.Filters
        cbxAutoFit.Text = BExAddInTexts.AutoFit
        Text = BExAddInTexts.TextProperties
        ' This replaces the ITEM_NAME value that InitializeSettings put into the box.
        txbItemName.Text = pItem.Name
        cbxDisplayCaption.Text = BExAddInTexts.DisplayCaption
        cmdDeSelectAll.Text = BExAddInTexts.DeselectAll
        cmdSelectAll.Text = BExAddInTexts.SelectAll
        cmdDeselectFilters.Text = BExAddInTexts.DeselectAll
        cmdSelectAllFilters.Text = BExAddInTexts.SelectAll
        cbxDisplayStaticFilters.Text = BExAddInTexts.DisplayAllStaticFilters

        ' Tells the range control which sheet and workbook its range belongs to.
        pRangeDisplay.WorksheetName = pItem.Worksheet.Name
        pRangeDisplay.WorkBookName = pItem.Application.Workbook.Name

        chklstDisplayElements.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        chklstDisplayFilters.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        chklstDisplayElements.AccessibleName = BExAddInTexts.DisplayTextElements
        chklstDisplayFilters.AccessibleName = BExAddInTexts.DisplayFilters
        cbxAutoFit.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        cbxDisplayCaption.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        cbxDisplayStaticFilters.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        cbxAutoFit.AccessibleName = BExAddInTexts.AutoFit
        cbxDisplayCaption.AccessibleName = BExAddInTexts.DisplayCaption
        cbxDisplayStaticFilters.AccessibleName = BExAddInTexts.DisplayAllStaticFilters

        chxDisplayFormats.Text = BExAddInTexts.DisplayFormats
        chxDisplayFormats.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        chxDisplayFormats.AccessibleName = BExAddInTexts.DisplayFormats

        'the selected tab will be put at the top of the tabpage stack
        If (psDefaultTabName <> "") Then
            Dim lTabPage As TabPage
            For Each lTabPage In TabControl1.TabPages
                If (psDefaultTabName = lTabPage.Name) Then
                    TabControl1.SelectedTab = lTabPage
                End If
            Next lTabPage
        End If

        ' The help link is set up only while a connection exists.
        If (CommunicationFactory.Connected) Then
            Me.hlpText.HelpNamespace = BExURLServices.GetDocuUrl(BExURLServices.BExTopic.cDefaultDialogs, "", Nothing)
            Me.hlpText.SetHelpNavigator(Me, HelpNavigator.Index)
        End If

    End Sub

    ' InitializeSettings
    ' Set initial settings (Reading of command from BEx-Server)
    Protected Sub InitializeSettings(ByVal iItem As BExExcelItem)
        ' Read Window properties

        Dim parameter As BExParameter = BExExcelItem.CopyTo(iItem.Serialize())

        pItem = iItem

        pDataProviderDisplay.SetSettings(iItem, parameter)

        pRangeDisplay.SetSettings(iItem, parameter)
        txbItemName.Text = parameter.Item("ITEM_NAME", 0)

        'Fill all available elements and filters
        ' at first all. 
        If Not iItem.DataProvider Is Nothing Then
            chklstDisplayElements.Items.Clear()
            chklstDisplayFilters.Items.Clear()
            If Not iItem.DataProvider.Result Is Nothing Then
                For Each TextElement As BExTextElement In iItem.DataProvider.Result.TextElements
                    Dim lTextElement As New BExElement(TextElement.ID, BExAddInTexts.Display & " " & TextElement.Caption)
                    If (TextElement.Type = "C") Then
                        'constants are not allowed
                    Else
                        ' A filter is checked when its ID has a non-empty saved value. For
                        ' example, an ID saved as "X" by ClickOkay comes back checked.
                        If (parameter.Item(TextElement.ID, 0) = "") Then
                            chklstDisplayFilters.Items.Add(lTextElement, False)
                        Else
                            chklstDisplayFilters.Items.Add(lTextElement, True)
                        End If
                    End If
                Next TextElement
            End If

            Call FillTextElements(parameter)
        End If
        ' Any non-empty stored value checks the box. Because ClickOkay writes "X" or an empty
        ' string, these four flags survive a save and reopen unchanged.
        If (parameter.Item("AUTOFIT", 0) = "") Then
            cbxAutoFit.Checked = False
        Else
            cbxAutoFit.Checked = True
        End If
        If (parameter.Item("DISPLAY_CAPTION", 0) = "") Then
            cbxDisplayCaption.Checked = False
        Else
            cbxDisplayCaption.Checked = True
        End If

        If (parameter.Item("DISPLAY_STATIC_FILTERS", 0) = "") Then
            cbxDisplayStaticFilters.Checked = False
        Else
            cbxDisplayStaticFilters.Checked = True
        End If

        If (parameter.Item("DISPLAY_FORMATS", 0) = "") Then
            chxDisplayFormats.Checked = False
        Else
            chxDisplayFormats.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Adds the element to the standard element list. The entry is checked when its key has a
    ''' non-empty value in iParameter, and unchecked when the value is empty.
    ''' </summary>
    Private Sub SetChecked(ByVal iParameter As BExParameter, ByVal iTxtElement As BExElement)
        If (iParameter.Item(iTxtElement.Key, 0) = "") Then
            chklstDisplayElements.Items.Add(iTxtElement, False)
        Else
            chklstDisplayElements.Items.Add(iTxtElement, True)
        End If

    End Sub

    ''' <summary>
    ''' On hover, the item name box shows the control's Name as its tooltip.
    ''' </summary>
    Private Sub txbItemName_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txbItemName.MouseHover
        Me.ttpTextElementProperty.SetToolTip(Me.txbItemName, Me.txbItemName.Name)
    End Sub

End Class
