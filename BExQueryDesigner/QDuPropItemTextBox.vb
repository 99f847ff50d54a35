' A text editor item for a property list, with optional value-help (F4) and variable buttons
' beside the edit box, that checks its text when focus leaves the box. Entering the box suppresses
' bar shortcuts. Leaving re-enables them, runs TextValidating, and runs TextValidatedHandler only
' if validation passed; that handler trims trailing whitespace and reports the change through
' DataControlChanged. Each check clears the property's messages and resets pIsError before setting
' them, so only the last check that ran leaves its messages. A shared flag blocks re-entry into
' the leave path across instances, and mValidatedStarted makes validation pass while a validated
' step is running.
Imports System.ComponentModel

'''<summary>
''' Summary description for QDuPropItemTextBox.
'''</summary>
Partial Friend Class QDuPropItemTextBox
	Inherits QDuPropItemBase

	Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'INIT
		Init()
	End Sub

	''' <summary>
	''' Runs after InitializeComponent because it sets up designer-created controls: the F4 button
	''' gets the value-help icon, and the edit box gets the default length limit of 60.
	''' </summary>
	Protected Overridable Sub Init()
		Me.oButtonF4.ImageList = QDgGlobal.ImageList
		Me.oButtonF4.ImageIndex = QDgConstants.IconId.ValueHelp
		Me.oButtonF4.PresentationStyle = QDiButtonCommand.Presentation.Icon
		Me.oEdit.MaxLength = mMaxTextLength
	End Sub

	'-----------------------------------------------
	' Overriden functions from base
	'-----------------------------------------------
	Protected Overrides Function ClientControl() As Control
		' This panel's width is what ButtonResize uses to place the buttons and size the edit box.
		Return Me.oClientPanel
	End Function

	Private Sub oEditOnEnterHandler(ByVal iSender As Object, ByVal e As EventArgs) Handles oEdit.Enter
		Me._OnEnter(e)
	End Sub

	Private Sub oEditOnLeaveHandler(ByVal iSender As Object, ByVal e As EventArgs) Handles oEdit.Leave
		Me._OnLeave(e)
	End Sub

	''' <summary>
	''' Shared, so while any instance is inside its leave processing, a leave from any other
	''' instance is skipped entirely.
	''' </summary>
	Private Shared sIsOnLeave As Boolean = False
	Protected Overridable Sub _OnEnter(ByVal e As EventArgs)
		' Static guard, kept across calls, so a re-entrant Enter raised while shortcuts are being
		' suppressed does not call SuppressShortcuts again.
		Static dbgInEnter As Boolean
		If Not dbgInEnter Then
			dbgInEnter = True
			QDiBarItem.SuppressShortcuts()
			dbgInEnter = False
		End If
	End Sub

	Protected Overridable Sub _OnLeave(ByVal e As EventArgs)
		If Not QDuPropItemTextBox.sIsOnLeave Then
			QDuPropItemTextBox.sIsOnLeave = True
			Dim lCancel As New CancelEventArgs
			Static dbgInLeave As Boolean
			If Not dbgInLeave Then
				dbgInLeave = True
				QDiBarItem.EnableShortcuts()
				dbgInLeave = False
			End If

			' Validation runs here directly, with a Nothing sender, and the validated step only
			' follows when it was not cancelled.
			TextValidatingHandler(Nothing, lCancel)
			If Not lCancel.Cancel Then
				TextValidatedHandler(Nothing, EventArgs.Empty)
			End If
			QDuPropItemTextBox.sIsOnLeave = False
		End If
	End Sub

	Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
		Return MyBase.ProcessDialogKey(keyData)
	End Function

	Public Overrides Function PreProcessMessage(ByRef msg As System.Windows.Forms.Message) As Boolean
		Return MyBase.PreProcessMessage(msg)
	End Function

	'-----------------------------------------------
	' Local Functions
	'-----------------------------------------------
	' Property Changed Handler
	Protected Overridable Sub TextValidatingHandler(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oEdit.Validating
		' Setting Cancel on the Validating event keeps focus in the edit box when the text is
		' rejected.
		e.Cancel = Not Me.TextValidating
	End Sub

	Protected Overridable Function TextValidating() As Boolean
		Dim lValid As Boolean = True
		' Only changed text is checked, and never during a validated step. The technical-name
		' checks stop at the first failure, in this order: duplicate, then characters, then name
		' rules. Empty text skips them only when mEmptyTechnicalNameAllowed is set.
		If Me.ValueChanged AndAlso Not Me.mValidatedStarted Then
			If Me.CheckInteger Then
				lValid = Me.IsInteger(Me.EditText, True)
			End If
			If lValid AndAlso Me.CheckTechnicalName Then
				If Me.EditText <> "" OrElse Not Me.mEmptyTechnicalNameAllowed Then
					lValid = Not Me.ComponentExists(Me.EditText, True)
					If lValid Then lValid = Me.CheckCharacters(Me.EditText)
					If lValid Then lValid = Me.CheckName(Me.EditText, False)
				End If
			End If
		End If
		Return lValid
	End Function

	''' <summary>
	''' A name counts as a duplicate only if it matches an element that is both reusable and new, or
	''' one that is a structure member. For example, an existing non-reusable, non-new element named
	''' "A" does not block "A". Empty names never loop, so they always return False.
	''' </summary>
	Private Function ComponentExists(ByVal iTechnicalName As String, ByVal iWithMessage As Boolean) As Boolean
		Dim lDuplicate As Boolean = False
		Dim lElement As QDbElement = Nothing
		If Not iTechnicalName = "" Then

			For Each lElement In QDgGlobal.Elements
				If lElement.Reusable AndAlso lElement.IsNew AndAlso lElement.Name.Value = iTechnicalName Then
					' ok do nothing
				ElseIf TypeOf lElement Is IQDStructureMember AndAlso lElement.Name.Value = iTechnicalName Then
					' ok do nothing
				Else
					Continue For
				End If

				lDuplicate = True
				Exit For

			Next
		End If

		' Messages are cleared even when no duplicate is found, which removes errors left by an
		' earlier check.
		Me.mProperty.Messages.Clear()
		Me.pIsError = False

		If lDuplicate Then
			If iWithMessage Then
				Me.pIsError = True
				Me.mProperty.Messages.Add(New QDbMessage(Nothing, QDeAreaType.PropertySelector, QDeMessageType.Error, 21, Me.EditText, "", "", ""), False)
			End If
		End If

		Return lDuplicate
	End Function

	Private Function CheckCharacters(ByVal iName As String) As Boolean
		Dim lValid As Boolean = False
		Dim lMessage As QDbMessage = Nothing
		Dim lMessages As New QDcMessage(QDgGlobal.DisplayClassAndMethod())

		' Checks the current EditText. On failure, every message the collector gathered is copied
		' into the property's messages.
		lValid = QDfSave.sCheckCharacters2(Me.EditText, lMessages)

		Me.mProperty.Messages.Clear()
		Me.pIsError = False

		If Not lValid Then
			Me.pIsError = True
			For Each lMessage In lMessages
				Me.mProperty.Messages.Add(lMessage, False)
			Next
		End If

		Return lValid
	End Function

	Private Function IsInteger(ByVal iText As String, ByVal iWithMessage As Boolean) As Boolean
		Dim lInt As Boolean = QDpInteger.IsInteger(iText)
		Me.mProperty.Messages.Clear()
		Me.pIsError = False
		' With iWithMessage False, invalid text still clears the messages, but no error is
		' flagged.
		If Not lInt Then
			If iWithMessage Then
				Me.pIsError = True
				Me.mProperty.Messages.Add(New QDbMessage(Nothing, QDeAreaType.PropertySelector, QDeMessageType.Error, 35, Me.EditText, "", "", ""), False)
			End If
		End If

		Return lInt
	End Function

	Private Function CheckName(ByVal iName As String, ByVal iWithMessage As Boolean) As Boolean
		Dim lValid As Boolean = False
		Dim lMessage As QDbMessage = Nothing
		Dim lMessages As New QDcMessage(QDgGlobal.DisplayClassAndMethod())

		lValid = QDfSave.sCheckName2(Me.EditText, lMessages)

		Me.mProperty.Messages.Clear()
		Me.pIsError = False

		If Not lValid Then
			Me.pIsError = True
			For Each lMessage In lMessages
				Me.mProperty.Messages.Add(lMessage, False)
			Next
		End If

		Return lValid
	End Function

	Private mValidatedStarted As Boolean = False
	''' <summary>
	''' Also called directly from _OnLeave. Skipped when IsDefault is checked. The flag set around
	''' it makes TextValidating return True for any validation triggered inside.
	''' </summary>
	Protected Sub TextValidatedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Validated
		Me.mValidatedStarted = True
		If Not (Me.IsDefault = CheckState.Checked) Then
			Me.TextValidated()
			If Me.ValueChanged Then
				Me.DataControlChanged(False)
			End If
		End If
		Me.mValidatedStarted = False
	End Sub

	Protected Overridable Function TextValidated() As Boolean
		Dim lOld As String = Me.oEdit.Text
		' TrimEnd(Nothing) strips trailing whitespace. For example, "ABC  " becomes "ABC" and the
		' function returns True.
		Me.oEdit.Text = Me.oEdit.Text.TrimEnd(Nothing)
		Return Not (lOld = Me.oEdit.Text)
	End Function

	'Controls
	<Description("Allows to forbid any changes in this TextBox even for ReadOnly = False"), DefaultValue(True)> _
	Public Property Editable() As Boolean
		Get
			Return Me.mEditable
		End Get

		Set(ByVal Value As Boolean)
			Me.mEditable = Value
			' UpdateReadOnly may later overwrite ReadOnly, depending on mEditBoxReadOnly.
			Me.oEdit.ReadOnly = Not Value
		End Set
	End Property
	Private mEditable As Boolean = True

	<Description("Sets or gets the value of the control"), _
	DefaultValue(""), _
	EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
	Public Overloads Property Value() As String
		Get
			Return CStr(MyBase.Value)
		End Get
		Set(ByVal Value As String)
			MyBase.Value = Value
		End Set
	End Property

	<Description("This edit field supports variable entry"), DefaultValue(True)> _
	Public Property WithVariables() As Boolean
		Get
			Return Me.mWithVariables
		End Get
		Set(ByVal Value As Boolean)
			Me.mWithVariables = Value
			Me.ButtonResize()
		End Set
	End Property
	Private mWithVariables As Boolean = True

	<Description("This edit field supports value help"), DefaultValue(False)> _
	Public Property WithF4() As Boolean
		Get
			Return Me.mWithF4
		End Get
		Set(ByVal Value As Boolean)
			Me.mWithF4 = Value
			Me.ButtonResize()
		End Set
	End Property
	Private mWithF4 As Boolean = False

	<Description("Convert to upper case letters."), DefaultValue(False)> _
	Public Property ToUpper() As Boolean
		Get
			Return Me.mToUpper
		End Get
		Set(ByVal Value As Boolean)
			Me.mToUpper = Value
			If Value Then
				Me.oEdit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
			Else
				Me.oEdit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
			End If
		End Set
	End Property
	Private mToUpper As Boolean = False

	<Description("Maximun lenght of text to edit"), DefaultValue(60)> _
	Public Property MaxTextLength() As Integer
		Get
			Return Me.mMaxTextLength
		End Get
		Set(ByVal Value As Integer)
			' Pushes the new limit to the edit box only when the value actually changes.
			If Value <> Me.mMaxTextLength Then
				Me.mMaxTextLength = Value
				Me.oEdit.MaxLength = Value
			End If
		End Set
	End Property
	Private mMaxTextLength As Integer = 60

	Public Property CheckTechnicalName() As Boolean
		Get
			Return Me.mCheckTechnicalName
		End Get
		Set(ByVal Value As Boolean)
			mCheckTechnicalName = Value
		End Set
	End Property
	Private mCheckTechnicalName As Boolean = False

	Public Property EditText() As String
		Get
			Return Me.oEdit.Text
		End Get
		Set(ByVal Value As String)
			Me.oEdit.Text = Value
		End Set
	End Property

	Public Property EditBoxReadOnly() As QDeEditBoxReadOnly
		Get
			Return Me.mEditBoxReadOnly
		End Get
		Set(ByVal Value As QDeEditBoxReadOnly)
			Me.mEditBoxReadOnly = Value
		End Set
	End Property
	Private mEditBoxReadOnly As QDeEditBoxReadOnly = QDeEditBoxReadOnly.AsControl

	''' <summary>
	''' Read by TextValidating: when True, empty text passes the technical-name checks without
	''' running them.
	''' </summary>
	Public mEmptyTechnicalNameAllowed As Boolean = False

	Public Property CheckInteger() As Boolean
		Get
			Return Me.mCheckInteger
		End Get
		Set(ByVal Value As Boolean)
			mCheckInteger = Value
		End Set
	End Property
	Private mCheckInteger As Boolean = False


	Private Sub ButtonResize()
		Me.oButtonVariable.Visible = Me.mWithVariables
		Me.oButtonVariable.TabStop = Me.mWithVariables

		Me.oButtonF4.Visible = Me.mWithF4
		Me.oButtonF4.TabStop = Me.mWithF4
		' Variables only: the edit box ends 1 pixel before the variable button. F4 only: the F4
		' button moves to the right edge with 3 pixels spare, and the box ends 5 pixels before it;
		' for example, a 200-wide panel and a 20-wide button give a button left of 177 and a box
		' width of 172. Both: F4 sits 5 pixels left of the variable button. Neither: the box fills
		' the panel.
		If Me.mWithVariables AndAlso Not Me.mWithF4 Then
			Me.oEdit.Width = Me.oButtonVariable.Left - 1
		ElseIf Me.mWithF4 AndAlso Not Me.mWithVariables Then
			Me.oButtonF4.Left = Me.oClientPanel.Width - Me.oButtonF4.Width - 3
			Me.oEdit.Width = Me.oButtonF4.Left - 5
		ElseIf Me.mWithF4 AndAlso Me.mWithVariables Then
			Me.oButtonF4.Left = Me.oButtonVariable.Left - Me.oButtonF4.Width - 5
			Me.oEdit.Width = Me.oButtonF4.Left
		Else
			Me.oEdit.Width = Me.oClientPanel.Width
		End If
	End Sub

	Public Function ForceChange() As Boolean
		' Validates and trims outside the focus events and then raises OnChanged. Unlike
		' TextValidatedHandler, it does not consult IsDefault, and it raises the change without
		' checking ValueChanged.
		Dim lOK As Boolean = Me.TextValidating
		If lOK Then
			TextValidated()
			OnChanged(QDaEventArgs.Empty)
		End If

		Return lOK
	End Function

	Public Function IsOwner(ByVal iControl As Control) As Boolean
		Return iControl Is Me.oEdit
	End Function

	Protected Overrides Sub UpdateReadOnly(ByVal iReadOnly As Boolean)
		MyBase.UpdateReadOnly(iReadOnly)
		' The panel and the edit box stay enabled in read-only mode, so the text remains
		' reachable; only the two buttons are disabled.
		Me.oClientPanel.Enabled = True
		Me.oButtonF4.Enabled = Not iReadOnly
		Me.oButtonVariable.Enabled = Not iReadOnly
		Me.oEdit.Enabled = True

		' AsControl follows iReadOnly. Always sets ReadOnly to False, and Never sets it to True,
		' whatever iReadOnly is.
		Select Case Me.mEditBoxReadOnly
			Case QDeEditBoxReadOnly.AsControl
				Me.oEdit.ReadOnly = iReadOnly
			Case QDeEditBoxReadOnly.Always
				Me.oEdit.ReadOnly = False
			Case QDeEditBoxReadOnly.Never
				Me.oEdit.ReadOnly = True
		End Select
	End Sub

	Public Event EditTextChanged As EditTextChangedEventHandler
	Public Delegate Sub EditTextChangedEventHandler()

	Protected Sub OnEditTextChanged()
		RaiseEvent EditTextChanged()
	End Sub

	Private Sub EditTextChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles oEdit.TextChanged
		OnEditTextChanged()
	End Sub

	Public Property IsNumber() As Boolean
		Get
			Return Me.mIsNumber
		End Get
		Set(ByVal Value As Boolean)
			Me.mIsNumber = Value
		End Set
	End Property
	Private mIsNumber As Boolean = False

	Private mNonNumberEntered As Boolean = False

	Private Sub oEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles oEdit.KeyDown
		' Flags every key except top-row or keypad digits, Backspace, Decimal, comma and period.
		' KeyPress then drops the character when IsNumber is set.
		Me.mNonNumberEntered = False
		If (e.KeyCode < Keys.D0 OrElse e.KeyCode > Keys.D9) AndAlso (e.KeyCode < Keys.NumPad0 OrElse e.KeyCode > Keys.NumPad9) AndAlso
			e.KeyCode <> Keys.Back AndAlso e.KeyCode <> Keys.Decimal AndAlso e.KeyCode <> Keys.OemComma AndAlso e.KeyCode <> Keys.OemPeriod Then
			Me.mNonNumberEntered = True
		End If
	End Sub

	Private Sub oEditKeyPressHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles oEdit.KeyPress
		Dim lCancel As New CancelEventArgs
		e.Handled = False
		If IsNumber Then
			If Me.mNonNumberEntered Then
				e.Handled = True
			Else
				Dim lString As String = Me.oEdit.Text
				' Separators and signs are removed so that only digits are counted.
				lString = lString.Replace(",", "")
				lString = lString.Replace(".", "")
				lString = lString.Replace("+", "")
				lString = lString.Replace("-", "")
				' For example, "1,234.5" counts as 5 digits. Once 31 digits are reached, every
				' further character except Backspace is rejected.
				If lString.Length >= 31 AndAlso e.KeyChar <> ControlChars.Back Then
					e.Handled = True
				End If
			End If
		End If
	End Sub

End Class
