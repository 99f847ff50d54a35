' Implements a compact selector control: the user picks from a combo box, opens a full selector
' dialog, or types into a plain text box when the selection object has no value help. The current
' selection lives in pValues, which combo picks, dialog results, validation and the Selections
' property all clear, refill or replace. The drop-down and dialog paths first raise ContextNeeded
' when there is no context or its metadata is not loaded, then use pContext without a null check.
' Setting SelectorContext loads metadata, chooses which inputs are visible and pushes current
' values into the context. Typed combo text is parsed by the value source on focus loss or when
' Selections is read, and ShowSelector reports whether that left an error mark.
Imports dramevel.bi.et.selector.api
Imports dramevel.bi.et.common


Partial Public Class SelUICtrlDDBox
	Implements ISelSelector

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	' group for the flags to adjust
	' Adjustments:
	' Control
	Private Const gcMaxHeight As Integer = 21

	''' <summary>
	''' Supplies the selection object (flags, metadata, hierarchy) and the value source; replaced
	''' only through SelectorContext, which then runs OnContextChanged.
	''' </summary>
	Private pContext As ISelContext
	''' <summary>
	''' Can be Nothing until a combo pick, RefreshSelections or the Selections setter creates a set;
	''' cleared in place by picks and validation, replaced outright by the dialog result and the
	''' setter.
	''' </summary>
	Private pValues As ISelFullSelectedValues
	''' <summary>
	''' When False, KeyDown rejects any typing in the combo.
	''' </summary>
	Private pIsEditable As Boolean = False
	''' <summary>
	''' Set by every combo text change and cleared once pValues is known to match the text (list
	''' pick, dialog result, refresh) or after one validation pass, so the value source parses each
	''' edit at most once.
	''' </summary>
	Private pValidationRequired As Boolean = True
	''' <summary>
	''' Exposed as RequireValidation; when False, ValidateValuesIfNeeded keeps the combo text
	''' verbatim as one value instead of parsing it.
	''' </summary>
	Private pShouldIValidate As Boolean = True
	''' <summary>
	''' Raised on every combo text change, including changes made by code.
	''' </summary>
	Public Event SelectionChanged(ByVal iSender As Object) Implements api.ISelSelector.SelectionChanged
	''' <summary>
	''' Raised only when there is no context or its selection object has no metadata loaded; a
	''' handler is expected to supply or reload it.
	''' </summary>
	Public Event ContextNeeded(ByVal iSender As Object) Implements api.ISelSelector.ContextNeeded

	Private Sub SelUICtrlDDBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		InitializeTexts()
		InitializeImages()
		' Runs after the texts and images are set up and clears the validation flag, so text
		' already present when the control loads is not parsed.
		InitializeProperties()
		InitHelp()
	End Sub

	''' <summary>
	''' Caps the control at one row. A host layout setting the height to 40 snaps back to 21; the
	''' assignment raises Resize again, but then the condition is false and it stops.
	''' </summary>
	Private Sub SelUICtrlDDBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		If Me.Height > gcMaxHeight Then
			Me.Height = gcMaxHeight
		End If
	End Sub

	Private Sub cmdValueHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValueHelp.Click
		OnValueHelpButtonClick()
	End Sub

	''' <summary>
	''' Same sequence as the value-help button: request a context if needed, then open the dialog.
	''' </summary>
	Private Sub picValueHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picValueHelp.Click
		RaiseContextNeeded()
		OnInvokeSelector()
	End Sub

	Private Sub ClearAllCache()
		SELDataCache.ClearCache()
	End Sub

	''' <summary>
	''' The shared cache is cleared only together with the event; when the context has loaded
	''' metadata nothing happens and cached data stays.
	''' </summary>
	Private Sub RaiseContextNeeded()
		If pContext Is Nothing OrElse Not pContext.SelectionObject.MetaDataLoaded Then
			ClearAllCache()
			RaiseEvent ContextNeeded(Me)
		End If
	End Sub

	''' <summary>
	''' Rebuilds pValues from the picked entry: a favourites parent set expands into its children,
	''' any other entry value is taken as one selected value. A list pick counts as valid, so
	''' validation is switched off and any error mark cleared.
	''' </summary>
	Private Sub cbxValueHelp_SelectedIndexChanged(ByVal iSender As Object, ByVal iEvent As EventArgs) Handles cbxValueHelp.SelectedIndexChanged
		Dim tValue As Object
		Dim tSelectedValue As ISelFullSelectedValue
		Dim tPersValueSet As ISelPersonalValue
		If Not (pValues Is Nothing) Then
			pValues.Clear()
		Else
			pValues = New SelSelectedValues("dummy")
		End If
		If Not (cbxValueHelp.SelectedItem Is Nothing) Then
			' Entry values come from FillDropDownEntries: either a raw ISelPersonalValue for
			' favourites parents or an already converted selected value.
			tValue = CType(cbxValueHelp.SelectedItem, SelComboBoxEntry).Value
			If TypeOf tValue Is ISelPersonalValue Then
				tPersValueSet = CType(tValue, ISelPersonalValue)
				' AddValueSetToSelection writes the combo text, which raises TextChanged; the
				' validation flag is cleared below, after it returns.
				AddValueSetToSelection(tPersValueSet, CType(cbxValueHelp.SelectedItem, SelComboBoxEntry))
			Else
				tSelectedValue = CType(tValue, ISelFullSelectedValue)
				If Not pValues.Contains(SELConvert.ToSelectedValueKey(tSelectedValue)) Then
					pValues.Add(tSelectedValue)
				End If
			End If
			pValidationRequired = False
			Me.errProvider.SetError(Me, "")
		End If
		' The tooltip mirrors the text so a long multi-value text can be read in full.
		Me.ttDDControl.SetToolTip(Me.cbxValueHelp, Me.cbxValueHelp.Text)
	End Sub

	''' <summary>
	''' Builds the error-mark text: a header line, then each rejected value's external low value on
	''' its own CRLF-terminated line. With rejects A and B the result is header, " : ", CRLF, "A",
	''' CRLF, "B", CRLF. No rejects give an empty string, which ValidateValuesIfNeeded treats as
	''' success.
	''' </summary>
	Private Function GetErrorString(ByVal iErrorValues As ISelFullSelectedValues) As String
		Dim tTemp As String = ""
		Dim tValue As ISelFullSelectedValue
		Dim tDefaultErrorMessage As String

		If Not iErrorValues Is Nothing AndAlso iErrorValues.Count > 0 Then
			tDefaultErrorMessage = SELTexts.ErrorMessageToolTip
			tTemp = tDefaultErrorMessage + " : " + SELTChar.CR + SELTChar.LF
			For Each tValue In iErrorValues
				tTemp += tValue.ValueLowExt & SELTChar.CR & SELTChar.LF
			Next
		End If
		Return tTemp

	End Function
	''' <summary>
	''' The list is refilled on each opening; the Finally block restores the cursor even if loading
	''' throws.
	''' </summary>
	Private Sub cbxValueHelp_DropDown(ByVal iSender As Object, ByVal iEvent As EventArgs) Handles cbxValueHelp.DropDown
		Try
			Me.Cursor = Cursors.WaitCursor
			RaiseContextNeeded()
			OnDropDown()
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub cbxValueHelp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxValueHelp.LostFocus
		ValidateValuesIfNeeded()
	End Sub

	''' <summary>
	''' For the plain text box only blank text clears pValues; non-blank text becomes a value later,
	''' when Selections is read, through FillTextSelections.
	''' </summary>
	Private Sub edtValueString_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtValueString.LostFocus
		If edtValueString.Text Is Nothing OrElse Trim(edtValueString.Text) = System.String.Empty Then
			If Not (pValues Is Nothing) Then
				pValues.Clear()
			End If
		End If
	End Sub

	''' <summary>
	''' Key presses in a non-editable combo are refused: a message is shown, the text captured first
	''' is written back, validation is marked unnecessary and focus moves to the value-help button.
	''' </summary>
	Private Sub cbxValueHelp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbxValueHelp.KeyDown
		Dim tText As String
		' if no manual editing, do not accept text, let's reset it
		' but this should not be able for Variable selector so restricting it only for the value selector
		If Not IsEditable Then
			tText = cbxValueHelp.Text
			MsgBox("Manual Editing is not allowed for these type of Values. Please select from the list")
			cbxValueHelp.Text = tText
			pValidationRequired = False
			e.Handled = True
			cmdValueHelp.Focus()
		End If
	End Sub

	''' <summary>
	''' Code that sets the combo text from known values must clear pValidationRequired after the
	''' assignment, because this handler sets it again.
	''' </summary>
	Private Sub cbxValueHelp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxValueHelp.TextChanged
		pValidationRequired = True
		RaiseEvent SelectionChanged(Me)
	End Sub

	''' <summary>
	''' Only one source fills the list, by priority history, values, variables; an object allowing
	''' both history and values shows only history. If none is allowed the previous items stay.
	''' </summary>
	Private Sub OnDropDown()
		If (pContext.SelectionObject.AllowHistory) Then
			FillHistoryValues()
		ElseIf pContext.SelectionObject.AllowValues Then
			FillAllValues()
		ElseIf pContext.SelectionObject.AllowVariables Then
			FillAllVariables()
		End If
	End Sub
	''' <summary>
	''' A Nothing result leaves pValues Nothing and the text unchanged; otherwise the text is set
	''' first and the validation flag cleared afterward, since the text change sets it.
	''' </summary>
	Private Sub OnInvokeSelector()
		pValues = InvokeSelector()
		If Not pValues Is Nothing Then
			cbxValueHelp.Text = GetDisplayText(pValues)
			Me.ttDDControl.SetToolTip(Me.cbxValueHelp, Me.cbxValueHelp.Text)
			pValidationRequired = False
			Me.errProvider.SetError(Me, "")
		End If
	End Sub

	Private Sub OnValueHelpButtonClick()
		RaiseContextNeeded()
		OnInvokeSelector()
	End Sub

	Private Sub InitializeTexts()
		Me.ttDDControl.SetToolTip(Me.cbxValueHelp, Me.cbxValueHelp.Text)
		Me.ttDDControl.SetToolTip(Me.edtValueString, Me.edtValueString.Text)
		Me.ttDDControl.SetToolTip(Me.cmdValueHelp, SELTexts.InvokeSelectorToolTip)
	End Sub
	Private Sub InitializeImages()
		Me.picValueHelp.Image = BExSharedImageList.SmallImageList.Images.Item(14)
	End Sub

	''' <summary>
	''' The DropDown style keeps the combo text editable; IsEditable then decides whether typing is
	''' allowed.
	''' </summary>
	Private Sub InitializeProperties()
		cbxValueHelp.DropDownStyle = ComboBoxStyle.DropDown
		pValidationRequired = False
	End Sub

	''' <summary>
	''' Pressing F1 on the control opens the general selector help at its index.
	''' </summary>
	Private Sub InitHelp()
		Me.hlpSelDDControl.HelpNamespace = SELHelp.GetHelpForGeneralSelector
		Me.hlpSelDDControl.SetHelpNavigator(Me, HelpNavigator.Index)
	End Sub
	''' <summary>
	''' Joins the values, each followed by "; ". A value shows its text or, when that is empty, its
	''' quoted external value; Between and NotBetween show "low - high". One value skips the join,
	''' so one value A gives "A" while A and B give "A; B; ". Nothing returns Nothing; an empty set
	''' returns an empty string.
	''' </summary>
	Private Function GetDisplayText(ByVal iValues As ISelFullSelectedValues) As String
		Dim tTemp As String = ""
		Dim tHigh, tLow, tText As String
		Dim tValue As ISelFullSelectedValue
		If iValues Is Nothing Then
			Return Nothing
		End If
		If iValues.Count = 1 Then
			Return GetSingleValueDisplayText(iValues(0))
		End If

		For Each tValue In iValues
			' Same per-value rule as GetSingleValueDisplayText; both must change together.
			If SELConvert.ToOperatorType(tValue.ValueOperator) <> SELTOperatorType.Betw AndAlso _
			SELConvert.ToOperatorType(tValue.ValueOperator) <> SELTOperatorType.NotBetween Then
				tText = tValue.ValueLowText
				If tText Is Nothing OrElse Len(tText) < 1 Then
					tText = "'" + tValue.ValueLowExt + "'"
				End If
			Else
				tLow = tValue.ValueLowText
				If tLow Is Nothing OrElse Len(tLow) < 1 Then
					tLow = "'" + tValue.ValueLowExt + "'"
				End If
				tHigh = tValue.ValueHighText
				If tHigh Is Nothing OrElse Len(tHigh) < 1 Then
					tHigh = "'" + tValue.ValueHighExt + "'"
				End If
				tText = tLow + " - " + tHigh
			End If
			tTemp += tText + "; "
		Next
		Return tTemp
	End Function

	''' <summary>
	''' Example: a Between value with empty low text, external low 100 and high text Max gives
	''' "'100' - Max".
	''' </summary>
	Private Function GetSingleValueDisplayText(ByVal iValue As ISelFullSelectedValue) As String
		Dim tHigh, tLow, tText As String
		If iValue Is Nothing Then
			Return Nothing
		End If
		If SELConvert.ToOperatorType(iValue.ValueOperator) <> SELTOperatorType.Betw AndAlso _
		SELConvert.ToOperatorType(iValue.ValueOperator) <> SELTOperatorType.NotBetween Then
			tText = iValue.ValueLowText
			If tText Is Nothing OrElse Len(tText) < 1 Then
				tText = "'" + iValue.ValueLowExt + "'"
			End If
		Else
			tLow = iValue.ValueLowText
			If tLow Is Nothing OrElse Len(tLow) < 1 Then
				tLow = "'" + iValue.ValueLowExt + "'"
			End If
			tHigh = iValue.ValueHighText
			If tHigh Is Nothing OrElse Len(tHigh) < 1 Then
				tHigh = "'" + iValue.ValueHighExt + "'"
			End If
			tText = tLow + " - " + tHigh
		End If
		Return tText
	End Function

	''' <summary>
	''' With an active hierarchy, history is loaded only when the value source has none yet:
	''' hierarchies load first, falling back to the default source on UsingDefault, the active
	''' hierarchy is matched against them, and the loaded history fills the list; otherwise the list
	''' is left as it was. Without a hierarchy, history comes from the value source when Supported,
	''' else from the default source.
	''' </summary>
	Private Sub FillHistoryValues()
		Dim tGetMetaDataProvider As ISelGetMetaData
		Dim tHierarchy As ISelHierarchy
		If pContext.SelectionObject.IsHierarchyActive Then
			If pContext.ValueSource.SupportsHierHistory = SELTSupport.NOTSupported Then
				Return
			End If
			tHierarchy = pContext.SelectionObject.ActiveHierarchy
			If pContext.ValueSource.HierHistory Is Nothing OrElse pContext.ValueSource.HierHistory.Count < 1 Then
				Select Case pContext.ValueSource.LoadHierarchies(pContext.SelectionObject.TechName, pContext.SelectionObject.Hierarchies)
					Case SELTProcessResult.Failed
					Case SELTProcessResult.UsingDefault
						SelUIUtil.DefaultValueSource.LoadHierarchies(pContext.SelectionObject.TechName, pContext.SelectionObject.Hierarchies)
				End Select
				SelUIUtil.GetBestMatchedHierarchy(tHierarchy, pContext.SelectionObject.Hierarchies)
				pContext.ValueSource.LoadHierHistory(pContext.SelectionObject, tHierarchy, SelUIUtil.GetDDFilterConditions(Me.pContext))
				FillDropDownEntries(pContext.ValueSource.HierHistory, tHierarchy)
			End If
		Else
			If pContext.ValueSource.SupportsHistory = SELTSupport.NOTSupported Then
				Return
			End If
			If pContext.ValueSource.SupportsHistory = SELTSupport.Supported Then
				tGetMetaDataProvider = pContext.ValueSource
			Else
				tGetMetaDataProvider = SelUIUtil.DefaultValueSource()
			End If
			tGetMetaDataProvider.LoadHistory(pContext.SelectionObject, SelUIUtil.GetFilterConditions(SelUIToolType.History, pContext))
			FillDropDownEntries(tGetMetaDataProvider.History)
		End If
	End Sub
	''' <summary>
	''' Only favourites parent sets are expanded: their children are loaded with the history filter,
	''' converted and appended to pValues, then the joined text goes to both the combo and the
	''' picked entry so the list shows the expanded text.
	''' </summary>
	Private Sub AddValueSetToSelection(ByVal iValueSet As ISelPersonalValue, ByRef cEntry As SelComboBoxEntry)
		Dim tValues As ISelPersonalValues
		Dim tValue As ISelPersonalValue
		If Not (iValueSet Is Nothing) Then
			If iValueSet.LowFlag <> SELTPersValFlag.IsFavsParentSet Then
				Exit Sub
			End If
			tValues = pContext.ValueSource.LoadFavouriteChildren(pContext.SelectionObject, SelUIUtil.GetFilterConditions(SelUIToolType.History, pContext), iValueSet.ValueSetId)

			If Not (tValues Is Nothing) Then
				For Each tValue In tValues
					pValues.Add(SELConvert.ToSelectedValue(tValue, pContext.SelectionObject, Nothing))
				Next
				cbxValueHelp.Text = GetDisplayText(pValues)
				cEntry.Text = cbxValueHelp.Text
			End If
		End If
	End Sub

	''' <summary>
	''' The value source is used when it reports Supported, the default source for any other value
	''' except NOTSupported.
	''' </summary>
	Private Sub FillAllValues()
		Dim tGetMetaDataProvider As ISelGetMetaData
		' only for Value selector
		If Not pContext.SelectionObject.AllowValues Then
			Return
		End If
		If pContext.ValueSource.SupportsValues = SELTSupport.NOTSupported Then
			Return
		End If
		If pContext.ValueSource.SupportsValues = SELTSupport.Supported Then
			tGetMetaDataProvider = pContext.ValueSource
		Else
			tGetMetaDataProvider = SelUIUtil.DefaultValueSource()
		End If
		' Values are loaded once per provider; a provider already holding values is reused, so
		' later drop-downs show the first load's result.
		If tGetMetaDataProvider.Values Is Nothing Then
			tGetMetaDataProvider.LoadValues(pContext.SelectionObject, pContext.SelectionObject.SelectionConditions, pContext.SelectionObject.Attributes, False)
		End If
		FillDropDownEntries(tGetMetaDataProvider.Values)

	End Sub

	''' <summary>
	''' Provider choice matches FillAllValues; variables load once, then SelUIUtil.FilterVariables
	''' narrows them by the object's variable type and its date and version flags.
	''' </summary>
	Private Sub FillAllVariables()
		Dim tGetMetaDataProvider As ISelGetMetaData
		Dim tVariables As ISelVariables
		Dim lSupportsVariables As SELTSupport
		lSupportsVariables = pContext.ValueSource.SupportsVariables
		If pContext.SelectionObject.AllowVariables Then
			If lSupportsVariables = SELTSupport.NOTSupported Then
				Return
			End If
			If lSupportsVariables = SELTSupport.Supported Then
				tGetMetaDataProvider = pContext.ValueSource
			Else
				tGetMetaDataProvider = SelUIUtil.DefaultValueSource()
			End If
			If tGetMetaDataProvider.Variables Is Nothing Then
				tGetMetaDataProvider.LoadVariables(pContext.SelectionObject)
			End If
			tVariables = tGetMetaDataProvider.Variables
			FillDropDownEntries(SelUIUtil.FilterVariables(Me.pContext.SelectionObject.VariableType, SELTParameterSelection.FlaClnOrVar, tVariables, Me.pContext.SelectionObject.IsDate, Me.pContext.SelectionObject.IsVersion))
		End If
	End Sub

	''' <summary>
	''' Adds every entry, unlike the other two overloads, which stop at 40. Favourites parent
	''' entries keep the raw personal value so a pick can expand them; the rest are converted using
	''' the given hierarchy.
	''' </summary>
	Private Sub FillDropDownEntries(ByVal iPersonalValues As ISelPersonalValues, Optional ByVal iHierarchy As ISelHierarchy = Nothing)
		Dim tSelectedValue As ISelPersonalValue
		Dim tDropDownEntry As SelComboBoxEntry

		cbxValueHelp.Items.Clear()
		For Each tSelectedValue In iPersonalValues
			tDropDownEntry = New SelComboBoxEntry
			With tDropDownEntry
				.Key = tSelectedValue.Key
				If tSelectedValue.DisplayText Is Nothing OrElse Len(tSelectedValue.DisplayText) < 1 Then
					.Text = "'" + tSelectedValue.TechName + "'"
				Else
					.Text = tSelectedValue.DisplayText
				End If
				If tSelectedValue.LowFlag <> SELTPersValFlag.IsFavsParentSet Then
					.Value = SELConvert.ToSelectedValue(tSelectedValue, Me.pContext.SelectionObject, iHierarchy)
				Else
					.Value = tSelectedValue
				End If
			End With
			cbxValueHelp.Items.Add(tDropDownEntry)
		Next

	End Sub

	''' <summary>
	''' Shows at most 40 entries: the count is the smaller of Count and 40, so 100 values give items
	''' 0 to 39, 5 give 0 to 4, and none leave the list empty.
	''' </summary>
	Private Sub FillDropDownEntries(ByVal iValues As ISelSelectionValues, Optional ByVal iHierarchy As ISelHierarchy = Nothing)
		Dim tSelectedValue As ISelSelectionValue
		Dim tCount As Integer = 0
		Dim tMaxLength As Integer = 40
		Dim tDropDownEntry As SelComboBoxEntry
		Dim tSelectedValueText As String

		cbxValueHelp.Items.Clear()
		' show only the first 40 values
		If iValues.Count < tMaxLength Then
			tMaxLength = iValues.Count
		End If
		tCount = 0
		Do While tCount <= tMaxLength - 1
			tSelectedValue = iValues.Item(tCount)
			tDropDownEntry = New SelComboBoxEntry
			With tDropDownEntry
				.Key = tSelectedValue.InternalValue
				If tSelectedValue.DisplayText Is Nothing OrElse Len(tSelectedValue.DisplayText) < 1 Then
					tSelectedValueText = "'" + tSelectedValue.TechName + "'"
				Else
					tSelectedValueText = tSelectedValue.DisplayText
				End If
				' The visible text combines the internal key and the display text in the context's
				' display format.
				.Text = SelUIGlobal.DisplayText(tSelectedValue.InternalValue, tSelectedValueText, SelUIUtil.ToUIDisplayMode(Me.pContext.DisplayFormat))
				.Value = SELConvert.ToSelectedValue(tSelectedValue, Me.pContext.SelectionObject.TechName, SELTOperatorType.None, SELTSignType.Unknown)
			End With
			cbxValueHelp.Items.Add(tDropDownEntry)
			tCount = tCount + 1
		Loop
	End Sub

	''' <summary>
	''' Same 40-entry cap as the values overload; entries are keyed by technical name.
	''' </summary>
	Private Sub FillDropDownEntries(ByVal iVariables As ISelVariables)
		Dim tVariable As ISelVariable
		Dim tCount As Integer = 0
		Dim tMaxLength As Integer = 40
		Dim tDropDownEntry As SelComboBoxEntry
		Dim tVariableText As String


		cbxValueHelp.Items.Clear()
		If iVariables.Count < tMaxLength Then
			tMaxLength = iVariables.Count
		End If
		tCount = 0
		Do While tCount <= tMaxLength - 1
			tVariable = iVariables.Item(tCount)
			tDropDownEntry = New SelComboBoxEntry
			With tDropDownEntry
				.Key = tVariable.TechName
				If tVariable.DisplayText Is Nothing OrElse Len(tVariable.DisplayText) < 1 Then
					tVariableText = "'" + tVariable.TechName + "'"
				Else
					tVariableText = tVariable.DisplayText
				End If
				.Text = SelUIGlobal.DisplayText(tVariable.TechName, tVariableText, SelUIUtil.ToUIDisplayMode(Me.pContext.DisplayFormat))
				.Value = SELConvert.ToSelectedValue(tVariable, Nothing, Me.pContext.SelectionObject, SELTOperatorType.None, SELTSignType.Unknown)

			End With
			cbxValueHelp.Items.Add(tDropDownEntry)

			tCount = tCount + 1
		Loop
	End Sub

	''' <summary>
	''' A Nothing context only clears the values. Otherwise metadata loads if missing, with the
	''' default source used on UsingDefault, then AllowValueHelp picks either the combo with button
	''' and picture or the plain text box, and the current values are pushed into the new context.
	''' </summary>
	Private Sub OnContextChanged()
		If pContext Is Nothing Then
			If Not pValues Is Nothing Then
				pValues.Clear()
			End If
			Return
		End If
		If Not pContext.SelectionObject.MetaDataLoaded Then
			Select Case pContext.ValueSource.LoadInfoObject(pContext.SelectionObject.TechName, pContext.SelectionObject)
				Case SELTProcessResult.Failed
				Case SELTProcessResult.UsingDefault
					SelUIUtil.DefaultValueSource.LoadInfoObject(pContext.SelectionObject.TechName, pContext.SelectionObject)
			End Select
		End If
		If pContext.SelectionObject.AllowValueHelp Then
			Me.edtValueString.Visible = False
			Me.cbxValueHelp.Visible = True
			Me.cmdValueHelp.Visible = True
			Me.picValueHelp.Visible = True
		Else
			Me.edtValueString.Visible = True
			Me.cbxValueHelp.Visible = False
			Me.cmdValueHelp.Visible = False
			Me.picValueHelp.Visible = False
		End If
		RefreshSelections()
	End Sub

	''' <summary>
	''' Non-empty values become the context's selections and are shown in whichever input is
	''' visible; this branch needs a context. Otherwise an empty set replaces pValues, so pValues is
	''' no longer Nothing, and both inputs are blanked.
	''' </summary>
	Private Sub RefreshSelections()
		If Not pValues Is Nothing AndAlso pValues.Count > 0 Then
			pContext.Selections = pValues
			If pContext.SelectionObject.AllowValueHelp Then
				cbxValueHelp.Text = GetDisplayText(pContext.Selections)
				' Cleared after the text assignment, whose TextChanged sets it again.
				pValidationRequired = False
			Else
				edtValueString.Text = GetDisplayText(pContext.Selections)
			End If
		Else
			pValues = New SelSelectedValues("dummy")
			' 12.1.1 val 488 initialize with emtpy string
			cbxValueHelp.Text = System.String.Empty
			edtValueString.Text = System.String.Empty
		End If
	End Sub

	''' <summary>
	''' Parses the combo text only after it changed. Blank text clears values and the error mark;
	''' with RequireValidation off the text is kept verbatim. Otherwise the value source fills
	''' pValues and collects rejects; any reject selects the whole text and shows the mark. Either
	''' way the flag is cleared, so a bad text is not parsed again until edited.
	''' </summary>
	Private Sub ValidateValuesIfNeeded()
		Dim tErrorText As String
		Dim tErrorValues As ISelFullSelectedValues
		If Not pValidationRequired Then
			Exit Sub
		End If

		If cbxValueHelp.Text Is Nothing OrElse Trim(cbxValueHelp.Text) = System.String.Empty Then
			If Not (pValues Is Nothing) Then
				pValues.Clear()
			End If
			Me.errProvider.SetError(Me, "")
			Exit Sub

		End If
		' validation is not done if the cancel button is pressed
		If pShouldIValidate = False Then
			FillComboTextSelections()
			Exit Sub
		End If

		If Not (pValues Is Nothing) Then
			pValues.Clear()
		End If

		Call Me.pContext.ValueSource.ValidateInputString(cbxValueHelp.Text, Me.pContext.SelectionObject, _
										   Me.pContext.SelectionObject.ActiveHierarchy, pValues, tErrorValues, tErrorText)
		' Failure is decided from the rejected values alone; no rejects give an empty string.
		tErrorText = GetErrorString(tErrorValues)
		If (tErrorText <> "") Then
			cbxValueHelp.Select(0, cbxValueHelp.Text.Length)
			Me.errProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleLeft)
			Me.errProvider.SetIconPadding(Me, -30)
			Me.errProvider.SetError(Me, tErrorText)
			' Mono puts the mark's window behind the box it overlaps here (padding -30) and so
			' hides it: the window is brought in front.
			If Not Parent Is Nothing Then
				' The controls are copied first because BringToFront reorders Parent.Controls,
				' which would disturb a direct enumeration.
				For Each tControl As Control In New ArrayList(Parent.Controls)
					If tControl.GetType().Name = "ErrorWindow" Then tControl.BringToFront()
				Next
			End If
			pValidationRequired = False

		Else
			pValidationRequired = False
			Me.errProvider.SetError(Me, "")
		End If
	End Sub

	' the DLG value selector and also the variable dialog
	Private Function InvokeSelector() As ISelFullSelectedValues
		' 5157694 --begin : 6.2.1 Fix End Tr should be false 
		Dim tContext As ISelContext = pContext
		' The wait cursor stays while the modal dialog is open and is restored in Finally.
		Me.Cursor = Cursors.WaitCursor

		Try
			' The current values preselect the dialog (handed to it before the context, which
			' takes the dialog's selections). tContext is the same object as pContext, so
			' its Selections and StartMode stay changed after the dialog closes. On cancel the
			' current pValues are returned unchanged.
			Dim dialog As New SelUIDialog
			If Not pValues Is Nothing AndAlso pValues.Count > 0 Then
				dialog.Selections = pValues
			End If
			tContext.SelectionObject.StartMode = SELTStartMode.GUI
			dialog.SelectorContext = tContext
			If dialog.ShowSelector() Then
				Return dialog.Selections
			Else
				Return pValues
			End If

		Finally
			' 5157694 --end : 6.2.1 Fix End Tr should be false
			Me.Cursor = Cursors.Default
		End Try
	End Function
	''' <summary>
	''' Turns the whole text box content into one unparsed value: every low field gets the raw text,
	''' with operator None and sign Unknown, so typing abc gives one value whose low fields are all
	''' abc. Empty text leaves pValues empty. Needs pValues to exist.
	''' </summary>
	Private Sub FillTextSelections()
		Dim tFullSelectedValue As ISelFullSelectedValue

		' for text field pValues is not filled automatically on. Add it
		pValues.Clear()
		If edtValueString.Text IsNot Nothing AndAlso edtValueString.Text <> String.Empty Then
			tFullSelectedValue = New SelSelectedValue
			tFullSelectedValue.InfoObjectName = pContext.SelectionObject.TechName
			tFullSelectedValue.LowFlag = SELTLowHighFlag.Unassigned
			tFullSelectedValue.ValueLowExt = edtValueString.Text
			tFullSelectedValue.ValueLowExtNC = edtValueString.Text
			tFullSelectedValue.ValueLowInt = edtValueString.Text
			tFullSelectedValue.ValueLowIntNC = edtValueString.Text
			tFullSelectedValue.ValueLowText = edtValueString.Text
			tFullSelectedValue.ValueOperator = SELConvert.ToAbap(SELTOperatorType.None)
			tFullSelectedValue.ValueSign = SELConvert.ToAbap(SELTSignType.Unknown)
			pValues.Add(tFullSelectedValue)
		End If
	End Sub
	''' <summary>
	''' Same conversion as FillTextSelections, taken from the combo text; used when
	''' RequireValidation is off.
	''' </summary>
	Private Sub FillComboTextSelections()
		Dim tFullSelectedValue As ISelFullSelectedValue

		' for text field pValues is not filled automatically on. Add it
		pValues.Clear()
		If cbxValueHelp.Text IsNot Nothing AndAlso cbxValueHelp.Text <> String.Empty Then
			tFullSelectedValue = New SelSelectedValue
			tFullSelectedValue.InfoObjectName = pContext.SelectionObject.TechName
			tFullSelectedValue.LowFlag = SELTLowHighFlag.Unassigned
			tFullSelectedValue.ValueLowExt = cbxValueHelp.Text
			tFullSelectedValue.ValueLowExtNC = cbxValueHelp.Text
			tFullSelectedValue.ValueLowInt = cbxValueHelp.Text
			tFullSelectedValue.ValueLowIntNC = cbxValueHelp.Text
			tFullSelectedValue.ValueLowText = cbxValueHelp.Text
			tFullSelectedValue.ValueOperator = SELConvert.ToAbap(SELTOperatorType.None)
			tFullSelectedValue.ValueSign = SELConvert.ToAbap(SELTSignType.Unknown)
			pValues.Add(tFullSelectedValue)
		End If
	End Sub

	Private Sub OnGuiUnhandledException(ByVal iSender As Object, ByVal iEventArgs As Threading.ThreadExceptionEventArgs)
		HandleUnhandledException(iEventArgs.Exception)
	End Sub

	''' <summary>
	''' Logs the exception's stack trace through SELErrorHandler and then throws the exception
	''' again.
	''' </summary>
	Private Sub HandleUnhandledException(ByVal iException As Exception)
		SELErrorHandler.LogError("SElUICtrlDDBox", "HandleUnhandledException", iException.StackTrace)
		Throw iException
	End Sub

	Private Sub OnAppDomainUnhandledException(ByVal iSender As Object, ByVal iEventArgs As UnhandledExceptionEventArgs)
		HandleUnhandledException(CType(iEventArgs.ExceptionObject, Exception))
	End Sub


#Region "ISelSelector members"

	''' <summary>
	''' Reading has side effects: with value help off, the text box content replaces pValues;
	''' otherwise pending combo text is validated first, so the returned values follow the visible
	''' text. Setting replaces pValues and refreshes the inputs and the context.
	''' </summary>
	Public Property Selections() As ISelFullSelectedValues Implements ISelSelector.Selections
		Get
			If Not (pContext Is Nothing) AndAlso Not pContext.SelectionObject.AllowValueHelp Then
				FillTextSelections()
			Else
				ValidateValuesIfNeeded()
			End If
			Return pValues
		End Get
		Set(ByVal iValue As ISelFullSelectedValues)
			pValues = iValue
			RefreshSelections()
		End Set
	End Property

	Public Property IsEditable() As Boolean Implements ISelSelector.IsEditable
		Get
			Return pIsEditable
		End Get
		Set(ByVal Value As Boolean)
			pIsEditable = Value
		End Set
	End Property

	Public Property SelectorContext() As ISelContext Implements ISelSelector.SelectorContext
		Get
			Return pContext
		End Get
		Set(ByVal Value As ISelContext)
			' Assigning the same context object again is ignored, so no metadata load or refresh
			' runs.
			If pContext Is Value Then
				Return
			End If
			pContext = Value
			OnContextChanged()
		End Set
	End Property

	''' <summary>
	''' Opens nothing; returns False while an error text is attached to the control, for example
	''' after rejected input, until a later pick or valid parse clears it.
	''' </summary>
	Public Function ShowSelector() As Boolean Implements ISelSelector.ShowSelector
		Dim tErrorText As String = Me.errProvider.GetError(Me)

		If tErrorText IsNot Nothing AndAlso Trim(tErrorText) <> "" Then
			Return False
		End If

		Return True
	End Function

	''' <summary>
	''' False makes ValidateValuesIfNeeded keep the combo text verbatim instead of calling the value
	''' source.
	''' </summary>
	Friend Property RequireValidation() As Boolean
		Get
			Return pShouldIValidate
		End Get
		Set(ByVal Value As Boolean)
			pShouldIValidate = Value
		End Set
	End Property


#End Region

End Class
