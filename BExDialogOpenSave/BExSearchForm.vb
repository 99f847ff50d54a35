' Collects search criteria for objects of one type into a SearchParams object and reports whether
' the user confirmed or cancelled. The caller sets ObjectType before the form loads. Load creates
' SearchParams, sets captions and fills the combos with defaults. Activated then binds the history
' controls to keys built from the object type and defaults the result to cancel. The Search button
' copies the control states into SearchParams, saves the histories, sets the OK code and closes;
' the caller then reads OKCode and SearchParams. The radio handlers enable only the inputs that
' belong to the selected time or user option.
#Region "Imports"

Imports dramevel.bi.et.common.BExControls
Imports dramevel.bi.et.Communication

#End Region

Friend Class BExSearchForm
	Inherits System.Windows.Forms.Form
	
#Region "Member variables"
    Private pGlobalData As BExGlobal

    Dim gReduced As Boolean

    'OK and Cancel Code for closing the dialog
    Dim pOKCode As Short

    'True once the fields have been initialised for the current display of the dialog
    Dim pActivated As Boolean

    'Title and ObjectType passed by the main Dialog
    Dim pTitle As String
    Dim pObjectType As String

    'Search Parameters
    Private gSearchParams As SearchParams
#End Region

#Region "Const"
    'Tab constants
    Const gcTabGeneral As Short = 0
    Const gcTabUserModified As Short = 1
#End Region

#Region "Properties"

    ''' <summary>
    ''' Returns the instance created in Load, so it is Nothing before the form has loaded;
    ''' cmdSearch_Click fills it through this property.
    ''' </summary>
    Public ReadOnly Property SearchParams() As SearchParams
        Get
            Return gSearchParams
        End Get
    End Property
	
	''' <summary>
	''' Is cOkClicked only after Search; Activated presets cancel, so Cancel or any other way of
	''' closing reports cCancelClicked.
	''' </summary>
	Public ReadOnly Property OKCode() As Short
		Get
			OKCode = pOKCode
		End Get
	End Property

    ''' <summary>
    ''' Must be set before the form loads, because InitTexts and Activated read pObjectType to
    ''' choose captions and history key names.
    ''' </summary>
    Public WriteOnly Property ObjectType() As String
        Set(ByVal Value As String)
            pObjectType = Value
        End Set
    End Property
#End Region 'Properties

#Region "Control Events"
    ''' <summary>
    ''' Load sets SelectedIndex to 3, which raises this event and checks rdbTimeInterval; Load must
    ''' therefore check rdbAllTime afterwards to restore the default.
    ''' </summary>
    Private Sub cmbTimeInterval_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTimeInterval.SelectedIndexChanged
        rdbTimeInterval.Checked = True
    End Sub

    Private Sub cmbUser_Change()
        rdbUserObjects.Checked = True
    End Sub

    Private Sub cmbUser_ComboboxClicked()
        rdbUserObjects.Checked = True
    End Sub

    ''' <summary>
    ''' Copies the control states into the shared SearchParams instance; fields belonging to an
    ''' option that is not selected keep their previous values.
    ''' </summary>
    Private Sub cmdSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSearch.Click
        SearchParams.SearchString = edtNameDesc.Text

        If chkDescription.CheckState = System.Windows.Forms.CheckState.Checked Then
            SearchParams.SearchByDescription = True
        Else
            SearchParams.SearchByDescription = False
        End If

        If chkName.CheckState = System.Windows.Forms.CheckState.Checked Then
            SearchParams.SearchByName = True
        Else
            SearchParams.SearchByName = False
        End If

        ' Username is only written for the "by user" option; the other two user options leave it
        ' unchanged.
        If rdbUserObjects.Checked = True Then
            SearchParams.Username = cmbUser.Text
        End If

        ' "00" means no interval; it is overwritten only when the interval option is selected.
        SearchParams.TimeInt = "00"

        If rdbTimeInterval.Checked = True Then

            ' Maps the combo position to a two-digit code, e.g. "Last 7 days" at index 3 becomes
            ' "04"; an index outside 0 to 6 keeps "00".
            Select Case cmbTimeInterval.SelectedIndex
                Case 0
                    SearchParams.TimeInt = "01"
                Case 1
                    SearchParams.TimeInt = "02"
                Case 2
                    SearchParams.TimeInt = "03"
                Case 3
                    SearchParams.TimeInt = "04"
                Case 4
                    SearchParams.TimeInt = "05"
                Case 5
                    SearchParams.TimeInt = "06"
                Case 6
                    SearchParams.TimeInt = "07"
            End Select
        ElseIf rdbSpecTime.Checked = True Then
            ' Dates are passed as strings formatted for the current culture, including the time of
            ' day.
            SearchParams.dateFrom = dateFrom.Value.ToString
            SearchParams.DateTo = dateTo.Value.ToString
        End If

        ' This only sets flags to True; index 2, the Load default, sets both flags.
        If cmbUserEdit.SelectedIndex = 0 Then 'only created
            SearchParams.SearchCreated = True
        ElseIf cmbUserEdit.SelectedIndex = 1 Then ' only last modified
            SearchParams.SearchLastmod = True
        ElseIf cmbUserEdit.SelectedIndex = 2 Then 'last modified or created
            SearchParams.SearchCreated = True
            SearchParams.SearchLastmod = True
        End If

        ' "IC" marks the parent as an InfoCube; both fields are cleared otherwise so an earlier
        ' restriction does not carry over.
        If chkInfoCube.CheckState = System.Windows.Forms.CheckState.Checked Then
            SearchParams.ParentObjName = edtInfoCube.Text
            SearchParams.ParentObjType = "IC"
        Else
            SearchParams.ParentObjName = ""
            SearchParams.ParentObjType = ""
        End If

        ' save settings in histories
        cmbUser.HistorySaveToHistory()
        edtNameDesc.HistorySaveToHistory()
        edtInfoCube.HistorySaveToHistory()

        ' The code is set before closing so the caller sees OK once the dialog returns.
        pOKCode = BExLocalOpenSaveDialogConstants.cOkClicked
        HideForm()

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Resets the criteria to the same defaults cmdSearch_Click starts from; the date range and
    ''' parent object fields are left untouched.
    ''' </summary>
    Private Sub clearSearchParams()
        SearchParams.SearchString = ""
        SearchParams.SearchByDescription = False
        SearchParams.SearchByName = False
        SearchParams.Username = ""
        SearchParams.TimeInt = "00"
        SearchParams.SearchCreated = False
        SearchParams.SearchLastmod = False
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        pOKCode = BExLocalOpenSaveDialogConstants.cCancelClicked
        HideForm()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub dateFrom_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dateFrom.ValueChanged

    End Sub

    ''' <summary>
    ''' Clicking either date picker selects the specific-time option, whose handler enables both
    ''' pickers.
    ''' </summary>
    Private Sub dateFrom_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dateFrom.Click
        rdbSpecTime.Checked = True
    End Sub

    Private Sub DateTo_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dateTo.ValueChanged

    End Sub

    Private Sub DateTo_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dateTo.Click
        rdbSpecTime.Checked = True
    End Sub

    ''' <summary>
    ''' Activated fires every time the form regains focus; the pActivated guard limits the setup to
    ''' once per display, and Closed clears it again.
    ''' </summary>
    Private Sub BExSearchForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        If pActivated Then Exit Sub
        pActivated = True
        pOKCode = BExLocalOpenSaveDialogConstants.cCancelClicked

        'Set Valuesfrom the respective Registry Keys
        cmbUser.Clear()
        ' Each object type has its own history, e.g. "QU" gives the key "OSD30_SEARCHUSRQU"; Clear
        ' runs first so entries from another type are not kept.
        cmbUser.RegKeyAppKey = "OSD30_SEARCHUSR" & pObjectType
        cmbUser.RegKeyValueKey = "OSD30_SEARCHUSR" & pObjectType
        cmbUser.HistoryInit()

        edtNameDesc.Clear()
        edtNameDesc.RegKeyAppKey = "OSD30_SEARCHOBJ" & pObjectType
        edtNameDesc.RegKeyValueKey = "OSD30_SEARCHOBJ" & pObjectType
        edtNameDesc.HistoryInit()

        edtInfoCube.Clear()
        edtInfoCube.RegKeyAppKey = "OSD30_SEARCHSPEZ" & pObjectType
        edtInfoCube.RegKeyValueKey = "OSD30_SEARCHSPEZ" & pObjectType
        edtInfoCube.HistoryInit()

        ' The frame stays visible only for the "QU" and "DP" object types.
        If pObjectType <> "QU" And pObjectType <> "DP" Then
            fraQueryGeneral.Visible = False
        End If

        edtNameDesc.setFocus()
    End Sub

    Private Sub BExSearchForm_Load(ByVal iEventSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles MyBase.Load

        ' A new instance is created on every load, so a reloaded form starts from blank criteria.
        gSearchParams = New SearchParams

        ' Captions depend on pObjectType, which ObjectType must have set already.
        InitTexts()

        'Fill Combobox for Creator / last modified / both
        cmbUserEdit.Items.Clear()
        cmbUserEdit.Items.Add(BExTextPool.R3Text("ID_OS30_DROPBOX_CREATED", "Created"))
        cmbUserEdit.Items.Add(BExTextPool.R3Text("ID_OS30_DROPBOX_MODIFIED", "Last Modified"))
        cmbUserEdit.Items.Add(BExTextPool.R3Text("ID_OS30_DROPBOX_CREATED_MODIFIED", "Created or Last Modified"))

        cmbUserEdit.SelectedIndex = 2

        'Fill Combobox for the time interval
        cmbTimeInterval.Items.Clear()
        cmbTimeInterval.Items.Add(BExTextPool.R3Text("ID_OS30_DROPBOX_TODAY", "Today"))
        cmbTimeInterval.Items.Add(BExTextPool.R3Text("ID_OS30_DROPBOX_YESTERDAY", "Yesterday"))
        cmbTimeInterval.Items.Add(BExTextPool.R3Text("ID_OS30_DROPBOX_YESTERDAYTODAY", "Today or Yesterday"))
        cmbTimeInterval.Items.Add(BExTextPool.R3Text("ID_OS30_DROPBOX_7DAYS", "Last 7 days"))
        cmbTimeInterval.Items.Add(BExTextPool.R3Text("ID_OS30_DROPBOX_30DAYS", "Last 30 days"))
        cmbTimeInterval.Items.Add(BExTextPool.R3Text("ID_OS30_DROPBOX_90DAYS", "Last 90 days"))
        cmbTimeInterval.Items.Add(BExTextPool.R3Text("ID_OS30_DROPBOX_365DAYS", "Last 365 days"))

        cmbTimeInterval.SelectedIndex = 3

        rdbAllTime.Checked = True
        rdbAllUsers.Checked = True
        dateFrom.Enabled = False
        dateTo.Enabled = False
        cmbTimeInterval.Enabled = False
        cmbUser.Enabled = False

        ' OLE Automation dates count in days, so subtracting 30 gives the same time of day 30 days
        ' earlier.
        dateFrom.Value = DateTime.FromOADate(Now.ToOADate - 30)
        dateTo.Value = Now
    End Sub

    ''' <summary>
    ''' Closes rather than hides, which raises Closing and Closed and so resets pActivated.
    ''' </summary>
    Private Sub HideForm()
        Close()
    End Sub

    ''' <summary>
    ''' Writes the incoming Cancel value back unchanged, so closing is never blocked here.
    ''' </summary>
    Private Sub BExSearchForm_Closing(ByVal iEventSender As System.Object, ByVal iEventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim cancel As Boolean = iEventArgs.Cancel

        iEventArgs.Cancel = cancel
    End Sub

    ''' <summary>
    ''' Clearing pActivated lets the next display run the Activated setup again.
    ''' </summary>
    Private Sub BExSearchForm_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        pActivated = False
        pGlobalData = Nothing
    End Sub

    ''' <summary>
    ''' For "QU" and "DP" only the window caption changes, "VW" sets the control captions, and any
    ''' other type keeps the designer texts.
    ''' </summary>
    Private Sub InitTexts()

        Select Case pObjectType
            Case "QU", "DP"
                Text = BExTextPool.R3Text("ID_OS30_CAP_SEARCH_FORM", "Search for Queries")
            Case "VW"
                lblSearchString.Text = BExTextPool.R3Text("ID_OS30_CAP_SEARCH_STRING", "Search String")
                lblSearchIn.Text = BExTextPool.R3Text("ID_OS30_CAP_SEARCH_IN", "Search in")

                chkDescription.Text = BExTextPool.R3Text("ID_OS30_CHK_DESCRIPTION", "Description")
                chkName.Text = BExTextPool.R3Text("ID_OS30_CHK_NAME", "Technical Name")

                chkInfoCube.Text = BExTextPool.R3Text("ID_OS30_CAP_ONLY_IN_INFOCUBE", "Only Queries in InfoCube")
                cmdCancel.Text = BExTextPool.R3Text("ID_OS30_CMD_CANCEL", "Cancel")
                cmdSearch.Text = BExTextPool.R3Text("ID_OS30_BUTTON_SEARCH", "Search for Queries")


                rdbAllUsers.Text = BExTextPool.R3Text("ID_OS30_ALL_USERS", "No user specific restriction")
                rdbMyObjects.Text = BExTextPool.R3Text("ID_OS30_BY_ME", "by me")
                rdbUserObjects.Text = BExTextPool.R3Text("ID_OS30_BY_USER", "by user")
                rdbAllTime.Text = BExTextPool.R3Text("ID_OS30_ALL_TIME", "No time restriction")
                rdbTimeInterval.Text = BExTextPool.R3Text("ID_OS30_TIME_INTERVAL", "Time Interval")

                lblFrom.Text = BExTextPool.R3Text("ID_OS30_LBL_FROM", "from")
                lblTo.Text = BExTextPool.R3Text("ID_OS30_LBL_TO", "to")
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' A CheckedChanged event fires for both the radio button that becomes checked and the one that
    ''' becomes unchecked; acting only when checked avoids undoing the new option's settings. "No
    ''' time restriction" disables every date and interval input.
    ''' </summary>
    Private Sub rdbAllTime_CheckedChanged(ByVal iEventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rdbAllTime.CheckedChanged
        If CType(iEventSender, System.Windows.Forms.RadioButton).Checked Then
            If rdbAllTime.Checked = True Then
                dateFrom.Enabled = False
                dateTo.Enabled = False
                cmbTimeInterval.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both "all users" and "by me" disable the user combo; only "by user" enables it.
    ''' </summary>
    Private Sub rdbAllUsers_CheckedChanged(ByVal iEventSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles rdbAllUsers.CheckedChanged
        If CType(iEventSender, System.Windows.Forms.RadioButton).Checked Then
            If rdbAllUsers.Checked = True Then
                cmbUser.Enabled = False
            End If
        End If
    End Sub

    Private Sub rdbMyObjects_CheckedChanged(ByVal iEventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rdbMyObjects.CheckedChanged
        If CType(iEventSender, System.Windows.Forms.RadioButton).Checked Then
            If rdbMyObjects.Checked = True Then
                cmbUser.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' A specific range enables both pickers and disables the interval combo, so only one kind of
    ''' time restriction can be edited.
    ''' </summary>
    Private Sub rdbSpecTime_CheckedChanged(ByVal iEventSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles rdbSpecTime.CheckedChanged
        If CType(iEventSender, System.Windows.Forms.RadioButton).Checked Then
            If rdbSpecTime.Checked = True Then
                dateFrom.Enabled = True
                dateTo.Enabled = True
                cmbTimeInterval.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables the interval combo and disables the pickers, so cmdSearch_Click reads only the
    ''' interval code.
    ''' </summary>
    Private Sub rdbTimeInterval_CheckedChanged(ByVal iEventSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles rdbTimeInterval.CheckedChanged
        If CType(iEventSender, System.Windows.Forms.RadioButton).Checked Then
            If rdbTimeInterval.Checked = True Then
                dateFrom.Enabled = False
                dateTo.Enabled = False
                cmbTimeInterval.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enabling the combo here is the only path to a user name being sent with the search.
    ''' </summary>
    Private Sub rdbUserObjects_CheckedChanged(ByVal iEventSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles rdbUserObjects.CheckedChanged
        If CType(iEventSender, System.Windows.Forms.RadioButton).Checked Then
            If rdbUserObjects.Checked = True Then
                cmbUser.Enabled = True
            End If
        End If
    End Sub

#End Region 'Control Events

End Class
